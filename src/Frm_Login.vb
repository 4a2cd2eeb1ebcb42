Namespace HealthCare
''' <summary>
''' Login form. On load it prepares the local database file, adding any missing columns. It then
''' fills the login ID list and shows the last user's latest weight. On login it checks the ID and
''' password against ユーザ情報, loads that user's details into globals and opens Frm_Main.
''' </summary>
Public Class Frm_Login
    '///////////////////////////////////////////////////////////////////////////////
    '　機能：ログインパスワード入力にてEnterでログイン処理を行う
    '　引数：sender
    '　　　：e
    '　戻値：
    '　備考：
    '///////////////////////////////////////////////////////////////////////////////
    Private Sub Txt_Password_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt_Password.KeyPress
        ' KeyPress fires once per character. Matching the Enter character lets the password box
        ' submit through the same Login routine that But_Login_Click uses.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            Call Login()
        End If
    End Sub

    '///////////////////////////////////////////////////////////////////////////////
    '　機能：システムDBオープン
    '　引数：(In)     DBFilePath      DBファイルバス
    '      ：(In/Opt) lngwkID         使用するワークスペースのID
    '      ：(In/Opt) strMsg          エラーメッセージ
    '　戻値：オープンしたデータベース
    '　備考：
    '///////////////////////////////////////////////////////////////////////////////
    Public Function OpenSystemDB(ByRef DBFilePath As String, Optional ByRef lngwkID As Short = 0, Optional ByRef strMsg As String = "") As DAO.Database
        ' If the open fails, control resumes at the exit label without assigning a result. The
        ' function then returns Nothing and no message is shown.
        On Error GoTo ErrHandle
        Dim wkDB As DAO.Database

        'OpenDatabase
        wkDB = DAODBEngine_definst.Workspaces(lngwkID).OpenDatabase(DBFilePath)

        ' The result is assigned before the local is cleared. Clearing wkDB below drops only the
        ' local reference, so the returned Database stays open and the caller must Close it, as
        ' FldChk does.
        OpenSystemDB = wkDB

Exit_OpenSystemDB:
        '終了処理
        wkDB = Nothing
        Exit Function

ErrHandle:
        Resume Exit_OpenSystemDB
    End Function

    '///////////////////////////////////////////////////////////////////////////////
    '　機能：データベースの項目チェック及び不足項目の追加
    '　引数：(In)     hcrPath         DBファイルパス
    '　戻値：
    '　備考：
    '///////////////////////////////////////////////////////////////////////////////
    Private Sub FldChk(ByVal hcrPath As String)
        Dim savFlg As Boolean = False
        ' isFlg turns True when either block below adds columns. Only then is the update form
        ' shown at the end.
        Dim isFlg As Boolean

        Dim wkDB As DAO.Database
        Dim wkTD As DAO.TableDef
        Dim wkField As Object
        Dim wkDate As Date
        Dim wkDefVal As Object
        Dim wkSQL As String = ""
        Dim i As Integer
        Dim TRS As ADODB.Recordset = New ADODB.RecordsetClass
        Dim wkRS As DAO.Recordset

        isFlg = False
        ' From here on, any DAO error jumps to ErrHandle. That includes a missing table, or a
        ' Nothing from OpenSystemDB when the open failed. ErrHandle shows the message and skips
        ' the update form.
        On Error GoTo ErrHandle

        'DB OPEN
        wkDB = OpenSystemDB(hcrPath)

        '履歴テーブル項目チェック
        wkRS = wkDB.OpenRecordset("履歴テーブル", DAO.RecordsetTypeEnum.dbOpenTable, DAO.RecordsetOptionEnum.dbReadOnly)
        ' Columns are matched by exact name. Finding 体脂肪量 sets the global g_bV102, which skips the
        ' history-table addition below. Frm_Login_Load resets both flags to False before calling
        ' here, so each check starts unset.
        For i = 0 To wkRS.Fields.Count - 1
            If wkRS.Fields(i).Name = "体脂肪量" Then
                g_bV102 = True
                Exit For
            End If
        Next i
        wkRS.Close()

        '基本情報項目チェック
        wkRS = wkDB.OpenRecordset("基本情報", DAO.RecordsetTypeEnum.dbOpenTable, DAO.RecordsetOptionEnum.dbReadOnly)
        ' Finding 目標体脂肪率 sets g_bV200. That one flag gates the column additions to both 基本情報 and
        ' ユーザ情報.
        For i = 0 To wkRS.Fields.Count - 1
            If wkRS.Fields(i).Name = "目標体脂肪率" Then
                g_bV200 = True
                Exit For
            End If
        Next i
        wkRS.Close()

        '履歴テーブル項目追加
        If Not g_bV102 Then
            ' The new column is appended through the TableDef, so the table schema itself is
            ' changed in the file.
            wkTD = wkDB.TableDefs("履歴テーブル")
            wkTD.Fields.Append(wkTD.CreateField("体脂肪量", DAO.DataTypeEnum.dbDouble))
            wkField = wkTD.Fields("体脂肪量")
            ' A DefaultValue applies only to rows inserted later. The UPDATE below fills existing
            ' rows with 0, which otherwise stay Null in the new column.
            wkField.DefaultValue = 0
            wkSQL = "UPDATE 履歴テーブル SET 体脂肪量 = 0"
            wkDB.Execute(wkSQL)
            isFlg = True
        End If

        'DB CLOSE
        wkDB.Close()

        'DB OPEN
        wkDB = OpenSystemDB(hcrPath)

        '基本情報・ユーザ情報項目追加
        If Not g_bV200 Then
            ' Eleven columns are appended, but only 目標体脂肪率 is checked above. A file that already
            ' has that column is therefore treated as having all eleven.
            wkTD = wkDB.TableDefs("基本情報")
            wkTD.Fields.Append(wkTD.CreateField("目標設定", DAO.DataTypeEnum.dbInteger))
            wkTD.Fields.Append(wkTD.CreateField("現状維持", DAO.DataTypeEnum.dbDouble))
            wkTD.Fields.Append(wkTD.CreateField("現状体重", DAO.DataTypeEnum.dbDouble))
            wkTD.Fields.Append(wkTD.CreateField("目標体脂肪率", DAO.DataTypeEnum.dbDouble))
            wkTD.Fields.Append(wkTD.CreateField("一言日付", DAO.DataTypeEnum.dbDate))
            wkTD.Fields.Append(wkTD.CreateField("一言ID", DAO.DataTypeEnum.dbInteger))
            wkTD.Fields.Append(wkTD.CreateField("期間設定", DAO.DataTypeEnum.dbInteger))
            wkTD.Fields.Append(wkTD.CreateField("期間日付", DAO.DataTypeEnum.dbDate))
            wkTD.Fields.Append(wkTD.CreateField("期間開始日付", DAO.DataTypeEnum.dbDate))
            wkTD.Fields.Append(wkTD.CreateField("途中経過報告日付", DAO.DataTypeEnum.dbDate))
            wkTD.Fields.Append(wkTD.CreateField("開始値", DAO.DataTypeEnum.dbDouble))

            ' Defaults are set on the seven numeric columns. The four date columns get no default
            ' and are filled for existing rows only by the UPDATEs below.
            wkDefVal = wkTD.Fields("目標設定")
            wkDefVal.DefaultValue = 0
            wkDefVal = wkTD.Fields("現状維持")
            wkDefVal.DefaultValue = 0
            wkDefVal = wkTD.Fields("現状体重")
            wkDefVal.DefaultValue = 0
            wkDefVal = wkTD.Fields("目標体脂肪率")
            wkDefVal.DefaultValue = 0
            wkDefVal = wkTD.Fields("一言ID")
            wkDefVal.DefaultValue = 0
            wkDefVal = wkTD.Fields("期間設定")
            wkDefVal.DefaultValue = 0
            wkDefVal = wkTD.Fields("開始値")
            wkDefVal.DefaultValue = 0

            wkSQL = "UPDATE 基本情報 SET 目標設定 = 0"
            wkDB.Execute(wkSQL)
            wkSQL = "UPDATE 基本情報 SET 現状維持 = 0"
            wkDB.Execute(wkSQL)
            wkSQL = "UPDATE 基本情報 SET 現状体重 = 0"
            wkDB.Execute(wkSQL)
            wkSQL = "UPDATE 基本情報 SET 目標体脂肪率 = 0"
            wkDB.Execute(wkSQL)
            wkSQL = "UPDATE 基本情報 SET 一言日付 = #2000/01/01#"
            wkDB.Execute(wkSQL)
            wkSQL = "UPDATE 基本情報 SET 一言ID = 0"
            wkDB.Execute(wkSQL)
            ' Existing rows get 期間設定 = 3, while the column default set above is 0. Rows inserted
            ' later without a value therefore get 0, not 3.
            wkSQL = "UPDATE 基本情報 SET 期間設定 = 3"
            wkDB.Execute(wkSQL)
            ' Today is turned into text with the current culture's date format and wrapped in # #
            ' as an Access date literal. The SQL text therefore follows that format.
            wkSQL = "UPDATE 基本情報 SET 期間開始日付 = #" & Today & "#"
            wkDB.Execute(wkSQL)
            wkSQL = "UPDATE 基本情報 SET 途中経過報告日付 = #" & Today & "#"
            wkDB.Execute(wkSQL)
            wkSQL = "UPDATE 基本情報 SET 開始値 = 0"
            wkDB.Execute(wkSQL)
            ' 期間日付 becomes one year after today, on the same month and day as the 期間開始日付 written
            ' above.
            wkDate = DateAdd(DateInterval.Year, 1, Today)
            wkSQL = "UPDATE 基本情報 SET 期間日付 = #" & wkDate & "#"
            wkDB.Execute(wkSQL)

            ' Two Boolean columns are added to ユーザ情報 and existing rows set to FALSE. SetUserList
            ' reads 体重表示, and Login reads both 体重表示 and メッセージ.
            wkTD = wkDB.TableDefs("ユーザ情報")
            wkTD.Fields.Append(wkTD.CreateField("体重表示", DAO.DataTypeEnum.dbBoolean))
            wkTD.Fields.Append(wkTD.CreateField("メッセージ", DAO.DataTypeEnum.dbBoolean))
            wkSQL = "UPDATE ユーザ情報 SET 体重表示 = FALSE"
            wkDB.Execute(wkSQL)
            wkSQL = "UPDATE ユーザ情報 SET メッセージ = FALSE"
            wkDB.Execute(wkSQL)
            isFlg = True
        End If

        'DB CLOSE
        wkDB.Close()

        '項目を追加した場合は更新画面を表示する
        If isFlg Then
            ' The update form runs against the shared ADO connection opened by DataBaseOpen. The
            ' login form is hidden while that modal dialog is open.
            Call DataBaseOpen()
            Me.Visible = False
            Frm_UpDate.ShowDialog()
            Me.Visible = True
            ' Closing the connection and clearing g_DBOpen makes the next DataBaseOpen create a
            ' new connection.
            g_AppDB.Close()
            g_DBOpen = False
            g_AppDB = Nothing
        End If

' Reached both after normal completion and from ErrHandle through Resume.
Exit_FldChk:
        '終了処理
        wkTD = Nothing
        wkRS = Nothing
        wkDB = Nothing
        Exit Sub

ErrHandle:
        MsgBox("アップデート中にエラーが発生しました。" & vbCr & "詳細：" & Err.Description, MsgBoxStyle.Exclamation, "更新ｴﾗｰ")
        Resume Exit_FldChk
    End Sub

    Private Sub Frm_Login_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iX, iY As Integer
        Dim tmpDirName As String
        Dim workUserID As String
        Dim viewFlg As Integer
        Try
            'KINGSOFTダイアログ表示確認
            workUserID = My.Application.Info.Title  'INIファイルセクション名
            ' The DlgView value is read from the INI section named after the application title,
            ' with "0" as the default. A value that is not numeric makes CInt throw into the Catch
            ' below, which abandons the rest of the load.
            viewFlg = CInt(ReadIniStr("DlgView", workUserID, "0", 256, "", True))
            If viewFlg = 0 Then
                ' The dialog is considered only while a network is available. It is shown when any
                ' of GetRegKey(0) to GetRegKey(2) returns False.
                If System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable() Then
                    Dim count As Integer = 0
                    Dim isPath As Boolean = False
                    For count = 0 To 2
                        If GetRegKey(count) = False Then
                            isPath = True
                            Exit For
                        End If
                    Next count
                    If isPath Then
                        Form_KINGSOFT.ShowDialog()
                        ' Writing "1" after the dialog closes makes later starts skip it. The
                        ' value is written only when the dialog was actually shown.
                        WriteIniStr("DlgView", workUserID, "1", "", False)
                    End If
                End If
            End If

            '///////////////////////////////////////////////////////////////////////////////
            '起動時メッセージファイルパス設定
            '///////////////////////////////////////////////////////////////////////////////
            g_sInfoPath = Application.StartupPath & "\hcrInfo.dls"
            ' The previous copy is removed first. Without a network, the info file is therefore
            ' absent rather than outdated.
            DeleteFile(g_sInfoPath)
            '///////////////////////////////////////////////////////////////////////////////
            'インターネットから対象ファイルを取得する
            '///////////////////////////////////////////////////////////////////////////////
            If System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable() Then
                Dim WC As New System.Net.WebClient()
                ' The URL comes from the INI key url in section hcrInfo, with a built-in default.
                ' A failed download throws into the Catch, which skips everything after this point
                ' in the load.
                WC.DownloadFile(ReadIniStr("hcrInfo", "url", "http://updates.example/info/hcrInfo.dls"), g_sInfoPath)
                WC.Dispose()
            End If

            '///////////////////////////////////////////////////////////////////////////////
            '対象ユーザーの基本情報から現在体重を取得する
            '///////////////////////////////////////////////////////////////////////////////
            Dim wkWeight As String = "00.0"
            g_mdbPath = Application.StartupPath & "\hcr\HealthCare.hcr"
            Label1.Text = ""

            '///////////////////////////////////////////////////////////////////////////////
            'データベースの有無確認
            '///////////////////////////////////////////////////////////////////////////////
            g_bV102 = False
            g_bV200 = False

            tmpDirName = Application.StartupPath & "\hcr"
            ' The working file is hcr\HealthCare.hcr. If it exists, it is checked in place. If
            ' only a copy beside the program exists, that copy overwrites into hcr and is checked.
            ' Otherwise HealthCare.hbk is copied in without FldChk. If HealthCare.hbk is also
            ' missing, File.Copy throws into the Catch.
            If System.IO.Directory.Exists(tmpDirName) Then
                If System.IO.File.Exists(Application.StartupPath & "\hcr\HealthCare.hcr") Then
                    'データベースの存在チェック
                    Call FldChk(Application.StartupPath & "\hcr\HealthCare.hcr")
                Else
                    If System.IO.File.Exists(Application.StartupPath & "\HealthCare.hcr") Then
                        Call System.IO.File.Copy(Application.StartupPath & "\HealthCare.hcr", Application.StartupPath & "\hcr\HealthCare.hcr", True)
                        Call FldChk(Application.StartupPath & "\hcr\HealthCare.hcr")
                    Else
                        'バックアップファイルからデータベースの再構築を行う
                        Call System.IO.File.Copy(Application.StartupPath & "\HealthCare.hbk", Application.StartupPath & "\hcr\HealthCare.hcr", True)
                    End If
                End If
            Else
                ' The hcr folder is created first so the copies below have a target directory.
                System.IO.Directory.CreateDirectory(Application.StartupPath & "\hcr")
                If System.IO.File.Exists(Application.StartupPath & "\HealthCare.hcr") Then
                    Call System.IO.File.Copy(Application.StartupPath & "\HealthCare.hcr", Application.StartupPath & "\hcr\HealthCare.hcr", True)
                    Call FldChk(Application.StartupPath & "\hcr\HealthCare.hcr")
                Else
                    'バックアップファイルからデータベースの再構築を行う
                    Call System.IO.File.Copy(Application.StartupPath & "\HealthCare.hbk", Application.StartupPath & "\hcr\HealthCare.hcr", True)
                End If
            End If

            '///////////////////////////////////////////////////////////////////////////////
            '基本情報設定部
            '///////////////////////////////////////////////////////////////////////////////
            Pic_Title.Top = 0
            Pic_Title.Left = 0
            ' The form takes the title picture's size. TransparencyKey makes red pixels
            ' see-through, so the window shape follows the red areas of the picture.
            Me.Width = Pic_Title.Width
            Me.Height = Pic_Title.Height
            Me.TransparencyKey = Color.Red

            '///////////////////////////////////////////////////////////////////////////////
            'ボタン透過設定
            '///////////////////////////////////////////////////////////////////////////////
            Dim myPath As New System.Drawing.Drawing2D.GraphicsPath
            ' A 48-pixel circle at offset 5 inside a 58-pixel button leaves a 5-pixel margin on
            ' each side (5 + 48 + 5 = 58). The visible button is that circle.
            myPath.AddEllipse(New Rectangle(5, 5, 48, 48))

            ''座標を取得しておく
            iX = 0
            iY = 0
            With But_Login
                iX = .Left
                iY = .Top
                .SetBounds(iX, iY, 58, 58)  'APIでサイズを変えてないと、楕円の真ん中くらいから
                .ResetBackColor()           '楕円が描かれる
                ' Each button gets its own Region built from the same path, so both are clipped to
                ' the same circle relative to their own corner.
                .Region = New Region(myPath)
            End With

            With But_Close
                iX = .Left
                iY = .Top
                .SetBounds(iX, iY, 58, 58)
                .ResetBackColor()
                .Region = New Region(myPath)
            End With

            Me.Refresh()

            '///////////////////////////////////////////////////////////////////////////////
            '現在体重設定
            '///////////////////////////////////////////////////////////////////////////////
            If ConnectionMdb() Then
                '起動時バックアップ
                Call DBBackup("_Start_")

                'AccessDBを最適化する
                Call Compact_mdb(g_mdbPath)

                ' Fills the login ID list and returns the previous user's latest weight as text,
                ' "？" when that user hides the weight, or "00.0".
                wkWeight = SetUserList()
            End If

            ' The saved login ID is placed in the box. SetUserList used the same setting to pick
            ' whose weight to show.
            Cmb_UserID.Text = My.Settings.APPconfig_LoginID
            ' With the flag False, the next DataBaseOpen creates a new connection instead of
            ' reusing the one SetUserList opened.
            g_DBOpen = False
            Label1.Text = wkWeight & " kg"

        Catch ex As Exception
            Call MsgBox("体重管理の起動に失敗しました。" & vbCr & "詳細：" & ex.ToString(), MsgBoxStyle.Exclamation, "起動失敗")

            'データベースが存在しない場合は自動バックアップの有無を確認する
            If Not System.IO.File.Exists(g_mdbPath) Then
                Dim bkDirName As String = System.IO.Path.GetDirectoryName(g_mdbPath) & "\BackUpDB"
                If System.IO.Directory.Exists(bkDirName) Then
                    Dim bkFileCount As Integer = System.IO.Directory.GetFiles(bkDirName).Length
                    If bkFileCount > 0 Then
                        Dim txtFileName As String = Application.StartupPath & "\自動バックアップについて.txt"
                        If System.IO.File.Exists(txtFileName) Then
                            Call MsgBox("自動バックアップにて保存したデータが見つかりました。" & vbCr & vbCr & "詳細は表示されるテキストファイルを参照してください。", MsgBoxStyle.Information)
                            Dim txtProcess As New Process
                            txtProcess.StartInfo.FileName = txtFileName
                            Try
                                txtProcess.Start()
                            Catch exTxt As Exception
                            End Try
                        End If
                    End If
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A missing file is a no-op, and any delete failure is swallowed, so startup continues either
    ''' way.
    ''' </summary>
    Private Sub DeleteFile(ByVal sPath As String)
        Try
            If System.IO.File.Exists(sPath) Then
                System.IO.File.Delete(sPath)
            End If
        Catch ex As System.Exception

        End Try
    End Sub

    '-------------------------------------------------------------
    '$Function Name : SetUserList()
    '$Description   : ログインID一覧の設定及び現在体重の取得
    '$Parameter     :
    '$Return        : [String] 現在体重
    '$Reference     :
    '-------------------------------------------------------------
    Private Function SetUserList() As String
        ' Any error returns "00.0". The login ID list may already be partly filled when that
        ' happens.
        On Error GoTo ErrHandle
        Dim wkInsdkey As Integer
        Dim tRecordset As ADODB.Recordset
        Dim wkSQL As String
        Dim wkWeight As String = "00.0"
        Dim bHimitsu As Boolean

        ' -1 marks "previous user not found". It is tested below before the per-user queries run.
        wkInsdkey = -1
        tRecordset = New ADODB.RecordsetClass
        ' The list is cleared before refilling, so calling this again after the settings form does
        ' not duplicate entries.
        Cmb_UserID.Items.Clear()
        Call DataBaseOpen()

        'ログインID一覧の取得
        wkSQL = "SELECT DISTINCT(ログインID) AS UserID FROM ユーザ情報 ORDER BY ログインID"
        tRecordset.Open(wkSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
        With Cmb_UserID
            If Not tRecordset.EOF Then
                Do While Not tRecordset.EOF
                    .Items.Add(tRecordset.Fields("UserID").Value)
                    tRecordset.MoveNext()
                Loop
            End If
        End With
        tRecordset.Close()

        '前回ログインしたユーザーの固有キー取得
        wkSQL = "SELECT Insdkey FROM ユーザ情報 WHERE ログインID = """ & Replace(My.Settings.APPconfig_LoginID, """", """""") & """"
        tRecordset.Open(wkSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
        ' If several rows share the ID, the Insdkey of the first row returned is used.
        If Not tRecordset.EOF Then
            wkInsdkey = CInt(tRecordset.Fields("Insdkey").Value)
        End If
        tRecordset.Close()

        If wkInsdkey <> -1 Then
            wkSQL = "SELECT * FROM ユーザ情報 WHERE Insdkey = " & wkInsdkey
            tRecordset.Open(wkSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
            ' 体重表示 True means the weight is hidden, giving "？". A Null here makes CBool throw, so
            ' the error path returns "00.0".
            bHimitsu = CBool(tRecordset.Fields("体重表示").Value)
            tRecordset.Close()

            If Not bHimitsu Then
                '最新の体重を取得する
                wkSQL = "SELECT * FROM 履歴テーブル WHERE Insdkey = " & wkInsdkey & " ORDER BY 測定日"
                tRecordset.Open(wkSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                If Not tRecordset.EOF Then
                    tRecordset.MoveLast()
                    ' The weight text is the value's plain conversion, so 65.5 gives "65.5" and a
                    ' whole 65 gives "65", with no fixed decimal place.
                    wkWeight = CStr(tRecordset.Fields("体重").Value)
                End If
                tRecordset.Close()
            Else
                wkWeight = "？"
            End If
        End If

        SetUserList = wkWeight

Exit_Function:
        '終了処理
        tRecordset = Nothing
        Exit Function
ErrHandle:
        SetUserList = "00.0"
        Resume Exit_Function
    End Function

    '-------------------------------------------------------------
    '$Function Name : ConnectionMdb()
    '$Description   : Accessへの接続確認
    '$Parameter     :
    '$Return        : [Boolean] True  = 接続OK
    '$Return        : [Boolean] False = 接続NG
    '$Reference     :
    '-------------------------------------------------------------
    Private Function ConnectionMdb() As Boolean
        Dim bRet As Boolean = False
        ' An empty path returns False without calling FilePathCheck.
        If g_mdbPath <> "" Then
            If FilePathCheck(g_mdbPath) Then
                bRet = True
            End If
        End If

        ConnectionMdb = bRet
    End Function

    Private Sub But_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles But_Close.Click
        ' Errors while closing are ignored, so the form still closes.
        On Error Resume Next
        ' The connection is closed only when the flag says one is open.
        If g_DBOpen Then
            g_AppDB.Close()
            g_AppDB = Nothing
        End If

        Call Me.Close()
    End Sub

    Private Sub But_Setting_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles But_System.MouseEnter, But_Setting.MouseEnter, But_Login.MouseEnter, But_Close.MouseEnter
        ' MouseEnter passes False and MouseLeave uses the default True. Both route through the
        ' control's Name, read at run time from the Object sender.
        Call ImageChangeMove(CStr(sender.Name), False)

    End Sub

    Private Sub But_Setting_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles But_System.MouseLeave, But_Setting.MouseLeave, But_Login.MouseLeave, But_Close.MouseLeave
        Call ImageChangeMove(CStr(sender.Name))
    End Sub

    Private Sub ImageChangeMove(ByVal ctlName As String, Optional ByVal blnFlg As Boolean = True)
        ' Each known button maps to a fixed index for But_ImageChange. Names not listed change
        ' nothing.
        Select Case ctlName
            Case "But_Setting"
                Call But_ImageChange(But_Setting, 0, blnFlg)
            Case "But_Login"
                Call But_ImageChange(But_Login, 1, blnFlg)
            Case "But_Close"
                Call But_ImageChange(But_Close, 2, blnFlg)
            Case "But_System"
                Call But_ImageChange(But_System, 6, blnFlg)
        End Select
    End Sub

    Private Sub But_Setting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_Setting.Click
        If ConnectionMdb() Then
            ' The shared connection is opened before the settings form so that form can use
            ' g_AppDB.
            Call DataBaseOpen()
            Frm_UserSetting.ShowDialog(Me)
            Frm_UserSetting.Dispose()
            ' The list is refreshed to pick up added or changed IDs. The returned weight is
            ' discarded, so the weight label is not updated here.
            SetUserList()
        Else
            Call MsgBox("データベースの接続設定が正しく行われていません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "ﾛｸﾞｲﾝｴﾗｰ")
        End If

    End Sub

    Private Sub But_System_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_System.Click
        Call Frm_Setting.ShowDialog(Me)
        Call Frm_Setting.Dispose()
    End Sub

    Private Sub DataBaseOpen()
        ' g_DBOpen keeps repeated calls from replacing an open connection. If OpenDB throws, the
        ' flag stays False.
        If Not g_DBOpen Then
            g_AppDB = New ADODB.ConnectionClass
            Call OpenDB(g_AppDB, g_mdbPath)

            g_DBOpen = True
        End If
    End Sub

    Private Sub But_Login_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_Login.Click
        Call Login()
    End Sub

    Private Sub Login()
        'エラー処理
        On Error GoTo ErrSub

        ' The path check comes first, so no connection is opened when the database path is not
        ' usable.
        If Not ConnectionMdb() Then
            Call MsgBox("データベースの接続設定が正しく行われていません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "ﾛｸﾞｲﾝｴﾗｰ")
            Exit Sub
        End If

        Dim wUserCount As Integer
        Dim userRecordset As ADODB.Recordset = New ADODB.RecordsetClass

        ' g_UserID takes the typed text before the ID and password are checked, so it holds that
        ' value even when login fails.
        g_UserID = Cmb_UserID.Text
        Call DataBaseOpen()

        '対象のユーザーIDが存在するか確認する
        Dim wkSQL As String = "SELECT COUNT(*) AS CNT FROM ユーザ情報 WHERE ログインID =""" & Replace(Cmb_UserID.Text, """", """""") & """"
        userRecordset.Open(wkSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
        wUserCount = CInt(userRecordset.Fields("CNT").Value)
        userRecordset.Close()

        If wUserCount <> 1 Then
            Call MsgBox("入力したログインIDがユーザ情報に登録されていません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "ﾛｸﾞｲﾝｴﾗｰ")
        Else
            '対象ユーザーのパスワードとInsdkey取得する。
            '後に世代でも使用するため、固有キーinsdkeyを取得しておく
            wkSQL = "SELECT * FROM ユーザ情報 WHERE ログインID =""" & Replace(Cmb_UserID.Text, """", """""") & """"
            userRecordset.Open(wkSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
            Dim wkPasswordEnCode As String = GetData(userRecordset.Fields("パスワード").Value)
            ' These globals are set before the password check. A wrong password therefore still
            ' leaves them holding this user's values.
            g_Insdkey = CInt(userRecordset("Insdkey").Value)
            g_Name = GetData(userRecordset.Fields("氏名").Value)
            g_Sex = SexName(CInt(GetData(userRecordset.Fields("性別").Value)))
            g_Birthday = GetData(userRecordset.Fields("生年月日").Value)
            g_Tassei = CInt(GetData(userRecordset.Fields("目標達成").Value))
            g_Himitsu = CBool(userRecordset.Fields("体重表示").Value)
            g_Msg = CBool(userRecordset.Fields("メッセージ").Value)
            userRecordset.Close()

            'パスワードのチェック
            '登録されているパスワードを復号して入力パスワードと比較する
            If Txt_Password.Text = PasswordUndo(wkPasswordEnCode) Then
                Me.Visible = False

                '誕生日の場合はメッセージを表示する
                Dim sDay, sMonth As String
                Dim dtNow As DateTime = DateTime.Now
                sMonth = CStr(dtNow.Month)
                sDay = CStr(dtNow.Day)
                ' Month and day are padded to two digits, e.g. 3 and 7 become "03" and "07". This
                ' matches the five characters from position 6 of a yyyy/MM/dd text, which are its
                ' MM/dd part.
                If sMonth.Length = 1 Then
                    sMonth = "0" & sMonth
                End If
                If sDay.Length = 1 Then
                    sDay = "0" & sDay
                End If
                If Mid(g_Birthday, 6, 5) = sMonth & "/" & sDay Then
                    Frm_Msg.g_MsgView = 0
                    Frm_Msg.ShowDialog(Me)
                    Frm_Msg.Dispose()
                End If

                ' The flag is set before the modal main form opens. The login form stays hidden
                ' until the main form closes, then the connection is closed and this form closes.
                Frm_Main.g_FrmMainLoad = True
                Frm_Main.ShowDialog()

                'データベースクローズ
                If g_DBOpen Then
                    g_AppDB.Close()
                    g_AppDB = Nothing
                End If

                Call Me.Close()
            Else
                Call MsgBox("パスワードが相違します。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "ﾛｸﾞｲﾝｴﾗｰ")
            End If
        End If

        userRecordset = Nothing
        Exit Sub

ErrSub:
        ' The error path shows Err.Description. The login form stays visible unless the error came
        ' after it was hidden.
        Call MsgBox("ログイン処理にてエラーが発生しました。" & vbCr & "詳細：" & Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "ﾛｸﾞｲﾝｴﾗｰ")
        userRecordset = Nothing
    End Sub

    Private Sub SetWeight()
        Dim dFont As New System.Drawing.Font("HG創英角ﾎﾟｯﾌﾟ体", 16, System.Drawing.FontStyle.Bold)
        Dim dBrush As New System.Drawing.SolidBrush(System.Drawing.Color.Black)
        Dim dGraphic As System.Drawing.Graphics

        ' CreateGraphics draws straight onto the picture's current surface. The text is not kept
        ' and is gone after the control next repaints.
        dGraphic = Pic_Title.CreateGraphics()
        dGraphic.DrawString(My.Settings.APPconfig_Weight, dFont, dBrush, 176, 186)
        dGraphic.Dispose()
    End Sub
End Class
End Namespace
