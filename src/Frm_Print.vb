' Fills a print form with the name, sex and birthday labels and up to 31 rows of the main health
' grid, all copied from Frm_Main, then draws two graphs into Pic_G1 and Pic_G2 through
' Frm_Main.SetGraphStart using saved settings. The graphs are drawn when the form is first shown
' and drawn again each time it comes back to the front after losing focus. The print button hides
' itself, captures the form's on-screen pixels, lets the user choose a printer, prints that image,
' and closes the form.
Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Windows.Forms

Namespace HealthCare
Public Class Frm_Print
    ''' <summary>
    ''' Starts True and Load sets it False, so Activated does nothing before Load has run.
    ''' </summary>
    Public g_FrmPrintLoad As Boolean = True

    ''' <summary>
    ''' Set when the form loses focus and cleared after the redraw, so Activated redraws only when
    ''' focus returns from another window.
    ''' </summary>
    Private m_Deactivate As Boolean = False

    Private Sub Frm_Print_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        g_FrmPrintLoad = False
        But_Print.Visible = True

        '初期設定
        DGrid_Health.Rows.Clear()
        Me.Lbl_Name.Text = Frm_Main.Lbl_Name.Text
        Me.Lbl_Sex.Text = Frm_Main.Lbl_Sex.Text
        Me.Lbl_Birthday.Text = Frm_Main.Lbl_Birthday.Text
        ' The widths below use columns 0 to 9, so the grid must have at least ten columns after
        ' this call.
        Frm_Main.SetDGridInfo(DGrid_Health, False)
        setDgridMainData()
        With DGrid_Health
            .Columns(0).Width = 80
            .Columns(1).Width = 50
            .Columns(2).Width = 75
            .Columns(3).Width = 60
            .Columns(4).Width = 80
            .Columns(5).Width = 80
            .Columns(6).Width = 100
            .Columns(7).Width = 70
            .Columns(8).Width = 50
            .Columns(9).Width = 80
            .RowsDefaultCellStyle.Font = New Font("ＭＳ Ｐゴシック", 9, FontStyle.Regular)
        End With
        ' The printout is a screen capture, so clearing the selection keeps a highlighted row out
        ' of the printed image.
        DGrid_Health.ClearSelection()
    End Sub

    ''' <summary>
    ''' Copies cells 0 to 9 of each main-grid row into a new row here, stopping after row 30 or
    ''' after the last row, whichever comes first. With 5 rows, i runs 0 to 4; with 40 rows, only
    ''' the first 31 are copied. The Count check keeps an empty grid from being indexed. One array
    ''' is reused for every row, and slots 10 to 16 are never filled.
    ''' </summary>
    Private Sub setDgridMainData()
        Dim i As Integer
        Dim dgridData(16) As String
        Dim dgrv As DataGridViewRow
        With Frm_Main.DGrid_Health
            If (.Rows.Count > 0) Then
                For i = 0 To 30
                    dgrv = .Rows(i)
                    dgridData(0) = dgrv.Cells(0).Value
                    dgridData(1) = dgrv.Cells(1).Value
                    dgridData(2) = dgrv.Cells(2).Value
                    dgridData(3) = dgrv.Cells(3).Value
                    dgridData(4) = dgrv.Cells(4).Value
                    dgridData(5) = dgrv.Cells(5).Value
                    dgridData(6) = dgrv.Cells(6).Value
                    dgridData(7) = dgrv.Cells(7).Value
                    dgridData(8) = dgrv.Cells(8).Value
                    dgridData(9) = dgrv.Cells(9).Value
                    DGrid_Health.Rows.Add(dgridData)
                    ' A row lower than the text line shows no text under Mono. With the Windows font this
                    ' stays 16.
                    DGrid_Health.Rows(i).Height = Math.Max(16, TextRenderer.MeasureText("0", New Font("ＭＳ Ｐゴシック", 9)).Height + 4)
                    ' This exit stops the loop on the last existing row before .Rows(i) would go
                    ' past the end.
                    If (i = (.Rows.Count - 1)) Then Exit For
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' All graph colors, weights and flags come from My.Settings, so changes saved elsewhere show
    ''' up at the next redraw.
    ''' </summary>
    Private Sub GraphView()
        Frm_Main.SetGraphStart(Pic_G1, Pic_G2, _
        My.Settings.g1_Config_Set, My.Settings.g1_Config_BCr0, My.Settings.g1_Config_BCr1, _
        My.Settings.g2_Config_Set, My.Settings.g2_Config_BCr0, My.Settings.g2_Config_BCr1, _
        My.Settings.g_Config_Weight_P, My.Settings.g_Config_Weight_PW, My.Settings.g_Config_Weight_PCr, _
        My.Settings.g_Config_Weight_M, My.Settings.g_Config_Weight_MW, My.Settings.g_Config_Weight_MCr, _
        My.Settings.g_Config_BodyFatPer_P, My.Settings.g_Config_BodyFatPer_PW, My.Settings.g_Config_BodyFatPer_PCr, _
        My.Settings.g_Config_BodyFatPer_M, My.Settings.g_Config_BodyFatPer_MW, My.Settings.g_Config_BodyFatPer_MCr, _
        My.Settings.g_Config_Hantei_M, My.Settings.g_Config_Hantei_MW, My.Settings.g_Config_Hantei_MCr, _
        My.Settings.g1_BodyFatWeight, My.Settings.g2_BodyFatWeight, True)

    End Sub

    Private Sub Frm_Print_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        '別ウィンドウへの移行処理
        m_Deactivate = True
    End Sub

    Private Sub Frm_Print_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        'フォーカスが戻ってきた時の処理
        If g_FrmPrintLoad Then Exit Sub
        If m_Deactivate = True Then
            GraphView()
            m_Deactivate = False
        End If
    End Sub

    ''' <summary>
    ''' Shown fires once, so this guarantees one full draw even if Activated ran before both graphs
    ''' were ready.
    ''' </summary>
    Private Sub Frm_Print_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        'Frm_Print_Activatedのグラフ表示ではw2のグラフが表示されない事があるため

        GraphView()
    End Sub

#Region "印刷"
    ''' <summary>
    ''' Holds the capture from PrintForm until PrintPage draws it. It is disposed when PrintForm
    ''' returns.
    ''' </summary>
    Private memoryImage As Bitmap

    ''' <summary>
    ''' frmの印刷
    ''' </summary>
    Public Sub PrintForm(ByVal frm As Form)
        ' The capture is taken before the print dialog opens. CopyFromScreen copies screen pixels, so a
        ' dialog over the form would be copied too.
        memoryImage = CaptureControl(frm)

        Dim pd As New System.Drawing.Printing.PrintDocument()
        AddHandler pd.PrintPage, AddressOf Me.PrintDocument1_PrintPage

        ' A fresh PrinterSettings is set each time, so the dialog does not keep the last choice.
        Me.PrintDialog1.PrinterSettings = New _
          System.Drawing.Printing.PrinterSettings()
        Dim result As DialogResult = Me.PrintDialog1.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            ' Only the printer name is taken from the dialog. Other choices, such as the copy
            ' count, do not reach pd.
            pd.PrinterSettings.PrinterName = _
              Me.PrintDialog1.PrinterSettings.PrinterName
            pd.Print()
        End If
        ' Disposed whether or not the user cancelled.
        memoryImage.Dispose()
    End Sub

    ''' <summary>
    ''' コントロールキャプチャー
    ''' </summary>
    Public Function CaptureControl(ByVal ctrl As Control) As Bitmap
        Dim g As Graphics = ctrl.CreateGraphics()
        ' The bitmap matches the client area only, so the title bar and borders are not captured.
        Dim img As New Bitmap(ctrl.ClientRectangle.Width, _
            ctrl.ClientRectangle.Height, g)
        Dim mg As Graphics = Graphics.FromImage(img)
        ' The window's client pixels are copied from the screen as they are. A window covering the
        ' form at this moment would appear in the image.
        mg.CopyFromScreen(ctrl.PointToScreen(Point.Empty), Point.Empty, img.Size)
        mg.Dispose()
        g.Dispose()
        Return img
    End Function

    ''' <summary>
    ''' 印刷イベント
    ''' </summary>
    Private Sub PrintDocument1_PrintPage( _
        ByVal sender As Object, _
        ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim mg As Graphics = e.Graphics
        ' Drawn at its own size 15 and 40 units from the page origin, with no scaling to fit the
        ' page.
        mg.DrawImage(memoryImage, 15, 40)
    End Sub
#End Region

    Private Sub But_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_Print.Click
        ' Hidden first so the button does not appear in the captured image.
        But_Print.Visible = False
        PrintForm(Me)
        ' Closes even if the print dialog was cancelled.
        Me.Close()
    End Sub

End Class
End Namespace
