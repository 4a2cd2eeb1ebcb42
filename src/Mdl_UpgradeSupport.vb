Namespace HealthCare
''' <summary>
''' Holds the shared DAO engine that MDB_Optimization uses for compaction.
''' </summary>
Module Mdl_UpgradeSupport
	Friend DAODBEngine_definst As DAO.DBEngine = New DAO.DBEngine
End Module
End Namespace
