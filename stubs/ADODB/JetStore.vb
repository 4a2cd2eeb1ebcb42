' Stand-in for the Jet database engine behind ADODB, DAO and JRO: opens the database file with
' SQLite (Mono.Data.Sqlite), turns the program's Jet SQL into SQLite SQL with the same meaning and
' converts values between Jet's types and their stored form. Dates are stored as text
' 'yyyy-MM-dd HH:mm:ss', so that =, <, > and ORDER BY on them work.
Namespace ADODB

    ' The Jet type that a declared column type stands for.
    Friend Enum JetKind
        None
        Int
        Dbl
        Bool
        DateTime
        Text
    End Enum

    Friend Module JetStore
        Friend Const DateFormat As String = "yyyy-MM-dd HH:mm:ss"

        ' Jet's connection string ("...;Data Source=""C:\dir\file"";...") -> path of the file.
        Friend Function DataSource(ByVal connectionString As String) As String
            Dim m As Match = Regex.Match(connectionString, "Data Source\s*=\s*(""[^""]*""|[^;]*)", RegexOptions.IgnoreCase)
            If Not m.Success Then Throw New ArgumentException("No Data Source in the connection string: " & connectionString)
            Return m.Groups(1).Value.Trim().Trim(""""c)
        End Function

        ' The program writes Windows paths. Without MONO_IOMAP its own file calls take a backslash as
        ' part of a name: a file that exists only under the unmapped name is taken as it is.
        Friend Function LocalPath(ByVal path As String) As String
            If IO.Path.DirectorySeparatorChar = "\"c Then Return path
            Dim mapped As String = path.Replace("\"c, IO.Path.DirectorySeparatorChar)
            If Not File.Exists(mapped) AndAlso File.Exists(path) Then Return path
            Return mapped
        End Function

        Friend Function OpenFile(ByVal path As String) As SqliteConnection
            path = LocalPath(path)
            If Not File.Exists(path) Then Throw New FileNotFoundException("Database file not found: " & path, path)
            Dim builder As New SqliteConnectionStringBuilder()
            builder.DataSource = path
            Dim cn As New SqliteConnection(builder.ToString())
            cn.Open()
            Return cn
        End Function

        Friend Sub Execute(ByVal cn As SqliteConnection, ByVal sql As String)
            Using cmd As SqliteCommand = cn.CreateCommand()
                cmd.CommandText = Translate(sql)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        ' Writes a compacted copy of the file src to dst, which must not exist yet.
        Friend Sub Compact(ByVal src As String, ByVal dst As String)
            dst = LocalPath(dst)
            If File.Exists(dst) Then Throw New IOException("The destination file already exists: " & dst)
            Using cn As SqliteConnection = OpenFile(src), cmd As SqliteCommand = cn.CreateCommand()
                cmd.CommandText = "VACUUM INTO @dst"
                cmd.Parameters.Add(New SqliteParameter("@dst", dst))
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Friend Function QuoteName(ByVal name As String) As String
            Return """" & name.Replace("""", """""") & """"
        End Function

        ' Jet SQL -> SQLite SQL: "text" and 'text' become 'text', #date# becomes the stored date
        ' text, TRUE/FALSE become 1/0; [names] and the rest are kept.
        Friend Function Translate(ByVal sql As String) As String
            Dim sb As New StringBuilder(sql.Length + 16)
            Dim i As Integer = 0
            Do While i < sql.Length
                Dim c As Char = sql(i)
                Dim j As Integer
                If c = "'"c OrElse c = """"c Then
                    Dim text As New StringBuilder()
                    j = i + 1
                    Do
                        If j >= sql.Length Then Throw New ArgumentException("Unterminated string in: " & sql)
                        If sql(j) = c Then
                            If j + 1 < sql.Length AndAlso sql(j + 1) = c Then
                                text.Append(c)
                                j += 2
                                Continue Do
                            End If
                            Exit Do
                        End If
                        text.Append(sql(j))
                        j += 1
                    Loop
                    sb.Append("'"c).Append(text.ToString().Replace("'", "''")).Append("'"c)
                    i = j + 1
                ElseIf c = "#"c Then
                    j = sql.IndexOf("#"c, i + 1)
                    If j < 0 Then Throw New ArgumentException("Unterminated date literal in: " & sql)
                    sb.Append("'"c).Append(ParseDate(sql.Substring(i + 1, j - i - 1).Trim()).ToString(DateFormat, CultureInfo.InvariantCulture)).Append("'"c)
                    i = j + 1
                ElseIf c = "["c Then
                    j = sql.IndexOf("]"c, i + 1)
                    If j < 0 Then Throw New ArgumentException("Unterminated [name] in: " & sql)
                    sb.Append(sql, i, j - i + 1)
                    i = j + 1
                ElseIf Char.IsLetterOrDigit(c) OrElse c = "_"c Then
                    j = i
                    Do While j < sql.Length AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c)
                        j += 1
                    Loop
                    Dim word As String = sql.Substring(i, j - i)
                    Select Case word.ToUpperInvariant()
                        Case "TRUE" : sb.Append("1")
                        Case "FALSE" : sb.Append("0")
                        Case Else : sb.Append(word)
                    End Select
                    i = j
                Else
                    sb.Append(c)
                    i += 1
                End If
            Loop
            Return sb.ToString()
        End Function

        ' Stored date text, or a date the program wrote in the current culture.
        Friend Function ParseDate(ByVal text As String) As Date
            Dim d As Date
            If Date.TryParseExact(text, {DateFormat, "yyyy-MM-dd"}, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
            If Date.TryParse(text, CultureInfo.CurrentCulture, DateTimeStyles.None, d) Then Return d
            Return Date.Parse(text, CultureInfo.InvariantCulture)
        End Function

        Friend Function KindOf(ByVal declaredType As String) As JetKind
            Dim t As String = If(declaredType, "").ToUpperInvariant()
            If t.Contains("BOOL") OrElse t.Contains("BIT") Then Return JetKind.Bool
            If t.Contains("DATE") OrElse t.Contains("TIME") Then Return JetKind.DateTime
            If t.Contains("INT") OrElse t = "LONG" Then Return JetKind.Int
            If t.Contains("DOUB") OrElse t.Contains("REAL") OrElse t.Contains("FLOA") OrElse t.Contains("NUM") OrElse t.Contains("DEC") OrElse t.Contains("CURR") Then Return JetKind.Dbl
            If t.Contains("CHAR") OrElse t.Contains("TEXT") OrElse t.Contains("MEMO") OrElse t.Contains("CLOB") Then Return JetKind.Text
            Return JetKind.None
        End Function

        ' A value the program gives -> the value bound for SQLite.
        Friend Function ToStored(ByVal value As Object, ByVal kind As JetKind) As Object
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return DBNull.Value
            Select Case kind
                Case JetKind.Int : Return CLng(CInt(value))
                Case JetKind.Dbl : Return CDbl(value)
                Case JetKind.Bool : Return If(CBool(value), 1L, 0L)
                Case JetKind.DateTime : Return CDate(value).ToString(DateFormat, CultureInfo.InvariantCulture)
                Case JetKind.Text : Return CStr(value)
            End Select
            If TypeOf value Is Date Then Return CDate(value).ToString(DateFormat, CultureInfo.InvariantCulture)
            If TypeOf value Is Boolean Then Return If(CBool(value), 1L, 0L)
            If TypeOf value Is Decimal Then Return CDbl(value)
            Return value
        End Function

        ' A value read from SQLite -> the value Jet gives for that column type.
        Friend Function FromStored(ByVal value As Object, ByVal kind As JetKind) As Object
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return DBNull.Value
            Select Case kind
                Case JetKind.Int : Return CInt(value)
                Case JetKind.Dbl : Return CDbl(value)
                Case JetKind.Bool : Return CBool(value)
                Case JetKind.DateTime : Return If(TypeOf value Is Date, value, ParseDate(CStr(value)))
                Case JetKind.Text : Return CStr(value)
            End Select
            If TypeOf value Is Long AndAlso CLng(value) >= Integer.MinValue AndAlso CLng(value) <= Integer.MaxValue Then Return CInt(value)
            Return value
        End Function
    End Module
End Namespace
