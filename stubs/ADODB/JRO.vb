' Stand-in for the JRO (Jet Replication Objects) COM library: JetEngine.CompactDatabase writes a
' compacted copy of the database file (SQLite VACUUM INTO, see JetStore.vb).
Imports ADODB

Namespace JRO
    Public Class JetEngine
        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal Destconnection As String)
            JetStore.Compact(JetStore.DataSource(SourceConnection), JetStore.DataSource(Destconnection))
        End Sub
    End Class
End Namespace
