' Shows a message dialog whose look and closing buttons depend on public fields the caller sets
' before showing it: text, title, a group of mode flags, g_HannteiID and g_Seiseki. Load sets the
' text, hides the digit, stamp and button controls, stacks the dummy boxes on the digit boxes, and
' picks images and captions from the flags. Activated then plays a timed sequence of images and
' sounds for g_IjiEnd, g_Tassei or g_Zannen, which blocks the UI thread with Sleep and synchronous
' audio. The buttons close the form, and only OK and NO write an answer to Frm_Main.g_OK and g_NO.
Namespace HealthCare
Public Class Frm_CheckMsg
    Public g_CheckMsg As String
    Public g_TitleMsg As String

    ''' <summary>
    ''' More than one flag may be set; in Load, later blocks overwrite the image and button caption
    ''' set by earlier ones.
    ''' </summary>
    Public g_Tassei As Boolean
    Public g_TasseiEnd As Boolean
    Public g_Not_Hanni As Boolean
    Public g_Furidashi As Boolean
    Public g_Zannen As Boolean
    Public g_IjiEnd As Boolean
    Public g_Cyuukan As Boolean

    ''' <summary>
    ''' Only 0 and 1 pick an image; any other value keeps the image chosen by an earlier block.
    ''' </summary>
    Public g_HannteiID As Integer
    Public g_Seiseki As Integer
    ''' <summary>
    ''' True only while Load runs; every Activated block needs it False.
    ''' </summary>
    Private m_Load As Boolean
    ''' <summary>
    ''' Set by whichever sequence runs first, so activating the form again, or a second flag, never
    ''' replays a sequence. Only Load resets it.
    ''' </summary>
    Private m_Stamp As Boolean
    Private Sub Frm_CheckMsg_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        '成績表示
        If g_IjiEnd And m_Load = False And m_Stamp = False Then
            Me.Refresh()
            m_Stamp = True
            Dim i As Integer
            Dim iPic As PictureBox
            Dim bSeiseki1 As Boolean
            Dim bSeiseki10 As Boolean
            Dim bSeiseki100 As Boolean
            Dim Ichi1 As String = ""
            Dim tSeiseki As String
            ' Each character of this string becomes one digit image.
            tSeiseki = CStr(g_Seiseki)
            i = 0
            iPic = Pic_100
            bSeiseki1 = False
            bSeiseki10 = False
            bSeiseki100 = False

            ' Only one to three characters are drawn; for 1000 every bSeiseki flag stays False and
            ' no digit appears.
            If tSeiseki.Length < 4 Then
                For i = 0 To tSeiseki.Length - 1
                    ' Reads from the right, so i = 0 takes the ones digit. For 85: i = 0 gives "5"
                    ' to Pic_1 and i = 1 gives "8" to Pic_10; Pic_100 stays hidden.
                    Ichi1 = Mid(tSeiseki, tSeiseki.Length - i, 1)
                    Select Case i
                        Case 0
                            iPic = Pic_1
                            bSeiseki1 = True
                        Case 1
                            iPic = Pic_10
                            bSeiseki10 = True
                        Case 2
                            iPic = Pic_100
                            bSeiseki100 = True
                    End Select

                    Select Case Ichi1
                        Case "0"
                            iPic.Image = My.Resources.青_0
                        Case "1"
                            iPic.Image = My.Resources.青_1
                        Case "2"
                            iPic.Image = My.Resources.青_2
                        Case "3"
                            iPic.Image = My.Resources.青_3
                        Case "4"
                            iPic.Image = My.Resources.青_4
                        Case "5"
                            iPic.Image = My.Resources.青_5
                        Case "6"
                            iPic.Image = My.Resources.青_6
                        Case "7"
                            iPic.Image = My.Resources.青_7
                        Case "8"
                            iPic.Image = My.Resources.青_8
                        Case "9"
                            iPic.Image = My.Resources.青_9
                    End Select

                Next
            End If

            '各アニメーション&サウンド

            System.Threading.Thread.Sleep(1000)
            ' Every second one 赤_Q placeholder is hidden and its digit revealed: ones, then tens,
            ' then hundreds. A place with no digit ends up blank.
            Pic_Dmy1.Visible = False
            Pic_1.Visible = bSeiseki1
            ' Repaint by hand, since Sleep and the blocking sound keep the form from painting on
            ' its own.
            Me.Refresh()
            If bSeiseki1 = True Then My.Computer.Audio.Play(My.Resources.Hyouji, AudioPlayMode.WaitToComplete)

            System.Threading.Thread.Sleep(1000)
            Pic_Dmy10.Visible = False
            Pic_10.Visible = bSeiseki10
            Me.Refresh()
            If bSeiseki10 = True Then My.Computer.Audio.Play(My.Resources.Hyouji, AudioPlayMode.WaitToComplete)

            System.Threading.Thread.Sleep(1000)
            Pic_Dmy100.Visible = False
            Pic_100.Visible = bSeiseki100
            Me.Refresh()
            If bSeiseki100 = True Then My.Computer.Audio.Play(My.Resources.Hyouji, AudioPlayMode.WaitToComplete)

            ' 90 or more plays Hakusyu, below 50 plays Shippai, and 50 to 89 plays nothing extra.
            If g_Seiseki >= 90 Then '90点以上
                My.Computer.Audio.Play(My.Resources.Hakusyu, AudioPlayMode.WaitToComplete)
            ElseIf g_Seiseki < 50 Then '50点未満
                My.Computer.Audio.Play(My.Resources.Shippai, AudioPlayMode.WaitToComplete)
            End If
            System.Threading.Thread.Sleep(2000)

            ' The stamp image was already chosen by score in Load.
            Pic_Stamp.Visible = True
            Me.Refresh()
            My.Computer.Audio.Play(My.Resources.Stamp, AudioPlayMode.WaitToComplete)

            ' The close button appears only after the sequence, so the form can't be closed
            ' partway through.
            But_Ketui.Visible = True
            Me.Refresh()
        End If

        '達成
        If g_Tassei And m_Load = False And m_Stamp = False Then
            Me.Refresh()
            m_Stamp = True
            My.Computer.Audio.Play(My.Resources.Hakusyu, AudioPlayMode.WaitToComplete)
            Pic_Stamp.Image = My.Resources.Stamp_100満点
            System.Threading.Thread.Sleep(1000)
            Pic_Stamp.Visible = True
            Me.Refresh()

            My.Computer.Audio.Play(My.Resources.Stamp, AudioPlayMode.WaitToComplete)
            ' With g_TasseiEnd the form offers only a close button; otherwise OK and NO return a
            ' choice to Frm_Main.
            If g_TasseiEnd Then
                But_Ketui.Visible = True
            Else
                But_OK.Visible = True
                But_NO.Visible = True
            End If
            Me.Refresh()
        End If
        '残念
        If g_Zannen And m_Load = False And m_Stamp = False Then
            Me.Refresh()
            m_Stamp = True
            My.Computer.Audio.Play(My.Resources.Shippai, AudioPlayMode.WaitToComplete)
            Pic_Stamp.Image = My.Resources.Stamp_50未満
            System.Threading.Thread.Sleep(1000)
            Pic_Stamp.Visible = True
            Me.Refresh()
            My.Computer.Audio.Play(My.Resources.Stamp, AudioPlayMode.WaitToComplete)
            But_Ketui.Visible = True
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Runs before Activated and fixes every control's starting state for the sequence there.
    ''' </summary>
    Private Sub Frm_CheckMsg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = g_TitleMsg
        Lbl_Msg.Text = g_CheckMsg
        m_Stamp = False
        m_Load = True
        Lbl_Seiseki1.Visible = False
        Lbl_Seiseki2.Visible = False
        Pic_Stamp.Visible = False
        Pic_100.Visible = False
        Pic_Dmy100.Visible = False
        ' Each dummy box is placed over its digit box, so hiding one and showing the other swaps
        ' the image in place.
        Pic_Dmy100.Left = Pic_100.Left
        Pic_Dmy100.Top = Pic_100.Top
        Pic_10.Visible = False
        Pic_Dmy10.Visible = False
        Pic_Dmy10.Left = Pic_10.Left
        Pic_Dmy10.Top = Pic_10.Top
        Pic_1.Visible = False
        Pic_Dmy1.Visible = False
        Pic_Dmy1.Left = Pic_1.Left
        Pic_Dmy1.Top = Pic_1.Top
        But_OK.Visible = False
        But_NO.Visible = False
        But_Ketui.Visible = False
        If g_Furidashi Then
            But_Ketui.Text = "がんばるぞ！"
            But_Ketui.Visible = True
            Pic_ImgWork.Image = My.Resources.メタボリン君_泣く
        End If

        If g_Tassei Then
            Pic_ImgWork.Image = My.Resources.メタボリン君_喜ぶ
            But_Ketui.Text = "クリックしてください"
        End If
        If g_Zannen Then
            Pic_ImgWork.Image = My.Resources.メタボリン君_悲しむ
            But_Ketui.Text = "クリックしてください"
        End If
        ' Shows the close button at once, with no sequence in Activated.
        If g_Not_Hanni Then
            But_Ketui.Text = "がんばるぞ！"
            But_Ketui.Visible = True
            Select Case g_HannteiID
                Case 0
                    Pic_ImgWork.Image = My.Resources.メタボリン君_悲しむ
                Case 1
                    Pic_ImgWork.Image = My.Resources.メタボリン君_あきれる
            End Select

        End If
        ' Example stamps: 100 gives Stamp_100満点, 95 gives Stamp_100未満, 80 gives Stamp_90未満, 60
        ' gives Stamp_75未満 and 30 gives Stamp_50未満. But_Ketui stays hidden until Activated ends.
        If g_IjiEnd Then
            But_Ketui.Text = "クリックしてください"
            Lbl_Seiseki1.Visible = True
            Lbl_Seiseki2.Visible = True
            If g_Seiseki = 100 Then
                Pic_Stamp.Image = My.Resources.Stamp_100満点
            ElseIf g_Seiseki >= 90 Then
                Pic_Stamp.Image = My.Resources.Stamp_100未満
            ElseIf g_Seiseki >= 75 Then
                Pic_Stamp.Image = My.Resources.Stamp_90未満
            ElseIf g_Seiseki >= 50 Then
                Pic_Stamp.Image = My.Resources.Stamp_75未満
            Else
                Pic_Stamp.Image = My.Resources.Stamp_50未満
            End If
            ' Placeholders shown until Activated reveals each digit.
            Pic_Dmy1.Image = My.Resources.赤_Q
            Pic_Dmy1.Visible = True
            Pic_Dmy10.Image = My.Resources.赤_Q
            Pic_Dmy10.Visible = True
            Pic_Dmy100.Image = My.Resources.赤_Q
            Pic_Dmy100.Visible = True
            Select Case g_HannteiID
                Case 0
                    Pic_ImgWork.Image = My.Resources.メタボリン君_悲しむ
                Case 1
                    Pic_ImgWork.Image = My.Resources.メタボリン君_喜ぶ
            End Select

        End If
        ' Comes last, so with g_Cyuukan set its image and caption win over every earlier block.
        If g_Cyuukan Then
            But_Ketui.Text = "クリックしてください"
            But_Ketui.Visible = True
            Pic_ImgWork.Image = My.Resources.メタボリン君_ノーマル
        End If
        Me.Refresh()
        ' Clearing this lets the Activated sequence run.
        m_Load = False
    End Sub

    Private Sub But_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_OK.Click
        ' Both flags are written so no value from an earlier answer remains.
        Frm_Main.g_OK = True
        Frm_Main.g_NO = False
        Me.Close()
    End Sub

    Private Sub But_NO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_NO.Click
        Frm_Main.g_OK = False
        Frm_Main.g_NO = True
        Me.Close()
    End Sub


    ''' <summary>
    ''' Closes without touching Frm_Main's flags, so they keep whatever they held before.
    ''' </summary>
    Private Sub But_Ketui_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_Ketui.Click
        Me.Close()
    End Sub
End Class
End Namespace
