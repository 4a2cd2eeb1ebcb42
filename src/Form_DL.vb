Imports System.IO
Imports scNet = System.Net
Namespace HealthCare
Public Class Form_DL
    ''' <summary>
    ''' Selects the item to handle: 0 runs an installer that is expected to already sit in the Temp
    ''' folder, while 1 and 2 download an installer first.
    ''' </summary>
    Public G_DLID As Integer
    ''' <summary>
    ''' Form_DL_Activated starts work only while this is False and then sets it True, so later
    ''' activations do not restart the download; with the True default nothing runs unless the
    ''' caller clears it.
    ''' </summary>
    Public G_LOAD As Boolean = True
    Private downloadClient As scNet.WebClient = Nothing '//WebClient オブジェクトを宣言
    ''' <summary>
    ''' Full local installer path, shared by the download, the completion handler and RunSetUP.
    ''' </summary>
    Dim sParam As String = ""
    Private Sub Form_DL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Lbl_State.Text = ""
        Select Case G_DLID
            Case 0
                Lbl_Note.Text = "Yahoo!ツールバーをインストールする準備をしています。" & vbCr & "しばらくお待ちください。"
            Case 1
                Lbl_Note.Text = "KINGSOFT Office をダウンロードしています。" & vbCr & "しばらくお待ちください。"
            Case 2
                Lbl_Note.Text = "KINGSOFT Internet Security をダウンロードする準備をしています。" & vbCr & "しばらくお待ちください。"
        End Select
        ' Forces the message to paint before the blocking work that follows.
        Refresh()
    End Sub
    Private Sub Form_DL_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If G_LOAD = False Then
            G_LOAD = True
            Refresh()
            DownloadSoft()
        End If
    End Sub
    Private Sub DownloadSoft()
        Try
            ' The path is built under the startup folder; for example, C:\App with id 1 gives
            ' C:\App\Temp\kso2010.4.114.exe.
            sParam = Application.StartupPath

            Dim myUri As New Uri("https://download.kingsoft.jp/download.php?file=kso2010.4.114.exe&type=kso")

            Application.DoEvents()

            Select Case G_DLID
                Case 0
                    sParam += "\Temp\yt7j_acsy19.exe"
                    ' No download for id 0; RunSetUP closes the form if the file is absent.
                    Call RunSetUP()
                    Exit Sub
                Case 1
                    sParam += "\Temp\kso2010.4.114.exe"
                    myUri = New Uri("https://download.kingsoft.jp/download.php?file=kso2010.4.114.exe&type=kso")
                Case 2
                    sParam += "\Temp\kis2011_391_205.exe"
                    myUri = New Uri("https://download.kingsoft.jp/download.php?file=kis2011_391_205.exe&type=kis")
            End Select

            ' The client and its two handlers are set up once and reused, so handlers are never
            ' attached twice.
            If downloadClient Is Nothing Then
                downloadClient = New scNet.WebClient
                AddHandler downloadClient.DownloadProgressChanged, AddressOf downloadClient_DownloadProgressChanged
                AddHandler downloadClient.DownloadFileCompleted, AddressOf downloadClient_DownloadFileCompleted
            End If

            ' Returns at once; the outcome arrives in downloadClient_DownloadFileCompleted.
            downloadClient.DownloadFileAsync(myUri, sParam)

        Catch ex As Exception
            ' Any exception raised while starting the download shows this message, then falls back
            ' to opening a web page.
            MsgBox("ダウンロードに失敗しました。" & vbCr & _
                   "代わりに、ダウンロードページを表示します。" & vbCr & _
                   "ダウンロードページよりダウンロードしてインストールしてください。", MsgBoxStyle.Exclamation)
            Call DownLoadPageView()
        End Try

    End Sub
    Private Sub DownLoadPageView()
        Try
            Select Case G_DLID
                Case 1
                    ' Id 0 has no page here, yet the form still closes below.
                    Process.Start("http://download.kingsoft.jp/office/?partner=PARTNER_ID_OFFICE")
                Case 2
                    Process.Start("http://download.kingsoft.jp/is/index_kis2011.html?partner=PARTNER_ID_IS")
            End Select
        Catch ex As Exception
        End Try
        Close()
    End Sub
    Private Sub downloadClient_DownloadProgressChanged(ByVal sender As Object, ByVal e As scNet.DownloadProgressChangedEventArgs)
        Lbl_State.Text = e.ProgressPercentage.ToString + " % ダウンロードが終了しました"
    End Sub
    Private Sub downloadClient_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        Try
            ' Errors and cancellations delete the partly written file and close without running
            ' setup.
            If Not e.Error Is Nothing Then
                File.Delete(sParam)
                Close()
            ElseIf e.Cancelled Then
                File.Delete(sParam)
                Close()
            Else
                Lbl_State.Text = "ダウンロードが完了しました。"
                Call RunSetUP()
            End If
        Catch ex As Exception
            Close()
        End Try
    End Sub
    Private Sub RunSetUP()
        Try
            If File.Exists(sParam) = True Then
                ProcSetUp.StartInfo.FileName = sParam
                ' Needed so that Exited is raised and ProcSetUp_Exited can close the form.
                ProcSetUp.EnableRaisingEvents = True
                ProcSetUp.Start()
            Else
                Close()
            End If
        Catch ex As Exception
            Close()
        End Try
    End Sub
    Private Sub ProcSetUp_Exited(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProcSetUp.Exited
        ' The form stays open until the launched installer exits.
        Close()
    End Sub
End Class
End Namespace
