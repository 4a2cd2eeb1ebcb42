' Stand-in for the DAO COM library (DBEngine, Workspace, Database, TableDef, Field, Recordset)
' over the SQLite file that stands for the Jet database (see JetStore.vb). Only the members the
' program calls: listing a table's fields, adding columns with defaults, running Jet SQL.
Imports ADODB

Namespace DAO

    Public Enum RecordsetTypeEnum
        dbOpenTable = 1
    End Enum

    Public Enum RecordsetOptionEnum
        dbReadOnly = 4
    End Enum

    Public Enum DataTypeEnum
        dbBoolean = 1
        dbInteger = 3
        dbDouble = 7
        dbDate = 8
    End Enum

    Public Class DBEngine
        Public ReadOnly Property Workspaces As New Workspaces

        Public Sub CompactDatabase(ByVal SrcName As String, ByVal DstName As String)
            JetStore.Compact(SrcName, DstName)
        End Sub
    End Class

    Public Class Workspaces
        Private ReadOnly m_Default As New Workspace

        Default Public ReadOnly Property Item(ByVal Index As Object) As Workspace
            Get
                If CInt(Index) <> 0 Then Throw New ArgumentOutOfRangeException("Index")
                Return m_Default
            End Get
        End Property
    End Class

    Public Class Workspace
        Public Function OpenDatabase(ByVal Name As String) As Database
            Return New Database(JetStore.OpenFile(Name))
        End Function
    End Class

    Public Class Database
        Private ReadOnly m_Db As SqliteConnection
        ' Appended fields wait here until the next call, so that a DefaultValue set on them after
        ' Fields.Append still becomes the column default.
        Private ReadOnly m_Pending As New List(Of Field)

        Friend Sub New(ByVal db As SqliteConnection)
            m_Db = db
        End Sub

        Public ReadOnly Property TableDefs As TableDefs
            Get
                AddPending()
                Return New TableDefs(Me)
            End Get
        End Property

        ''' <summary>
        ''' Type and Options are ignored. The recordset carries only the table's field list, with no
        ''' rows and none of DAO's move or edit members.
        ''' </summary>
        Public Function OpenRecordset(ByVal Name As String, ByVal Type As RecordsetTypeEnum, ByVal Options As RecordsetOptionEnum) As Recordset
            AddPending()
            Return New Recordset(New Fields(Nothing, Columns(Name)))
        End Function

        Public Sub Execute(ByVal Query As String)
            AddPending()
            JetStore.Execute(m_Db, Query)
        End Sub

        Public Sub Close()
            AddPending()
            m_Db.Close()
        End Sub

        Friend Sub Queue(ByVal fld As Field)
            m_Pending.Add(fld)
        End Sub

        Private Sub AddPending()
            For Each fld As Field In m_Pending
                Dim sql As String = "ALTER TABLE " & JetStore.QuoteName(fld.Table) & " ADD COLUMN " & JetStore.QuoteName(fld.Name) & " " & SqlType(fld.Type)
                If fld.DefaultValue IsNot Nothing Then sql &= " DEFAULT " & Literal(fld.DefaultValue)
                Using cmd As SqliteCommand = m_Db.CreateCommand()
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End Using
                fld.Table = Nothing
            Next
            m_Pending.Clear()
        End Sub

        Friend Function Columns(ByVal table As String) As List(Of Field)
            Dim list As New List(Of Field)
            Using cmd As SqliteCommand = m_Db.CreateCommand()
                cmd.CommandText = "PRAGMA table_info(" & JetStore.QuoteName(table) & ")"
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    Do While r.Read()
                        ' Fields read from an existing table get type 0 and no DefaultValue here,
                        ' whereas DAO reports each column's real type and default.
                        list.Add(New Field(CStr(r.GetValue(1)), Nothing))
                    Loop
                End Using
            End Using
            If list.Count = 0 Then Throw New ArgumentException("No table named " & table & " in the database.")
            Return list
        End Function

        Private Shared Function SqlType(ByVal type As DataTypeEnum) As String
            Select Case type
                Case DataTypeEnum.dbBoolean : Return "BOOLEAN"
                Case DataTypeEnum.dbInteger : Return "INTEGER"
                Case DataTypeEnum.dbDouble : Return "DOUBLE"
                Case DataTypeEnum.dbDate : Return "DATETIME"
            End Select
            Throw New ArgumentException("Field type not handled: " & type.ToString())
        End Function

        ' DefaultValue is a Jet expression (text) or a plain value.
        Private Shared Function Literal(ByVal value As Object) As String
            If TypeOf value Is String Then Return JetStore.Translate(CStr(value))
            Dim stored As Object = JetStore.ToStored(value, JetKind.None)
            If TypeOf stored Is String Then Return "'" & CStr(stored).Replace("'", "''") & "'"
            Return Convert.ToString(stored, CultureInfo.InvariantCulture)
        End Function
    End Class

    Public Class TableDefs
        Private ReadOnly m_Database As Database

        Friend Sub New(ByVal db As Database)
            m_Database = db
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Object) As TableDef
            Get
                Return New TableDef(m_Database, CStr(Index))
            End Get
        End Property
    End Class

    Public Class TableDef
        Private ReadOnly m_Name As String

        Friend Sub New(ByVal db As Database, ByVal name As String)
            m_Name = name
            Fields = New Fields(Me, db.Columns(name))
            Database = db
        End Sub

        Friend ReadOnly Property Database As Database
        Public ReadOnly Property Fields As Fields

        Public Function CreateField(ByVal Name As String, ByVal Type As DataTypeEnum) As Field
            Return New Field(Name, Type)
        End Function

        Friend Sub Append(ByVal fld As Field)
            fld.Table = m_Name
            Database.Queue(fld)
        End Sub
    End Class

    Public Class Fields
        Private ReadOnly m_Owner As TableDef
        Private ReadOnly m_List As List(Of Field)

        Friend Sub New(ByVal owner As TableDef, ByVal list As List(Of Field))
            m_Owner = owner
            m_List = list
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                If TypeOf Index Is String Then
                    For Each fld As Field In m_List
                        If String.Equals(fld.Name, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return fld
                    Next
                    Throw New ArgumentException("No field named " & CStr(Index) & ".")
                End If
                Return m_List(CInt(Index))
            End Get
        End Property

        Public Sub Append(ByVal [Object] As Field)
            If m_Owner Is Nothing Then Throw New InvalidOperationException("Fields can only be appended to a TableDef.")
            m_Owner.Append([Object])
            m_List.Add([Object])
        End Sub
    End Class

    Public Class Field
        Private m_Default As Object

        Friend Sub New(ByVal name As String, ByVal type As DataTypeEnum)
            Me.Name = name
            Me.Type = type
        End Sub

        Public ReadOnly Property Name As String
        Friend ReadOnly Property Type As DataTypeEnum
        ' The table it is being added to, until the column is made.
        Friend Property Table As String

        Public Property DefaultValue As Object
            Get
                Return m_Default
            End Get
            Set(ByVal value As Object)
                ' DAO allows the DefaultValue of a field already in a table to be changed. This
                ' stub throws for any field that is not still waiting to be added, including every
                ' field read through Columns.
                If Table Is Nothing Then Throw New NotSupportedException("The default of an existing column cannot be changed.")
                m_Default = value
            End Set
        End Property
    End Class

    ' A table opened to read its field list.
    Public Class Recordset
        Friend Sub New(ByVal flds As Fields)
            Fields = flds
        End Sub

        Public ReadOnly Property Fields As Fields

        ''' <summary>
        ''' Does nothing, where DAO would close the recordset.
        ''' </summary>
        Public Sub Close()
        End Sub
    End Class
End Namespace
