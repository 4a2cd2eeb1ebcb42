' Runs one-time data upgrades against g_AppDB when the form is first activated, then closes the
' form. The m_Update flag keeps the Activated handler from repeating the work, since Activated can
' fire again. UpDateSet runs the V1.0.2 step when g_bV102 is False and then the V2.0.0 step when
' g_bV200 is False, in that order. Each step counts its table's rows to size the progress bar,
' then walks a pessimistically locked recordset and writes derived values back row by row. On any
' error a step shows the message, closes its recordsets and returns False.
Imports System.Threading
Imports System.Windows.Forms
Imports ADODB


Namespace HealthCare
Public Class Frm_UpDate
    ''' <summary>
    ''' Cleared in Load and set on the first Activated, so the upgrade runs at most once per form
    ''' instance.
    ''' </summary>
    Dim m_Update As Boolean

    Private Function DataUpDateV102() As Boolean
        '------------------------------------------------------------------
        ' 処理概要：アップデート処理
        '       履歴テーブルに体脂肪量項目追加
        '------------------------------------------------------------------
        On Error GoTo Err_Proc

        '変数宣言-----------------------------------------------------
        Dim blnRet As Boolean = False
        Dim strSql As String = ""
        Dim sngRatio As Double
        Dim rcdst As New ADODB.Recordset
        Dim intCnt As Integer
        Dim intCnt2 As Integer
        '-------------------------------------------------------------
        
        intCnt = 0
        intCnt2 = 0
        sngRatio = 0


        strSql = "SELECT COUNT(*) AS CNT FROM 履歴テーブル" ' レコード数取得
        rcdst.Open(strSql, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
        intCnt = CType(rcdst.Fields("CNT").Value, Integer)
        rcdst.Close()
        ' The count sizes the progress bar before the update loop starts.
        ProBar_Update.Maximum = intCnt
        ProBar_Update.Value = 0


        strSql = "SELECT * FROM 履歴テーブル"
        rcdst.Open(strSql, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        If rcdst.EOF = False Then
            Do Until rcdst.EOF
                ' OrElse stops at the null test, so a null value is never compared with 0; rows
                ' with a null or zero ratio are left unchanged.
                If IsDBNull(rcdst.Fields("体脂肪率").Value) OrElse rcdst.Fields("体脂肪率").Value = 0 Then
                    sngRatio = 0
                Else
                    sngRatio = CType(rcdst.Fields("体脂肪率").Value, Double)
                End If


                If sngRatio > 0 Then
                    ' Fat mass is weight times ratio over 100, rounded to two places: weight 60.0
                    ' and ratio 25 give 15.00.
                    rcdst.Fields("体脂肪量").Value = Math.Round((CType(rcdst.Fields("体重").Value, Double) * CType(rcdst.Fields("体脂肪率").Value, Double)) / 100, 2)
                    rcdst.Update()
                End If

                intCnt2 = intCnt2 + 1
                ' If the table gained rows after counting, the counter could pass Maximum, and a
                ' Value above Maximum would throw, so the bar stops at its maximum.
                If ProBar_Update.Maximum >= intCnt2 Then
                    ProBar_Update.Value = intCnt2
                End If
                rcdst.MoveNext()

            Loop
        End If

        rcdst.Close()

        blnRet = True

' The success path falls through to here and returns before reaching Err_Proc.
ExitClose:
        '----
        rcdst = Nothing

        '----
        Return blnRet

Err_Proc:
        MsgBox("アップデート中にエラーが発生しました。" & vbCr & "詳細：" & Err.Description, MsgBoxStyle.Exclamation, "更新ｴﾗｰ")
        ' Closes the recordset, then jumps back to ExitClose so blnRet stays False.
        CloseRecordset(rcdst)
        GoTo ExitClose

    End Function

    Private Function DataUpDateV200() As Boolean
        '------------------------------------------------------------------
        ' 処理概要：アップデート処理
        '       基本情報テーブルに目標体重設定項目追加
        '------------------------------------------------------------------
        On Error GoTo Err_Proc

        '変数宣言-----------------------------------------------------
        Dim blnRet As Boolean = False
        Dim strSql As String = ""
        Dim strSql2 As String = ""
        Dim rcdst As New ADODB.Recordset
        Dim rcdst2 As New ADODB.Recordset
        Dim intCnt As Integer
        Dim intCnt2 As Integer
        '-------------------------------------------------------------

        intCnt = 0
        intCnt2 = 0


        strSql = "SELECT COUNT(*) AS CNT FROM 基本情報" ' レコード数取得
        rcdst.Open(strSql, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
        intCnt = CType(rcdst.Fields("CNT").Value, Integer)
        rcdst.Close()
        ProBar_Update.Maximum = intCnt
        ProBar_Update.Value = 0

        ' 更新処理 基本情報のループ
        strSql = "SELECT * FROM 基本情報"
        rcdst.Open(strSql, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        If rcdst.EOF = False Then
            Do Until rcdst.EOF
                ' A null or zero target weight sets 目標設定 to 3; any other value sets 0.
                If IsDBNull(rcdst.Fields("目標体重").Value) OrElse rcdst.Fields("目標体重").Value = 0 Then
                    rcdst.Fields("目標設定").Value = 3
                    rcdst.Update()
                Else
                    rcdst.Fields("目標設定").Value = 0
                    rcdst.Update()
                End If

                ' Insdkey is concatenated without quotes, so the key is treated as a numeric
                ' literal; ordering by 測定日 puts the latest measurement last.
                strSql2 = "SELECT * FROM 履歴テーブル WHERE Insdkey = " & rcdst.Fields("Insdkey").Value & " ORDER BY 測定日"
                rcdst2.Open(strSql2, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                If rcdst2.EOF = False Then
                    ' MoveLast reaches the newest measurement, whose 体重 becomes this person's 開始値;
                    ' people without history keep their existing 開始値.
                    rcdst2.MoveLast()
                    rcdst.Fields("開始値").Value = rcdst2.Fields("体重").Value
                    rcdst.Update()
                End If
                ' rcdst2 is reopened for each person, so it must be closed before the next
                ' iteration.
                rcdst2.Close()

                intCnt2 = intCnt2 + 1
                If ProBar_Update.Maximum >= intCnt2 Then
                    ProBar_Update.Value = intCnt2
                End If
                rcdst.MoveNext()

            Loop
        End If

        rcdst.Close()
        blnRet = True

ExitClose:
        '----
        rcdst = Nothing
        rcdst2 = Nothing

        '----
        Return blnRet

Err_Proc:
        MsgBox("アップデート中にエラーが発生しました。" & vbCr & "詳細：" & Err.Description, MsgBoxStyle.Exclamation, "更新ｴﾗｰ")
        CloseRecordset(rcdst)
        ' Both recordsets are passed to CloseRecordset because the error may occur while either
        ' one is open.
        CloseRecordset(rcdst2)
        GoTo ExitClose

    End Function

    Private Sub Frm_UpDate_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If m_Update = False Then
            m_Update = True
            ' Refresh then a one-second Sleep on the UI thread lets the form paint before the
            ' blocking upgrade runs.
            Me.Refresh()
            System.Threading.Thread.Sleep(1000)

            UpDateSet()
        End If
        ' Close runs on every activation, whether or not the upgrade ran this time.
        Me.Close()

    End Sub

    Private Sub UpDateSet()
        '------------------------------------------------------------------
        ' 処理概要：アップデート処理
        '       V1.0.2：履歴テーブル体脂肪量追加(5)
        '       V2.0.0：基本情報に目標体重設定条件追加(0:未選択,1:日付指定,2:平均値指定,3:現在指定(デフォルト))
        '------------------------------------------------------------------

        ' 履歴テーブル体脂肪量追加
        If g_bV102 = False Then
            ' The V1.0.2 result is ignored; its failure only shows the error message, and the
            ' V2.0.0 step still runs.
            Call DataUpDateV102()
        End If

        ' 目標体重設定条件追加
        If g_bV200 = False Then
            ' Only a successful V2.0.0 step shows the completion message, so a run with only
            ' V1.0.2 ends silently.
            If DataUpDateV200() = True Then
                MsgBox("正常に更新できました。", MsgBoxStyle.Information, "更新完了")
            End If
        End If

    End Sub
    Private Sub Frm_UpDate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Resetting here makes the next Activated perform the upgrade.
        m_Update = False
        Me.Refresh()

    End Sub


End Class
End Namespace
