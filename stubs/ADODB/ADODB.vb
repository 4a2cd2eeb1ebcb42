' Stand-in for the ADODB (ADO) COM library: Connection, Recordset and Fields over the SQLite file
' that stands for the Jet database (see JetStore.vb). Only the members the program calls.
Namespace ADODB

    Public Enum ConnectModeEnum
        adModeReadWrite = 3
    End Enum

    Public Enum CursorTypeEnum
        adOpenDynamic = 2
    End Enum

    Public Enum LockTypeEnum
        adLockReadOnly = 1
        adLockPessimistic = 2
        adLockOptimistic = 3
    End Enum

    Public Enum ObjectStateEnum
        adStateClosed = 0
        adStateOpen = 1
    End Enum

    Public Enum EditModeEnum
        adEditNone = 0
        adEditInProgress = 1
        adEditAdd = 2
    End Enum

    Public Class Connection
        Private m_Db As SqliteConnection

        Public Property ConnectionString As String = ""
        Public Property Mode As ConnectModeEnum

        Public Sub Open()
            If m_Db IsNot Nothing Then Throw New InvalidOperationException("The connection is already open.")
            m_Db = JetStore.OpenFile(JetStore.DataSource(ConnectionString))
        End Sub

        ''' <summary>
        ''' Unlike ADO's Execute, this returns no Recordset, so a query run through it gives no rows
        ''' back.
        ''' </summary>
        Public Sub Execute(ByVal CommandText As String)
            JetStore.Execute(Db, CommandText)
        End Sub

        Public Sub Close()
            Db.Close()
            m_Db = Nothing
        End Sub

        Friend ReadOnly Property Db As SqliteConnection
            Get
                If m_Db Is Nothing Then Throw New InvalidOperationException("The connection is closed.")
                Return m_Db
            End Get
        End Property
    End Class

    Public Class ConnectionClass
        Inherits Connection
    End Class

    ' The rows of a query, read at Open. A query "SELECT * FROM table ..." or a bare table name can
    ' be changed: AddNew/Update inserts a row, Update on a read row changes it by its rowid.
    Public Class Recordset
        Private m_Conn As Connection
        Private m_Table As String
        Private m_Names As List(Of String)
        Private m_Kinds As List(Of JetKind)
        Private m_Rows As List(Of Object())
        Private m_Ids As List(Of Long)
        Private m_Pos As Integer
        Private m_Adding As Boolean
        Private m_PosBefore As Integer
        Private m_Saved As Object()
        Private ReadOnly m_Changed As New List(Of Integer)

        ''' <summary>
        ''' CursorType and LockType are ignored. Unlike ADO, an adLockReadOnly recordset still
        ''' accepts AddNew and Update. The rows are also read once, here, so rows that other objects
        ''' change later are not seen, as they would be through a dynamic cursor.
        ''' </summary>
        Public Sub Open(ByVal Source As Object, ByVal ActiveConnection As Connection, ByVal CursorType As CursorTypeEnum, ByVal LockType As LockTypeEnum)
            Dim sql As String = CStr(Source).Trim()
            m_Table = Nothing
            If Not Regex.IsMatch(sql, "^SELECT\s", RegexOptions.IgnoreCase) Then
                m_Table = sql.Trim("["c, "]"c)
                sql = "SELECT rowid, * FROM " & JetStore.QuoteName(m_Table)
            Else
                sql = JetStore.Translate(sql)
                Dim m As Match = Regex.Match(sql, "^SELECT\s+\*\s+FROM\s+(\[[^\]]+\]|[^\s;,]+)\s*($|WHERE\s|ORDER\s)", RegexOptions.IgnoreCase)
                If m.Success Then
                    m_Table = m.Groups(1).Value.Trim("["c, "]"c)
                    sql = "SELECT rowid," & sql.Substring(6)
                End If
            End If
            Dim first As Integer = If(m_Table Is Nothing, 0, 1)
            m_Names = New List(Of String)
            m_Kinds = New List(Of JetKind)
            m_Rows = New List(Of Object())
            m_Ids = New List(Of Long)
            Using cmd As SqliteCommand = ActiveConnection.Db.CreateCommand()
                cmd.CommandText = sql
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    For i As Integer = first To r.FieldCount - 1
                        m_Names.Add(r.GetName(i))
                        m_Kinds.Add(JetStore.KindOf(r.GetDataTypeName(i)))
                    Next
                    Do While r.Read()
                        Dim row(m_Names.Count - 1) As Object
                        For i As Integer = 0 To row.Length - 1
                            row(i) = JetStore.FromStored(r.GetValue(i + first), m_Kinds(i))
                        Next
                        m_Rows.Add(row)
                        m_Ids.Add(If(first = 1, CLng(r.GetValue(0)), 0L))
                    Loop
                End Using
            End Using
            m_Conn = ActiveConnection
            m_Pos = 0
            m_Adding = False
            m_Changed.Clear()
        End Sub

        Public ReadOnly Property EOF As Boolean
            Get
                Return m_Pos >= Rows.Count
            End Get
        End Property

        Public Sub MoveFirst()
            If Rows.Count = 0 Then Throw New InvalidOperationException("The recordset has no rows.")
            m_Pos = 0
        End Sub

        ''' <summary>
        ''' ADO saves a pending edit or added row with an implicit Update when the cursor moves off
        ''' it. This stub, like MoveFirst and MoveLast, moves without saving. The changed columns
        ''' stay listed and are applied to whatever row is current at the next Update.
        ''' </summary>
        Public Sub MoveNext()
            If EOF Then Throw New InvalidOperationException("The recordset is at EOF.")
            m_Pos += 1
        End Sub

        Public Sub MoveLast()
            If Rows.Count = 0 Then Throw New InvalidOperationException("The recordset has no rows.")
            m_Pos = Rows.Count - 1
        End Sub

        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(Me)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                Return Fields(Index)
            End Get
        End Property

        Public Sub AddNew()
            If m_Table Is Nothing Then Throw New InvalidOperationException("This recordset cannot be changed.")
            Dim row(m_Names.Count - 1) As Object
            For i As Integer = 0 To row.Length - 1
                row(i) = DBNull.Value
            Next
            m_PosBefore = m_Pos
            Rows.Add(row)
            m_Ids.Add(0L)
            m_Pos = Rows.Count - 1
            m_Adding = True
            m_Changed.Clear()
        End Sub

        Public Sub Update()
            If m_Table Is Nothing Then Throw New InvalidOperationException("This recordset cannot be changed.")
            Dim row As Object() = CurrentRow()
            Using cmd As SqliteCommand = m_Conn.Db.CreateCommand()
                Dim names As New List(Of String)
                For n As Integer = 0 To m_Changed.Count - 1
                    Dim i As Integer = m_Changed(n)
                    names.Add(JetStore.QuoteName(m_Names(i)))
                    cmd.Parameters.Add(New SqliteParameter("@p" & n, JetStore.ToStored(row(i), m_Kinds(i))))
                Next
                If m_Adding Then
                    If names.Count = 0 Then
                        cmd.CommandText = "INSERT INTO " & JetStore.QuoteName(m_Table) & " DEFAULT VALUES"
                    Else
                        cmd.CommandText = "INSERT INTO " & JetStore.QuoteName(m_Table) & " (" & String.Join(", ", names) &
                            ") VALUES (@p" & String.Join(", @p", Linq.Enumerable.Range(0, names.Count)) & ")"
                    End If
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                    cmd.CommandText = "SELECT last_insert_rowid()"
                    m_Ids(m_Pos) = CLng(cmd.ExecuteScalar())
                    ' Read the new row back, with the defaults the table gave it.
                    cmd.CommandText = "SELECT * FROM " & JetStore.QuoteName(m_Table) & " WHERE rowid = " & m_Ids(m_Pos)
                    Using r As SqliteDataReader = cmd.ExecuteReader()
                        r.Read()
                        For i As Integer = 0 To row.Length - 1
                            row(i) = JetStore.FromStored(r.GetValue(r.GetOrdinal(m_Names(i))), m_Kinds(i))
                        Next
                    End Using
                ElseIf names.Count > 0 Then
                    For n As Integer = 0 To names.Count - 1
                        names(n) &= " = @p" & n
                    Next
                    cmd.CommandText = "UPDATE " & JetStore.QuoteName(m_Table) & " SET " & String.Join(", ", names) & " WHERE rowid = " & m_Ids(m_Pos)
                    cmd.ExecuteNonQuery()
                End If
            End Using
            m_Adding = False
            m_Changed.Clear()
        End Sub

        Public ReadOnly Property State As ObjectStateEnum
            Get
                Return If(m_Rows Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
            End Get
        End Property

        Public ReadOnly Property EditMode As EditModeEnum
            Get
                If m_Adding Then Return EditModeEnum.adEditAdd
                Return If(m_Changed.Count > 0, EditModeEnum.adEditInProgress, EditModeEnum.adEditNone)
            End Get
        End Property

        ' Drops the row being added, or puts back the values changed since the last Update.
        Public Sub CancelUpdate()
            If m_Adding Then
                Rows.RemoveAt(m_Pos)
                m_Ids.RemoveAt(m_Pos)
                m_Pos = m_PosBefore
            ElseIf m_Changed.Count > 0 Then
                m_Rows(m_Pos) = m_Saved
            End If
            m_Adding = False
            m_Changed.Clear()
        End Sub

        ''' <summary>
        ''' A second Close raises no error here, unlike ADO, which rejects Close on a recordset that
        ''' is already closed.
        ''' </summary>
        Public Sub Close()
            m_Rows = Nothing
            m_Conn = Nothing
        End Sub

        Private ReadOnly Property Rows As List(Of Object())
            Get
                If m_Rows Is Nothing Then Throw New InvalidOperationException("The recordset is closed.")
                Return m_Rows
            End Get
        End Property

        Private Function CurrentRow() As Object()
            If EOF Then Throw New InvalidOperationException("There is no current row (EOF).")
            Return m_Rows(m_Pos)
        End Function

        Friend Function IndexOf(ByVal index As Object) As Integer
            If TypeOf index Is String Then
                For i As Integer = 0 To m_Names.Count - 1
                    If String.Equals(m_Names(i), CStr(index), StringComparison.OrdinalIgnoreCase) Then Return i
                Next
                Throw New ArgumentException("No field named " & CStr(index) & " in the recordset.")
            End If
            Dim n As Integer = CInt(index)
            If n < 0 OrElse n >= m_Names.Count Then Throw New ArgumentOutOfRangeException("Index")
            Return n
        End Function

        Friend Property Value(ByVal index As Integer) As Object
            Get
                Return CurrentRow()(index)
            End Get
            Set(ByVal v As Object)
                Dim row As Object() = CurrentRow()
                If m_Changed.Count = 0 AndAlso Not m_Adding Then m_Saved = CType(row.Clone(), Object())
                row(index) = JetStore.FromStored(JetStore.ToStored(v, m_Kinds(index)), m_Kinds(index))
                If Not m_Changed.Contains(index) Then m_Changed.Add(index)
            End Set
        End Property
    End Class

    Public Class RecordsetClass
        Inherits Recordset
    End Class

    Public Class Fields
        Private ReadOnly m_Rs As Recordset

        Friend Sub New(ByVal rs As Recordset)
            m_Rs = rs
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                Return New Field(m_Rs, m_Rs.IndexOf(Index))
            End Get
        End Property
    End Class

    ' One column of the recordset, at its current row.
    Public Class Field
        Private ReadOnly m_Rs As Recordset
        Private ReadOnly m_Index As Integer

        Friend Sub New(ByVal rs As Recordset, ByVal index As Integer)
            m_Rs = rs
            m_Index = index
        End Sub

        Public Property Value As Object
            Get
                Return m_Rs.Value(m_Index)
            End Get
            Set(ByVal v As Object)
                m_Rs.Value(m_Index) = v
            End Set
        End Property
    End Class
End Namespace
