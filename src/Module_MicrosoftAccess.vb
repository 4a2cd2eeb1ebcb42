' Access用処理 (JRO・DAO)
Namespace HealthCare
''' <summary>
''' Opens, closes and compacts Access databases through ADO, DAO and JRO. OpenDB and MDB_Open put a
''' Jet 4.0 connection string on a caller-supplied ADODB.Connection and open it for read-write. On
''' failure, OpenDB shows a message box, while MDB_Open returns False silently and can add a
''' database password. Both compaction routines write a compacted copy and put it under the original
''' name, but they differ in which file is the temporary one and in how they report the outcome.
''' </summary>
Module Module_MicrosoftAccess
    ' Microsoft MDB プレス関数用定数
    Public Const MDB_COMPACT_NOTFILE As Integer = -1   ' ファイルがない
    Public Const MDB_COMPACT As Integer = 0   ' プレス作業正常終了
    Public Const MDB_COMPACT_ERROR = 1   ' プレス作業にエラー発生


    '機能：最適化 データベースの圧縮と修復
    '引数：DBFilePath = データベースへのファイルパス
    '戻値：True = 成功, False = 失敗
    Public Function MDB_Optimization(ByRef DBFilePath As String) As Boolean

        On Error GoTo ERR_

        MDB_Optimization = False

        Dim TempDBFileName As String  'DBファイル名(作業用)
        Dim DBFileName As String      'DBファイル名
        Dim DirPath As String         'ディレクトリパス

        'ファイル名の取得 
        DBFileName = GetFileName(DBFilePath)
        'ディレクトリパスの取得
        DirPath = Left(DBFilePath, Len(DBFilePath) - Len(DBFileName))
        '作業用DBファイル名の設定
        TempDBFileName = "Temp" & DBFileName

        '最適化
        DAODBEngine_definst.CompactDatabase(DirPath & DBFileName, DirPath & TempDBFileName)
        ' The original is deleted only after CompactDatabase has written the Temp copy; an error
        ' during compaction jumps to ERR_ before the Kill runs.
        Kill(DirPath & DBFileName)
        Rename(DirPath & TempDBFileName, DirPath & DBFileName)

        MDB_Optimization = True
EXIT_:
        Exit Function

ERR_:
        MDB_Optimization = False
        Resume EXIT_
    End Function

    '機能：DB開く
    '戻り：True = 成功   False = 失敗
    Public Function OpenDB(ByRef DB As ADODB.Connection, ByVal sFilePath As String) As Boolean

        On Error GoTo ERR_
        Dim cnnString As String

        OpenDB = False

        Dim Database As String

        Database = sFilePath

        '----------------------------------------------------------
        'データベース情報を設定
        cnnString = "Provider=""Microsoft.Jet.OLEDB.4.0"";"
        ' The path is wrapped in double quotes so that a Data Source containing spaces stays one
        ' value.
        cnnString = cnnString & "Data Source=""" & Database & """;"

        DB.ConnectionString = cnnString
        DB.Mode = ADODB.ConnectModeEnum.adModeReadWrite
        DB.Open()

        OpenDB = True
        Exit Function

' On failure the result stays False and the user sees a connection-error message box.
ERR_:   MsgBox("データベースに接続できません。" & vbCr & vbCr & "データベース設定を確認して下さい。", MsgBoxStyle.Exclamation, "接続エラー")
    End Function

    ''' <summary>レコードセットが開いていれば、編集中の変更を取り消して閉じる</summary>
    ''' <param name="rs">レコードセット</param>
    Public Sub CloseRecordset(ByVal rs As ADODB.Recordset)
        If Not rs Is Nothing Then
            If rs.State = ADODB.ObjectStateEnum.adStateOpen Then
                ' A pending edit is cancelled before Close, so those unsaved changes are
                ' discarded.
                If rs.EditMode <> ADODB.EditModeEnum.adEditNone Then rs.CancelUpdate()
                rs.Close()
            End If
        End If
    End Sub

    ''' <summary>Microsoft Access データベース プレス関数</summary>
    ''' <param name="sPath">ファイルパス</param>
    ''' <returns>{MDB_COMPACT_NOTFILE, MDB_COMPACT, MDB_COMPACT_ERROR}</returns>
    ''' <remarks>データベースの最適化を行う。</remarks>
    Public Function Compact_mdb(ByRef sPath As String) As Integer
        Dim sConnect As String
        Dim Jet As JRO.JetEngine
        Dim sWork As String
        Dim sDir As String
        Dim sName As String
        Dim sExName As String

        ' Remains MDB_COMPACT_NOTFILE (-1) when the file does not exist.
        Compact_mdb = MDB_COMPACT_NOTFILE  ' 仮設定

        ' ファイルの有無確認
        If System.IO.File.Exists(sPath) = True Then

            Try

                Dim dir As String

                Jet = New JRO.JetEngine

                ' 圧縮対象ファイルを退避
                sExName = System.IO.Path.GetFileName(sPath)
                dir = System.IO.Path.GetDirectoryName(sPath) & "\"

                sWork = dir & "Work" & sExName
                ' The original is moved aside to Work<name> so that the compacted output can be
                ' written under the original path.
                System.IO.File.Move(sPath, sWork)

                ' 接続先文字列を生成（※バージョンによって異なる事に注意）
                sConnect = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="

                ' プレス実行
                Jet.CompactDatabase(sConnect & sWork, sConnect & sPath)

                ' 退避したファイルを削除
                System.IO.File.Delete(sWork)

                Compact_mdb = MDB_COMPACT
            Catch ex As Exception

                ' 退避したファイルを元に戻す
                Try
                    ' Moves the file back only if the original path is still free, so a compacted
                    ' file already written there is kept. Errors during this restore are ignored.
                    If System.IO.File.Exists(sWork) AndAlso Not System.IO.File.Exists(sPath) Then
                        System.IO.File.Move(sWork, sPath)
                    End If
                Catch
                End Try

                Compact_mdb = MDB_COMPACT_ERROR
            End Try
        End If
    End Function

    ''' <summary>Microsoft Access データベース オープン関数</summary>
    ''' <param name="DB">接続参照オブジェクト</param>
    ''' <param name="sPath">ファイルパス</param>
    ''' <param name="Password">パスワード(省略可)</param>
    ''' <returns>成功したか否か</returns>
    Public Function MDB_Open(ByRef DB As ADODB.Connection, ByVal sPath As String, Optional ByVal Password As String = "") As Boolean
        Dim sConnect As String

        MDB_Open = False

        Try

            ' 接続文字列を生成
            sConnect = "Provider=""Microsoft.Jet.OLEDB.4.0"";"
            sConnect = sConnect & "Data Source=""" & sPath & """;"

            ' The password is appended unquoted, and only when it is non-empty.
            If Password <> "" Then
                ' パスワード設定
                sConnect = sConnect & "Jet OLEDB:Database Password=" & Password & ";"
            End If

            ' データベース接続
            DB.ConnectionString = sConnect
            DB.Mode = ADODB.ConnectModeEnum.adModeReadWrite
            DB.Open()

            MDB_Open = True
        Catch ex As Exception

            MDB_Open = False
        End Try

    End Function
End Module
End Namespace
