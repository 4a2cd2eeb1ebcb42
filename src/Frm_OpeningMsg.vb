' Shows an opening dialog with a greeting built from the user's weight history, a daily tip chosen
' from a fixed list, and an optional voting banner. The Load handler drives everything: it reads
' the ini file to decide on the banner, downloads the banner image when a network is available,
' then calls KeizokuCheck for the greeting and picks the tip ID. The tip ID is kept both in
' My.Settings and in the 基本情報 row for g_Insdkey, so the same tip returns for the rest of the day,
' and SetMsgID writes it back on every load. All database access uses ADODB recordsets on the
' shared g_AppDB connection.
Option Strict Off
Option Explicit On

Namespace HealthCare
Public Class Frm_OpeningMsg

    ''' <summary>
    ''' Must equal the highest Case in GetHitokotoMsg, because Rnd.Next(1, MsgCnt + 1) picks from 1
    ''' to 34 inclusive; a larger value could pick an ID with no text.
    ''' </summary>
    Dim MsgCnt = 34


#Region "Vectorへ投票するためのIE"

    ' ネットにつながっているかどうか調べる
    'wininet.dllの代わりにネットワークの有無を返す
    Public Shared Function InternetGetConnectedState(ByRef lpdwFlags As Integer, ByVal dwReserved As Integer) As Boolean
        ' Both parameters are ignored and lpdwFlags is never written; the result only says whether
        ' any network interface is up, not whether the internet can be reached.
        Return System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable()
    End Function

#End Region

    ' 一言メッセージの本文を返す
    Private Function GetHitokotoMsg(ByVal iMsgID As Integer) As String

        ' Declared without a type, so under Option Strict Off it is an Object that holds the
        ' chosen String.
        Dim sBuf

        sBuf = ""

        ' Any ID outside 1 to 34, including 0, matches no Case and returns the empty string.
        Select Case iMsgID

            Case 1
                sBuf = "人という字は人と人とが支えあって形成されます。そのため、脂肪が多いと支えあうことができなくなります。そうならないように努力しましょう。"
            Case 2
                sBuf = "痩せない原因は我慢の欠如！我慢できた人だけが次のステップへと向かえます。"
            Case 3
                sBuf = "ダイエットほど勝者と敗者が別れるものはありません。苦しい時は、勝者になるために心の中で叫びましょう！Ｖｉｃｔｏｒｙ！"
            Case 4
                sBuf = "無理なダイエットや間違ったダイエットは、あなたの体を破壊します。「太る原因」と、「痩せない原因」を良く考えて、本当の痩せる力を身に付けましょう。"
            Case 5
                sBuf = "ダイエットは痩せたら終わりではありません。一番大事なことは、その後の維持です。でも…今日は、痩せた自分を褒めましょう！"
            Case 6
                sBuf = "ダイエットは痩せたら終わりではありません。一番大事なことは、その後の維持です。これからが本当の勝負です。がんばりましょう。"
            Case 7
                sBuf = "「ちょっとだけなら…」チリも積もれば山となる。その考えが敗者への第一歩となります。もう一度、よく考えて！"
            Case 8
                sBuf = "「お腹いっぱい食べたいな…」食べると満足できますが、その先に待っているのは、長い不満足の世界かも？満腹は一瞬の満足！　一生の不満足！"
            Case 9
                sBuf = "継続は、力となります。中途半端は脂肪となります。体重管理を継続するだけでも、必ず力になるでしょう。たぶん…"
            Case 10
                sBuf = "お菓子の袋を開ける前に、もう一度、お腹に聞いてみましょう！本当にお腹がすいてますか？"
            Case 11
                sBuf = "「この季節は太るんだよね･･･」そんなことはありません。食べ過ぎるから太るんですよ！"
            Case 12
                sBuf = "お腹のたるみは気の緩み！引き締まった体を目指して、気を引き締めて！"
            Case 13
                sBuf = " 3 k 痩せたら気持ちが変わる！ 5 k 痩せたら体が変わる！10 k 痩せたら世界が変わる！"
            Case 14
                sBuf = "好きなだけ食べても、腹八分目でおさえても、時間と共に、お腹は空きます。それならば、満腹になる少し前で我慢してみては？経済的にもプラスかも？"
            Case 15
                sBuf = "間食は、今の自分へのプレゼント！間食をやめることは、未来の自分へのプレゼント！どちらを選びますか？"
            Case 16
                sBuf = "食事はするときは、ゆっくり噛みましょう！ゆっくりと食事をすることができれば、食べすぎを防ぐことができます。また、虫歯予防にもなるそうです。"
            Case 17
                sBuf = "「人生なんて、この先どうなるか分からないよ？」と言いますが、食べ過ぎると肥満になることは分かってます。"
            Case 18
                sBuf = "夕食は、できるだけ21時までに済ませましょう。遅い夕食も、肥満の原因となります。"
            Case 19
                sBuf = "「ダイエット中だから･･･」と言って、食事を抜くのはやめましょう。痩せても体を壊しては意味がありません。"
            Case 20
                sBuf = "朝食は、必ず食べましょう！夕食よりも、朝食をしっかり食べることが重要です。"
            Case 21
                sBuf = "「明日から･･･」明日は続くよどこまでも！いつになっても、明日から？今日から始めましょう！"
            Case 22
                sBuf = "「頑張っても体重が変わらない…。」今は我慢の時です。続けることで必ず変わります。あきらめないで！"
            Case 23
                sBuf = "「最近、地球の重力が重くなった気がする…！膝に負担がかかるんだ！」重力のせいにするのは止めましょう！"
            Case 24
                sBuf = "「いやぁ、お腹がいっぱい。これ以上食べれないよ！もうたくさんだ！」そんな自分にもうたくさん！"
            Case 25
                sBuf = "1日3食を守りましょう！1日2食、1日4食も実は同じ肥満への階段です。規則正しく、まずは健康第一！"
            Case 26
                sBuf = "食べるのが早いと言われる方は、食べ物を口に運んだら、箸を置くのも一つの策かもしれません。できるだけ、ゆっくり食べよう！"
            Case 27
                sBuf = "絶対に痩せるんだ！その気持ちが大事です。"
            Case 28
                sBuf = "ダイエット!ダイエット！ダイエット！焦って無理はいけません。ゆっくりと、計画的に痩せましょう！焦る気持ちがストレスにならないように…"
            Case 29
                sBuf = "お菓子を買う時に、袋を脂肪と思って見てみましょう。そうです。今買おうとしている袋は脂肪の塊です。"
            Case 30
                sBuf = "自転車のサドルを調節して、ペダルを回すときに膝が若干曲がる程度にすると、ダイエットに効果があるかも？なかったらゴメンなさい…"
            Case 31
                sBuf = "歩くことは、肥満解消への第一歩！天気のいい日はお散歩でもしてみましょう！"
            Case 32
                sBuf = "目標を設定する際は、少しずつ設定しましょう！最初から大きな目標を設定すると、挫折しちゃうかも？小さなことからコツコツと…！"
            Case 33
                sBuf = "ラーメンのスープを全部飲み干していませんか？今日からは、全部飲むのは遠慮して、味わう程度でやめてみては？"
            Case 34
                sBuf = "急激な体重減少は、体を壊す原因になります。せっかく痩せても、体を壊しては意味がありません！一番大切な事は、自分自身が健康であることです。"
        End Select

        Return sBuf

    End Function

    Private Sub Frm_OpeningMsg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The default image is set first because KeizokuCheck may replace it with a sleepy or
        ' pleading image, depending on the hour and the gap since the last record.
        Pic_ImgWork.Image = My.Resources.メタボリン君_ノーマル

        'VectorのISHOPバナーの表示
        Dim iVectorAward As Integer

        ' CInt throws if the ini value is not numeric; any nonzero value shows the banner, not
        ' just 1.
        iVectorAward = CInt(ReadIniStr("vector", "award", "0", 256, g_sInfoPath, True))

        'award=1  　　　常に表示する
        'award=0　　　　常に表示しない

        If iVectorAward = 0 Then
            'iniから表示しないと判定されたので、Vectorのバナーは一切表示しない。
            Btn_Vector.Visible = False
            Lbl_Vector.Visible = False
            Lbl_Click.Visible = False

        Else

            ' ネットにつながっているか確認する。
            Dim aFname As String = Application.StartupPath

            If GetInternetConnected = True Then
                ' The ini text keeps line breaks as tabs, and they are turned into vbCr so the
                ' label shows several lines.
                Lbl_Vector.Text = Replace(ReadIniStr("vector", "msg", "0", 256, g_sInfoPath, True), vbTab, vbCr)

                Try
                    ' The image is downloaded again on every load; a failed download falls back to
                    ' the built-in resource.
                    If GetVectorAward() Then

                        aFname = aFname & "\Temp\btn_vavote.gif"

                        ' If the download reports success but the file is not there, the button
                        ' keeps its designer image.
                        If IO.File.Exists(aFname) Then

                            Btn_Vector.Image = New System.Drawing.Bitmap(aFname)

                        End If

                    Else
                        'ボタン画像のキャッシュがない場合は、一旦デフォルトのボタンを表示しておく。
                        Btn_Vector.Image = My.Resources.btn_vavote

                    End If

                Catch ex As Exception
                    'ボタン画像のキャッシュがない場合は、一旦デフォルトのボタンを表示しておく。
                    Btn_Vector.Image = My.Resources.btn_vavote

                    'このエラーは、ユーザに表示する必要はないでしょう。
                End Try

            Else
                'ネットにつながっていないため、Vectorのバナーは一切表示しない。
                Btn_Vector.Visible = False
                Lbl_Vector.Visible = False
                Lbl_Click.Visible = False
            End If

        End If

        Dim Rnd As New Random
        Dim iMsgID As Integer
        iMsgID = 1

        Lbl_Msg.Text = KeizokuCheck()
        ' Reusing the ID stored in My.Settings only applies when it was saved today by the same
        ' user; otherwise the database value is checked, and 0 from GetMsgID means no ID for today
        ' yet, so a random one is drawn.
        If My.Settings.g_MsgDate = Today And My.Settings.g_MsgUserID = g_Insdkey Then
            '設定から前回の一言IDを取得

            iMsgID = My.Settings.g_MsgID
        Else
            'Appより一言IDを取得
            iMsgID = GetMsgID()

            If iMsgID = 0 Then
                iMsgID = Rnd.Next(1, MsgCnt + 1)
            End If
        End If

        ' The chosen ID is stored in both places even if it was just read from them, so
        ' My.Settings and the database agree.
        Lbl_HItokoto.Text = GetHitokotoMsg(iMsgID)


        '一言IDを設定へ保存
        My.Settings.g_MsgDate = Today
        My.Settings.g_MsgID = iMsgID
        My.Settings.g_MsgUserID = g_Insdkey

        SetMsgID(iMsgID)

    End Sub

    Private Function KeizokuCheck() As String

        Dim objRS As New ADODB.Recordset
        Dim sSQL As String
        Dim iDayDiff As Integer
        Dim oNow_Hour As Integer
        Dim sMsg As String


        iDayDiff = 0
        oNow_Hour = Now.Hour
        sMsg = ""

        'データを測定日の昇順に取得
        sSQL = ""
        ' bFMsg returns True when no 基本情報 row exists or its 一言日付 equals "2000/01/01"; in that case
        ' the history query is skipped and the first-meeting text is used.
        If bFMsg() = False Then
            sSQL = "SELECT 測定日 FROM 履歴テーブル WHERE Insdkey = " & g_Insdkey & " ORDER BY 測定日"
            objRS.Open(sSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

            If objRS.EOF = False Then
                ' Rows are sorted by 測定日 ascending, so the last row holds the most recent
                ' measurement date.
                objRS.MoveLast()

                iDayDiff = DateDiff(DateInterval.Day, objRS.Fields("測定日").Value, Today)

                ' Hour bands: 19 to 23 evening, 10 to 18 daytime, 5 to 9 morning, 0 to 4 late
                ' night with the sleepy image.
                If oNow_Hour >= 19 Then
                    sMsg = "こんばんは" & vbCr

                ElseIf oNow_Hour >= 10 Then
                    sMsg = "こんにちは" & vbCr

                ElseIf oNow_Hour >= 5 Then
                    sMsg = "おはようございます。" & vbCr

                Else
                    sMsg = "こんばんは" & vbCr
                    sMsg = sMsg & "夜更けにご苦労様です。眠たくありませんか？" & vbCr
                    Pic_ImgWork.Image = My.Resources.メタボリン君_眠い
                End If

                ' The text shows iDayDiff - 1 days, meaning the full days between the last record
                ' and today; for example, a last record 30 days ago matches here and shows 29.
                If iDayDiff > 28 Then
                    sMsg = sMsg & "お久しぶりです。" & vbCr
                    sMsg = sMsg & "なんと、前回記録してから、" & iDayDiff - 1 & " 日間が過ぎています。なつかしいですね。" & vbCr
                    sMsg = sMsg & "このツールを覚えていただけていたことだけで幸せです。" & vbCr
                    sMsg = sMsg & "せっかくですから、今日の体重を記録しましょう。" & vbCr
                    sMsg = sMsg & "明日も会えることを楽しみにしています。"

                    Pic_ImgWork.Image = My.Resources.メタボリン君_お願い

                ElseIf iDayDiff > 14 Then
                    sMsg = sMsg & "お久しぶりです。" & vbCr
                    sMsg = sMsg & "前回記録してから、" & iDayDiff - 1 & " 日間が過ぎました。お元気でしたか？" & vbCr
                    sMsg = sMsg & "体重は増えましたか？減りましたか？それとも現状維持ですか？" & vbCr
                    sMsg = sMsg & "体重管理を行うだけでも毎日の意識が変わります。" & vbCr
                    sMsg = sMsg & "また、頑張って体重チェックを行いましょう。"

                    Pic_ImgWork.Image = My.Resources.メタボリン君_お願い

                ElseIf iDayDiff > 7 Then
                    sMsg = sMsg & iDayDiff - 1 & " 日ぶりです。" & vbCr
                    sMsg = sMsg & "いかがお過ごしでしょうか？" & vbCr
                    sMsg = sMsg & "また、今日からがんばって体重チェックを行いましょう。"

                ElseIf iDayDiff > 3 Then
                    sMsg = sMsg & iDayDiff - 1 & " 日ぶりですね。" & vbCr
                    sMsg = sMsg & "体重管理は継続することが大切です。" & vbCr
                    sMsg = sMsg & "がんばって体重チェックを行いましょう。"

                ElseIf iDayDiff > 2 Then
                    sMsg = sMsg & "昨日はお会いできませんでしたが、がんばって継続できてます。" & vbCr
                    sMsg = sMsg & "この調子で体重チェックを行いましょう。"

                ElseIf iDayDiff > 0 Then
                    sMsg = sMsg & "毎日がんばってますね。" & vbCr
                    sMsg = sMsg & "この調子で毎日体重チェックを行いましょう。"

                Else
                    sMsg = sMsg & "またお会いしましたね。"
                End If

            Else
                ' History is empty but the 基本情報 check passed; unlike the text below, this version
                ' includes 今日から.
                sMsg = "はじめまして。" & vbCr & _
                "わたしは、体重管理ツールの管理人のメタボリン君です。" & vbCr & _
                "今後ともよろしくお願いします。今日から体重管理が継続できるように頑張りましょう♪"
                Pic_ImgWork.Image = My.Resources.メタボリン君_ノーマル
            End If

            ' Close happens only on the branch that opened the recordset.
            objRS.Close()

        Else
            sMsg = "はじめまして。" & vbCr & _
            "わたしは、体重管理ツールの管理人のメタボリン君です。" & vbCr & _
            "今後ともよろしくお願いします。体重管理が継続できるように頑張りましょう♪"
            Pic_ImgWork.Image = My.Resources.メタボリン君_ノーマル

        End If


        Return sMsg

    End Function

    ' Appよりこの日の一言IDを取得する。
    Private Function GetMsgID() As Integer

        Dim objRS As New ADODB.Recordset
        Dim sSQL As String
        Dim iDayDiff As Integer
        Dim oNow_Hour As Integer
        ' Stays 0 when there is no row, when the stored date is not today, or when the stored ID
        ' is 0; the Load handler treats 0 as a request for a random tip.
        Dim iMsgID As Integer = 0

        iDayDiff = 0
        oNow_Hour = Now.Hour

        sSQL = "SELECT * FROM 基本情報 WHERE Insdkey = " & g_Insdkey

        objRS.Open(sSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

        If objRS.EOF = False Then
            'レコードがある場合は日付を確認する。
            If (objRS.Fields("一言日付").Value = Today And objRS.Fields("一言ID").Value <> 0) Then
                iMsgID = objRS.Fields("一言ID").Value

            End If
        End If

        objRS.Close()

        Return iMsgID

    End Function

    Private Function bFMsg() As Boolean

        Dim objRS As New ADODB.Recordset
        Dim sSQL As String
        Dim bBuf As Boolean

        sSQL = ""
        bBuf = True

        sSQL = "SELECT * FROM 基本情報 WHERE Insdkey = " & g_Insdkey

        objRS.Open(sSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

        If objRS.EOF = False Then
            'レコードがある場合は日付を確認する。

            If objRS.Fields("一言日付").Value <> "2000/01/01" Then
                ' Only an existing row whose 一言日付 differs from that string returns False; a
                ' missing row leaves the default True.
                bBuf = False

            End If
        End If

        objRS.Close()
        Return bBuf

    End Function

    Private Sub But_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_OK.Click

        Me.Close()

    End Sub

    Private Sub SetMsgID(ByVal iMsgID As Integer)

        Dim objRS As New ADODB.Recordset
        Dim sSQL As String

        sSQL = ""

        ' On any error the message box is shown and the recordset is closed unsaved.
        On Error GoTo PROC_NO

        sSQL = "SELECT * FROM 基本情報 WHERE Insdkey = " & g_Insdkey

        ' adLockPessimistic is needed to write; the read-only queries use adLockReadOnly.
        objRS.Open(sSQL, g_AppDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

        ' Writes to the first row for g_Insdkey; if no row exists, the field access fails and
        ' execution jumps to PROC_NO.
        objRS.Fields("一言日付").Value = Today
        objRS.Fields("一言ID").Value = iMsgID

        objRS.Update()

        objRS.Close()

' Both the success path and the error path end here, so the recordset reference is always released
' before the Sub returns.
PROC_END:

        objRS = Nothing

        Exit Sub

PROC_NO:

        MsgBox("保存中にエラーが発生しました。" & vbCr & _
               "詳細：" & Err.Description, MsgBoxStyle.Exclamation, "保存ｴﾗｰ")
        CloseRecordset(objRS)

        GoTo PROC_END


    End Sub
   
    '----------------------------------------------
    'VectorのISHOPバナーの表示の処理

    Private Function GetVectorAward() As Boolean

        ' The function name serves as the result variable; it becomes False only if the download
        ' throws.
        GetVectorAward = True

        Try

            Dim sUrl As String
            Dim sFn As String

            Dim myWebClient As New System.Net.WebClient

            ' The ini value can override the image URL; the third argument is used when the key is
            ' missing.
            sUrl = ReadIniStr("vector", "url_image", "http://www.vector.co.jp/award/images/btn_vavote.gif", 256, g_sInfoPath, True)

            sFn = Application.StartupPath
            ' The same path is read by the Load handler after this returns True.
            sFn = sFn & "\Temp\btn_vavote.gif"

            '画像を保存するフォルダは、既に存在している必要があります
            myWebClient.DownloadFile(sUrl, sFn)

            myWebClient.Dispose()

        Catch ex As Exception
            GetVectorAward = False
        End Try

        Return GetVectorAward


    End Function

    Private Sub Btn_Vector_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Vector.Click

        Try
            Dim Url As String
            ' The vote URL also comes from the ini file and has a built-in default.
            Url = ReadIniStr("vector", "url_vote", "http://www.vector.co.jp/award/vote.html?no=se453552&vasts=vote", 256, g_sInfoPath, True)

            ' Passing a URL to Process.Start opens it with the system's default handler, normally
            ' the browser.
            System.Diagnostics.Process.Start(Url)


        Catch ex As Exception
            ' The full exception text is shown, including the stack trace, not just the message.
            MsgBox("ブラウザの表示に失敗しました。" & vbCr & _
                   "詳細：" & ex.ToString, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    'Vectorへ投票するためのIE
    Private Function GetInternetConnected() As Boolean

        ' Passed only to satisfy the signature; the value is never read.
        Dim flag As Integer

        ' ネットにつながっているかどうか調べる
        If InternetGetConnectedState(flag, 0) Then
            GetInternetConnected = True
        Else
            GetInternetConnected = False
        End If

    End Function

End Class
End Namespace
