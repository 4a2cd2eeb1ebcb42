Namespace HealthCare
''' <summary>
''' Reads and writes key=value settings in INI-style text files by parsing the text directly, while
''' keeping the call shapes of the kernel32 profile functions. ReadIniStr and WriteIniStr are the
''' wrappers: when no file is given, they default to &lt;ProductName&gt;.ini in the startup folder.
''' They also turn exceptions into the default value or into -1. Section and key names are matched
''' without regard to case, and every write rewrites the whole file.
''' </summary>
Module Module_IniFile
    'ini読み込み（kernel32 GetPrivateProfileStringの代わりにファイルを直接読む）
    Public Function GetPrivateProfileString( _
        ByVal lpApplicationName As String, _
        ByVal lpKeyName As String, _
        ByVal lpDefault As String, _
        ByRef lpReturnedString As String, _
        ByVal nSize As Integer, _
        ByVal lpFileName As String) As Integer
        Dim sSec As String = ""
        ' The default stands unless a matching key is found, so a missing file or a missing key
        ' returns lpDefault.
        lpReturnedString = lpDefault
        If IO.File.Exists(lpFileName) Then
            For Each sLine As String In IO.File.ReadAllLines(lpFileName)
                ' sSec tracks the latest section header. Key lines count only while it matches
                ' lpApplicationName, and the first match wins.
                If sLine.Trim().StartsWith("[") Then
                    sSec = sLine.Trim().Trim("[]".ToCharArray())
                ElseIf StrComp(sSec, lpApplicationName, CompareMethod.Text) = 0 AndAlso sLine.Contains("=") AndAlso _
                       StrComp(sLine.Split("="c)(0).Trim(), lpKeyName, CompareMethod.Text) = 0 Then
                    ' Takes everything after the first '=' and trims only spaces, so 'Path =
                    ' C:\a=b' yields 'C:\a=b'.
                    lpReturnedString = sLine.Substring(sLine.IndexOf("=") + 1).Trim(" "c)
                    Exit For
                End If
            Next
        End If
        ' Mimics a fixed buffer by keeping at most nSize-1 characters; with nSize 256, a value is
        ' cut to 255. The return value is the kept length.
        lpReturnedString = Microsoft.VisualBasic.Left(lpReturnedString, nSize - 1)
        Return lpReturnedString.Length
    End Function

    'ini書き込み（kernel32 WritePrivateProfileStringの代わりにファイルを直接書く、lpStringがNothingでキー削除）
    Public Function WritePrivateProfileString( _
    ByVal lpAppName As String, _
    ByVal lpKeyName As String, _
    ByVal lpString As String, _
    ByVal lpFileName As String) As Integer
        Dim lines As New List(Of String)
        Dim sSec As String = ""
        Dim iSec As Integer = -1
        Dim iKey As Integer = -1
        ' A missing file starts as an empty list, so the first write creates it.
        If IO.File.Exists(lpFileName) Then lines.AddRange(IO.File.ReadAllLines(lpFileName))
        For i As Integer = 0 To lines.Count - 1
            If lines(i).Trim().StartsWith("[") Then
                sSec = lines(i).Trim().Trim("[]".ToCharArray())
                If StrComp(sSec, lpAppName, CompareMethod.Text) = 0 Then iSec = i
            ElseIf StrComp(sSec, lpAppName, CompareMethod.Text) = 0 AndAlso _
                   StrComp(lines(i).Split("="c)(0).Trim(), lpKeyName, CompareMethod.Text) = 0 Then
                ' The scan runs to the end, so iSec and iKey end up at the last matching section
                ' and the last matching key in it.
                iKey = i
            End If
        Next
        If iKey >= 0 Then
            ' A key that already exists is rewritten as key=value with no spaces.
            If lpString Is Nothing Then lines.RemoveAt(iKey) Else lines(iKey) = lpKeyName & "=" & lpString
        ElseIf lpString IsNot Nothing Then
            ' A new key goes directly under its section header; if the section is absent, the
            ' header is first appended at the end. A Nothing value for a missing key adds nothing,
            ' but the file is still rewritten.
            If iSec < 0 Then
                lines.Add("[" & lpAppName & "]")
                iSec = lines.Count - 1
            End If
            lines.Insert(iSec + 1, lpKeyName & "=" & lpString)
        End If
        IO.File.WriteAllLines(lpFileName, lines)
        ' Returns 1 on every completed write; file errors escape as exceptions.
        Return 1
    End Function

    'iniファイル読み込み =================================================
    '引数:
    '   sSection ...セクション名
    '   sKey     ...キー名
    '   sDef     ...デフォルト返し値
    '   nLen     ...バッファ長
    '   sFile    ...ファイル名
    '   NullCut  ...Trueで切り取り
    '戻り値:
    '   iniファイルから読み取った文字列
    '指定された引数で文字列を読み取れない時は、sDefを返します。
    '---------------------------------------------------------------------
    '引数で指定された_sFileが無い場合は、実行フォルダにある、
    '<App.Title>.iniを読み取ります。※App.Titleは変わることがあります。
    '=====================================================================
    Public Function ReadIniStr(ByVal sSection As String, _
                               ByVal sKey As String, _
                               Optional ByVal sDef As String = "", _
                               Optional ByVal nLen As Integer = 256, _
                               Optional ByVal sFile As String = "", _
                               Optional ByVal NullCut As Boolean = True _
                               ) As String
        Dim P As Integer
        Dim L As Integer
        Dim S As String
        ReadIniStr = ""
        Try
            'ファイルパス
            If sFile = "" Then sFile = _
        System.Windows.Forms.Application.StartupPath() & _
                              "\" & Application.ProductName & _
                              ".ini"
            ' S serves as the ByRef buffer and is replaced by the value that is read.
            S = New String(" ", nLen)
            '文字列読み取り
            L = GetPrivateProfileString(sSection, sKey, sDef, S, nLen, sFile)
            If NullCut Then
                'する場合
                P = InStr(S, Microsoft.VisualBasic.vbNullChar)
                ' Cuts the value at its first null character; a value without one is kept whole.
                If P > 0 Then S = Microsoft.VisualBasic.Left(S, P - 1)
            End If
        Catch ex As Exception
            S = sDef
        End Try
        '戻り値
        Return S
    End Function

    'iniファイルにstr書き込み =================================================
    '引数:
    '   sSection ...セクション名
    '   sKey     ...キー名
    '   sStr     ...書き込む文字列
    '   sFile    ...ファイル名
    '   Delete   ...Trueで削除モード
    '戻り値:
    '   >0      正常書き込み -1          異常終了
    '---------------------------------------------------------------------
    '引数で指定された_sFileが無い場合は、実行フォルダにある、
    '<App.Title>.iniに書き込みます。※App.Titleは変わることがあります。
    '=====================================================================
    Public Function WriteIniStr(ByVal sSection As String, _
                                ByVal sKey As String, _
                                ByVal sStr As String, _
                                Optional ByVal sFile As String = "", _
                                Optional ByVal Delete As Boolean = False) As Integer
        WriteIniStr = -1
        Try
            'ファイルパス
            If sFile = "" Then sFile = _
                      System.Windows.Forms.Application.StartupPath() & "\" & _
                      Application.ProductName & ".ini"
            ' vbNullString is Nothing, which makes the writer remove the key. A Nothing sStr in
            ' the other branch removes it as well.
            If Delete = True Then
                '削除
                WriteIniStr = WritePrivateProfileString(sSection, sKey, _
                                                        vbNullString, sFile)
                '同じSectionの同じkeyを書き込み
            Else
                WriteIniStr = WritePrivateProfileString(sSection, sKey, _
                                                        sStr, sFile)
            End If
        Catch ex As Exception
            ' The result is 1 on success and -1 when any exception was raised.
            WriteIniStr = -1
        End Try
    End Function
End Module
End Namespace
