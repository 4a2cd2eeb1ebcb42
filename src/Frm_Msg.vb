Namespace HealthCare
Public Class Frm_Msg
    ''' <summary>
    ''' Chooses the message: 0 shows a birthday picture with the age in digits, 1 a goal picture;
    ''' any other value shows no picture, yet Activated still waits and closes the form.
    ''' </summary>
    Public g_MsgView As Integer

    Private Sub Frm_Msg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Pic As PictureBox
        Dim wAge As String = ""
        Dim wNum As String = ""
        Dim wCnt As Integer = 0

        ' Starts at a real box so Pic is never Nothing, even if the digit loop never assigns it.
        Pic = Pic_MSG2
        ' All digit boxes start hidden; only those the age needs are shown below.
        Pic_MSG1.Visible = False
        Pic_MSG2.Visible = False
        Pic_MSG3.Visible = False
        Pic_MSG4.Visible = False
        Pic_MSG5.Visible = False

        Select Case g_MsgView
            Case 0      'é°î≠ó∑
                PicView(My.Resources.MSG_HB)
                Pic_MSG1.Visible = True 'ivJÇ≥Ç¢
                Pic_MSG5.Visible = True 'ivÇ≥Ç¢

                wAge = GetAge(Today, g_Birthday)
                ' Ages of four or more characters show no digits at all.
                If wAge.Length < 4 Then
                    ' Walks the digits from the right, so wCnt 0 is the ones digit. For age "42",
                    ' wCnt 0 puts "2" in Pic_MSG4, wCnt 1 puts "4" in Pic_MSG3, and Pic_MSG2 stays
                    ' hidden.
                    For wCnt = 0 To wAge.Length - 1
                        ' Mid is 1-based, so position Length - wCnt gives the wCnt-th character
                        ' from the end.
                        wNum = Mid(wAge, wAge.Length - wCnt, 1)
                        Select Case wCnt
                            Case 0 'ÇPÇÃà 
                                Pic_MSG4.Visible = True
                                Pic = Pic_MSG4
                            Case 1 'ÇPÇOÇÃà 
                                Pic_MSG3.Visible = True
                                Pic = Pic_MSG3
                            Case 2 'ÇPÇOÇOÇÃà 
                                Pic_MSG2.Visible = True
                                Pic = Pic_MSG2
                        End Select
                        ' A non-digit character leaves that box's image unchanged.
                        Select Case wNum
                            Case "0" : Pic.Image = My.Resources.MSG_0
                            Case "1" : Pic.Image = My.Resources.MSG_1
                            Case "2" : Pic.Image = My.Resources.MSG_2
                            Case "3" : Pic.Image = My.Resources.MSG_3
                            Case "4" : Pic.Image = My.Resources.MSG_4
                            Case "5" : Pic.Image = My.Resources.MSG_5
                            Case "6" : Pic.Image = My.Resources.MSG_6
                            Case "7" : Pic.Image = My.Resources.MSG_7
                            Case "8" : Pic.Image = My.Resources.MSG_8
                            Case "9" : Pic.Image = My.Resources.MSG_9
                        End Select
                    Next
                End If
            Case 1      'ñ⁄ïWíBê¨
                PicView(My.Resources.MSG_目標達成)
        End Select
        Me.Refresh()
    End Sub


    Private Sub Frm_Msg_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Sleep blocks the UI thread, so the first picture stays for two seconds with no input
        ' handled.
        System.Threading.Thread.Sleep(2000)

        Select Case g_MsgView
            Case 0      'é°î≠ó∑
                ' The digit boxes are hidden so the age is not drawn over the second picture.
                Pic_MSG1.Visible = False
                Pic_MSG2.Visible = False
                Pic_MSG3.Visible = False
                Pic_MSG4.Visible = False
                Pic_MSG5.Visible = False
                PicView(My.Resources.MSG_HappyBirthday)

            Case 1      'ñ⁄ïWíBê¨
                PicView(My.Resources.MSG_Congratulations)

        End Select
        System.Threading.Thread.Sleep(2000)
        Me.Close()
    End Sub
    Private Sub PicView(ByVal ImgFile As System.Drawing.Image)
        Pic_View.Top = 0
        Pic_View.Left = 0
        Pic_View.Image = ImgFile
        ' The form takes the size of the picture box at its top-left corner, so the picture fills
        ' it.
        Me.Width = Pic_View.Width
        Me.Height = Pic_View.Height
        ' Pixels of this color are drawn see-through, giving the form the outline of the picture.
        Me.TransparencyKey = Color.Indigo
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Refresh()
    End Sub


End Class
End Namespace
