' Edits graph display settings, which are stored in My.Settings, and previews them live before
' they are saved. LoadConfig copies the stored values into radio buttons, NumericUpDown widths,
' colour-swatch PictureBoxes and two checkboxes. Every later change to a control runs GraphView.
' GraphView uses SaveConfig(False) to copy the control state into the m_ fields, then redraws
' Pic_G1 and Pic_G2 through Frm_Main.SetGraphStart. OK writes the controls to My.Settings through
' SaveConfig(True), and Cancel closes without writing. The g_FrmGraphSettingLoad flag suppresses
' redraws while code fills the controls, because setting Checked or Value raises the same change
' events that a user edit does.
Option Explicit On
Namespace HealthCare
Public Class Frm_GraphSetting

    ''' <summary>
    ''' True from construction until Load finishes, and again while But_Default_Click resets the
    ''' controls. While it is True, the change handlers and ColorSet skip GraphView, so a batch of
    ''' control assignments does not draw one preview per control.
    ''' </summary>
    Public g_FrmGraphSettingLoad As Boolean = True
    ''' <summary>
    ''' Set by Deactivate and cleared by Activated after one redraw, so the preview is redrawn only
    ''' when the form becomes active again after losing activation.
    ''' </summary>
    Dim m_Deactivate As Boolean = False
    ''' <summary>
    ''' This field and the m_ fields that follow are the preview copy of the control state. They are
    ''' assigned only in the False branch of SaveConfig and read only by GraphView. They are never
    ''' written to My.Settings, so they start at 0 or Color.Empty and hold whatever the last preview
    ''' used.
    ''' </summary>
    Dim m_g1_Set As Integer
    Dim m_g1_BCr0 As Color
    Dim m_g1_BCr1 As Color
    Dim m_g2_Set As Integer
    Dim m_g2_BCr0 As Color
    Dim m_g2_BCr1 As Color
    Dim m_Weight_P As Integer
    Dim m_Weight_PW As Integer
    Dim m_Weight_PCr As Color
    Dim m_Weight_M As Integer
    Dim m_Weight_MW As Integer
    Dim m_Weight_MCr As Color
    Dim m_BodyFatPer_P As Integer
    Dim m_BodyFatPer_PW As Integer
    Dim m_BodyFatPer_PCr As Color
    Dim m_BodyFatPer_M As Integer
    Dim m_BodyFatPer_MW As Integer
    Dim m_BodyFatPer_MCr As Color
    Dim m_Hantei_M As Integer
    Dim m_Hantei_MW As Integer
    Dim m_Hantei_MCr As Color


    ''' <summary>
    ''' The controls are filled while the flag is still True, so the CheckedChanged and ValueChanged
    ''' events that LoadConfig raises draw nothing. The first preview is drawn in Shown, after the
    ''' flag has been cleared here.
    ''' </summary>
    Private Sub Frm_GraphSetting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'コンフィグの読込
        LoadConfig()
        '初期処理完了
        g_FrmGraphSettingLoad = False

    End Sub

    ''' <summary>
    ''' Only DialogResult is set before closing, so colours and options tried in the preview never
    ''' reach My.Settings.
    ''' </summary>
    Private Sub But_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_Cancel.Click
        '閉じる
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    '*****************************************
    'コンフィグ読込
    '*****************************************
    Private Sub LoadConfig()

        '---コンフィグ取得---
        'グラフ上段：選択項目
        Select Case My.Settings.g1_Config_Set
            ' Graph item codes run 1 to 6. A stored value outside that range matches no Case,
            ' which leaves the radio buttons as the designer set them. SaveConfig then reports
            ' whichever of them is checked.
            Case 1 '体重
                Rad_Graph1_P1.Checked = True
            Case 2 '体脂肪率
                Rad_Graph1_P2.Checked = True
            Case 3 '体重＆体脂肪率
                Rad_Graph1_P3.Checked = True
            Case 4 '判定
                Rad_Graph1_P4.Checked = True
            Case 5 '体脂肪量
                Rad_Graph1_P5.Checked = True
            Case 6 '体脂肪量＆体脂肪率
                Rad_Graph1_P6.Checked = True
        End Select

        'グラフ上段：背景色2
        Pic_Graph1_Cr1.BackColor = My.Settings.g1_Config_BCr0
        'グラフ上段：背景色1
        Pic_Graph1_Cr2.BackColor = My.Settings.g1_Config_BCr1
        'グラフ下段：選択項目
        Select Case My.Settings.g2_Config_Set
            ' This uses the same 1 to 6 item coding as the upper graph, read from the g2 settings,
            ' and the same fall-through when no Case matches.
            Case 1 '体重
                Rad_Graph2_P1.Checked = True
            Case 2 '体脂肪率
                Rad_Graph2_P2.Checked = True
            Case 3 '体重＆体脂肪率
                Rad_Graph2_P3.Checked = True
            Case 4 '判定
                Rad_Graph2_P4.Checked = True
            Case 5 '体脂肪量
                Rad_Graph2_P5.Checked = True
            Case 6 '体脂肪量＆体脂肪率
                Rad_Graph2_P6.Checked = True
        End Select
        'グラフ下段：背景色2
        Pic_Graph2_Cr1.BackColor = My.Settings.g2_Config_BCr0
        'グラフ下段：背景色1
        Pic_Graph2_Cr2.BackColor = My.Settings.g2_Config_BCr1
        '体重：実線・点線の選択
        Select Case My.Settings.g_Config_Weight_P
            ' Line style codes start at 0 (0 solid to 4 dotted), unlike the item and marker codes,
            ' which start at 1. The width assigned after this block goes to NumericUpDown.Value,
            ' which throws ArgumentOutOfRangeException if the stored number is outside the
            ' control's Minimum to Maximum range.
            Case 0 '実線（細）
                Rad_Weight_P1.Checked = True
            Case 1 '破線（普通）
                Rad_Weight_P2.Checked = True
            Case 2 '一点鎖線（普通）
                Rad_Weight_P3.Checked = True
            Case 3 '二点鎖線（普通）
                Rad_Weight_P4.Checked = True
            Case 4 '点線（細）
                Rad_Weight_P5.Checked = True
        End Select
        '体重：実線・点線の選択／太さ
        NUD_Weight_PW.Value = My.Settings.g_Config_Weight_PW
        '体重：実線・点線の選択／色
        Pic_Weight_PCr.BackColor = My.Settings.g_Config_Weight_PCr
        '体重：マーカーの選択／マーカータイプ
        Select Case My.Settings.g_Config_Weight_M
            ' Marker codes run 1 to 7, with 7 meaning no marker. SaveConfig writes back the same
            ' numbering.
            Case 1 '＋
                Rad_Weight_M1.Checked = True
            Case 2 '×
                Rad_Weight_M2.Checked = True
            Case 3 '□
                Rad_Weight_M3.Checked = True
            Case 4 '■
                Rad_Weight_M4.Checked = True
            Case 5 '○
                Rad_Weight_M5.Checked = True
            Case 6 '●
                Rad_Weight_M6.Checked = True
            Case 7 'なし
                Rad_Weight_M7.Checked = True
        End Select
        '体重：マーカーの選択／太さ
        NUD_Weight_MW.Value = My.Settings.g_Config_Weight_MW
        '体重：マーカーの選択／色
        Pic_Weight_MCr.BackColor = My.Settings.g_Config_Weight_MCr
        '体脂肪率：実線・点線の選択
        Select Case My.Settings.g_Config_BodyFatPer_P
            ' This block matches the weight line-style block, with codes 0 to 4, applied to the
            ' body-fat-percentage controls.
            Case 0 '実線（細）
                Rad_BodyFatPer_P1.Checked = True
            Case 1 '破線（普通）
                Rad_BodyFatPer_P2.Checked = True
            Case 2 '一点鎖線（普通）
                Rad_BodyFatPer_P3.Checked = True
            Case 3 '二点鎖線（普通）
                Rad_BodyFatPer_P4.Checked = True
            Case 4 '点線（細）
                Rad_BodyFatPer_P5.Checked = True
        End Select
        '体脂肪率：実線・点線の選択／太さ
        NUD_BodyFatPer_PW.Value = My.Settings.g_Config_BodyFatPer_PW
        '体脂肪率：実線・点線の選択／色
        Pic_BodyFatPer_PCr.BackColor = My.Settings.g_Config_BodyFatPer_PCr
        '体脂肪率：マーカーの選択／マーカータイプ
        Select Case My.Settings.g_Config_BodyFatPer_M
            ' The body-fat-percentage markers use the same 1 to 7 code table as the weight
            ' markers.
            Case 1 '＋
                Rad_BodyFatPer_M1.Checked = True
            Case 2 '×
                Rad_BodyFatPer_M2.Checked = True
            Case 3 '□
                Rad_BodyFatPer_M3.Checked = True
            Case 4 '■
                Rad_BodyFatPer_M4.Checked = True
            Case 5 '○
                Rad_BodyFatPer_M5.Checked = True
            Case 6 '●
                Rad_BodyFatPer_M6.Checked = True
            Case 7 'なし
                Rad_BodyFatPer_M7.Checked = True
        End Select
        '体脂肪率：マーカーの選択／太さ
        NUD_BodyFatPer_MW.Value = My.Settings.g_Config_BodyFatPer_MW
        '体脂肪率：マーカーの選択／色
        Pic_BodyFatPer_MCr.BackColor = My.Settings.g_Config_BodyFatPer_MCr
        '判定：マーカーの選択／マーカータイプ
        Select Case My.Settings.g_Config_Hantei_M
            ' The judgement series has only a marker, with no line style or line width. Its codes
            ' are the same 1 to 7.
            Case 1 '＋
                Rad_Hantei_M1.Checked = True
            Case 2 '×
                Rad_Hantei_M2.Checked = True
            Case 3 '□
                Rad_Hantei_M3.Checked = True
            Case 4 '■
                Rad_Hantei_M4.Checked = True
            Case 5 '○
                Rad_Hantei_M5.Checked = True
            Case 6 '●
                Rad_Hantei_M6.Checked = True
            Case 7 'なし
                Rad_Hantei_M7.Checked = True
        End Select
        '判定：マーカーの選択／太さ
        NUD_Hantei_MW.Value = My.Settings.g_Config_Hantei_MW
        '判定：マーカーの選択／色
        Pic_Hantei_MCr.BackColor = My.Settings.g_Config_Hantei_MCr
        '体重に体脂肪量を追加する
        Chk_Graph1.Checked = My.Settings.g1_BodyFatWeight
        ' Both checkboxes are also wired to the shared preview handler. During Load the flag keeps
        ' that handler from redrawing.
        Chk_Graph2.Checked = My.Settings.g2_BodyFatWeight
    End Sub
#Region "*****iniファイル*****"
    '*****************************************
    'コンフィグ初期化
    '*****************************************
    Private Sub DefaultConfig(Optional ByVal bConfig As Boolean = False)

        ' With False, the defaults are put into the controls only, which raises their change
        ' events, so the caller has to set the flag first to avoid a redraw per control. With
        ' True, the same defaults go straight into My.Settings and the controls are not touched.
        ' The pairs match, for example Rad_Graph1_P3 with g1_Config_Set 3, Rad_Weight_M4 with
        ' marker 4, and Rad_Hantei_M2 with marker 2.
        If (bConfig = False) Then
            '---コンフィグデフォルト化---
            '体重＆体脂肪率にする
            Rad_Graph1_P3.Checked = True
            '背景色2：BlanchedAlmond
            Pic_Graph1_Cr1.BackColor = Color.BlanchedAlmond
            '背景色1：SandyBrown
            Pic_Graph1_Cr2.BackColor = Color.SandyBrown
            '判定
            Rad_Graph2_P4.Checked = True
            '背景色2：White
            Pic_Graph2_Cr1.BackColor = Color.White
            '背景色1：LightSkyBlue
            Pic_Graph2_Cr2.BackColor = Color.LightSkyBlue
            '体重：実線・点線の選択／太さ
            Rad_Weight_P1.Checked = True
            ' Setting the value raises ValueChanged. While But_Default_Click holds the flag True,
            ' that event causes no redraw.
            NUD_Weight_PW.Value = 1
            '体重：実線・点線の選択／色
            Pic_Weight_PCr.BackColor = Color.Blue
            '体重：マーカーの選択／マーカータイプ
            Rad_Weight_M4.Checked = True
            '体重：マーカーの選択／太さ
            NUD_Weight_MW.Value = 2
            '体重：マーカーの選択／色
            Pic_Weight_MCr.BackColor = Color.Blue
            '体脂肪率：実線・点線の選択
            Rad_BodyFatPer_P1.Checked = True
            '体脂肪率：実線・点線の選択／太さ
            NUD_BodyFatPer_PW.Value = 1
            '体脂肪率：実線・点線の選択／色
            Pic_BodyFatPer_PCr.BackColor = Color.DarkGreen
            '体脂肪率：マーカーの選択／マーカータイプ
            Rad_BodyFatPer_M4.Checked = True
            '体脂肪率：マーカーの選択／太さ
            NUD_BodyFatPer_MW.Value = 2
            '体脂肪率：マーカーの選択／色
            Pic_BodyFatPer_MCr.BackColor = Color.DarkGreen
            '判定：マーカーの選択／マーカータイプ
            Rad_Hantei_M2.Checked = True
            '判定：マーカーの選択／太さ
            NUD_Hantei_MW.Value = 2
            '判定：マーカーの選択／色
            Pic_Hantei_MCr.BackColor = Color.Blue
            ' Both checkboxes default to unchecked, which matches g1_BodyFatWeight and
            ' g2_BodyFatWeight being False in the settings branch.
            Chk_Graph1.Checked = False
            Chk_Graph2.Checked = False
        Else
            ' Nothing in this branch calls My.Settings.Save, so the defaults stay in the in-memory
            ' settings object until something saves it. The form's controls keep their current
            ' state.
            My.Settings.g1_Config_Set = 3      '体重＆体脂肪率
            My.Settings.g1_Config_BCr0 = Color.BlanchedAlmond   '背景色2
            My.Settings.g1_Config_BCr1 = Color.SandyBrown       '背景色1

            My.Settings.g2_Config_Set = 4      '判定
            My.Settings.g2_Config_BCr0 = Color.White            '背景色2
            My.Settings.g2_Config_BCr1 = Color.LightSkyBlue     '背景色1

            ' Line style 0 here corresponds to Rad_Weight_P1 in the control branch, because the
            ' style codes start at 0.
            My.Settings.g_Config_Weight_P = 0               '実線（細）
            My.Settings.g_Config_Weight_PW = 1              '太さ
            My.Settings.g_Config_Weight_PCr = Color.Blue      '色
            My.Settings.g_Config_Weight_M = 4               '■
            My.Settings.g_Config_Weight_MW = 2              '太さ
            My.Settings.g_Config_Weight_MCr = Color.Blue      '色
            My.Settings.g_Config_BodyFatPer_P = 0               '実線（細）
            My.Settings.g_Config_BodyFatPer_PW = 1              '太さ
            My.Settings.g_Config_BodyFatPer_PCr = Color.DarkGreen      '色
            My.Settings.g_Config_BodyFatPer_M = 4               '■
            My.Settings.g_Config_BodyFatPer_MW = 2              '太さ
            My.Settings.g_Config_BodyFatPer_MCr = Color.DarkGreen      '色
            ' The judgement marker defaults to code 2, while both other series default to code 4.
            My.Settings.g_Config_Hantei_M = 2                   '×
            My.Settings.g_Config_Hantei_MW = 2                  '太さ
            My.Settings.g_Config_Hantei_MCr = Color.Blue      '色
            My.Settings.g1_BodyFatWeight = False                  '体重に体脂肪量を追加しない
            My.Settings.g2_BodyFatWeight = False                  '体重に体脂肪量を追加しない
        End If

    End Sub

    '*****************************************
    'コンフィグの書込み処理
    '*****************************************
    Private Sub SaveConfig(Optional ByVal bConfig As Boolean = True)

        ' False copies the control state into the m_ fields for the preview, and True, the
        ' default, writes it into My.Settings. Widths come from NumericUpDown.Value, a Decimal
        ' that is implicitly converted to Integer using round-half-to-even, so a value of 2.5
        ' becomes 2 and 3.5 becomes 4. Colours are taken from each swatch's BackColor.
        If (bConfig = False) Then

            'ユーザー情報取得
            '****************************グラフ上段*****************************
            '指定項目：１～6まで　１体重　２体脂肪率　３体重＆体脂肪率　４判定　５体脂肪量　６体脂肪量＆体脂肪率
            If (Rad_Graph1_P1.Checked = True) Then
                ' These are independent If statements, not ElseIf. If several buttons were checked
                ' the last match would win, and if none is checked m_g1_Set keeps its previous
                ' value, 0 before the first call.
                m_g1_Set = 1
            End If
            If (Rad_Graph1_P2.Checked = True) Then
                m_g1_Set = 2
            End If
            If (Rad_Graph1_P3.Checked = True) Then
                m_g1_Set = 3
            End If
            If (Rad_Graph1_P4.Checked = True) Then
                m_g1_Set = 4
            End If
            If (Rad_Graph1_P5.Checked = True) Then
                m_g1_Set = 5
            End If
            If (Rad_Graph1_P6.Checked = True) Then
                m_g1_Set = 6
            End If

            'グラフ上段：背景色2
            m_g1_BCr0 = Pic_Graph1_Cr1.BackColor
            'グラフ上段：背景色1
            m_g1_BCr1 = Pic_Graph1_Cr2.BackColor

            'グラフ下段：選択項目
            If (Rad_Graph2_P1.Checked = True) Then
                ' This uses the same pattern and the same 1 to 6 coding as the upper graph,
                ' applied to m_g2_Set.
                m_g2_Set = 1
            End If
            If (Rad_Graph2_P2.Checked = True) Then
                m_g2_Set = 2
            End If
            If (Rad_Graph2_P3.Checked = True) Then
                m_g2_Set = 3
            End If
            If (Rad_Graph2_P4.Checked = True) Then
                m_g2_Set = 4
            End If
            If (Rad_Graph2_P5.Checked = True) Then
                m_g2_Set = 5
            End If
            If (Rad_Graph2_P6.Checked = True) Then
                m_g2_Set = 6
            End If

            'グラフ下段：背景色2
            m_g2_BCr0 = Pic_Graph2_Cr1.BackColor
            'グラフ下段：背景色1
            m_g2_BCr1 = Pic_Graph2_Cr2.BackColor
            '実線 0
            '破線 1
            '一点鎖線 2
            '二点鎖線 3
            '点線 4


            '体重：実線・点線の選択
            If (Rad_Weight_P1.Checked = True) Then m_Weight_P = 0                '実線（細）
            ' Line style codes are 0 solid, 1 dashed, 2 dash-dot, 3 dash-dot-dot, 4 dotted. They
            ' must match the Select Case in LoadConfig, or a saved style would reload as a
            ' different button.
            If (Rad_Weight_P2.Checked = True) Then m_Weight_P = 1                '破線（普通）
            If (Rad_Weight_P3.Checked = True) Then m_Weight_P = 2                '一点鎖線（普通）
            If (Rad_Weight_P4.Checked = True) Then m_Weight_P = 3                '二点鎖線（普通）
            If (Rad_Weight_P5.Checked = True) Then m_Weight_P = 4                '点線（細）

            '体重：実線・点線の選択／太さ
            m_Weight_PW = NUD_Weight_PW.Value

            '体重：実線・点線の選択／色
            m_Weight_PCr = Pic_Weight_PCr.BackColor

            '体重：マーカーの選択／マーカータイプ
            If (Rad_Weight_M1.Checked = True) Then m_Weight_M = 1                '＋
            ' Marker codes 1 to 7 must stay aligned with the M1 to M7 radio buttons in LoadConfig,
            ' because the code is the only link between the stored number and the button.
            If (Rad_Weight_M2.Checked = True) Then m_Weight_M = 2                '×
            If (Rad_Weight_M3.Checked = True) Then m_Weight_M = 3                '□
            If (Rad_Weight_M4.Checked = True) Then m_Weight_M = 4                '■
            If (Rad_Weight_M5.Checked = True) Then m_Weight_M = 5                '○
            If (Rad_Weight_M6.Checked = True) Then m_Weight_M = 6                '●
            If (Rad_Weight_M7.Checked = True) Then m_Weight_M = 7                'なし

            '体重：マーカーの選択／太さ
            m_Weight_MW = NUD_Weight_MW.Value

            '体重：マーカーの選択／色
            m_Weight_MCr = Pic_Weight_MCr.BackColor


            '体脂肪率：実線・点線の選択
            If (Rad_BodyFatPer_P1.Checked = True) Then m_BodyFatPer_P = 0                  '実線（細）
            ' The body-fat-percentage line style uses the same 0 to 4 coding as the weight line.
            If (Rad_BodyFatPer_P2.Checked = True) Then m_BodyFatPer_P = 1                  '破線（普通）
            If (Rad_BodyFatPer_P3.Checked = True) Then m_BodyFatPer_P = 2                  '一点鎖線（普通）
            If (Rad_BodyFatPer_P4.Checked = True) Then m_BodyFatPer_P = 3                  '二点鎖線（普通）
            If (Rad_BodyFatPer_P5.Checked = True) Then m_BodyFatPer_P = 4                  '点線（細）

            '体脂肪率：実線・点線の選択／太さ
            m_BodyFatPer_PW = NUD_BodyFatPer_PW.Value

            '体脂肪率：実線・点線の選択／色
            m_BodyFatPer_PCr = Pic_BodyFatPer_PCr.BackColor

            '体脂肪率：マーカーの選択／マーカータイプ
            If (Rad_BodyFatPer_M1.Checked = True) Then m_BodyFatPer_M = 1                  '＋
            If (Rad_BodyFatPer_M2.Checked = True) Then m_BodyFatPer_M = 2                  '×
            If (Rad_BodyFatPer_M3.Checked = True) Then m_BodyFatPer_M = 3                  '□
            If (Rad_BodyFatPer_M4.Checked = True) Then m_BodyFatPer_M = 4                  '■
            If (Rad_BodyFatPer_M5.Checked = True) Then m_BodyFatPer_M = 5                  '○
            If (Rad_BodyFatPer_M6.Checked = True) Then m_BodyFatPer_M = 6                  '●
            If (Rad_BodyFatPer_M7.Checked = True) Then m_BodyFatPer_M = 7                  'なし

            '体脂肪率：マーカーの選択／太さ
            m_BodyFatPer_MW = NUD_BodyFatPer_MW.Value

            '体脂肪率：マーカーの選択／色
            m_BodyFatPer_MCr = Pic_BodyFatPer_MCr.BackColor

            '判定：マーカーの選択／マーカータイプ
            If (Rad_Hantei_M1.Checked = True) Then m_Hantei_M = 1                  '＋
            ' The judgement marker follows the same 1 to 7 table. Its width and colour are read
            ' into m_Hantei_MW and m_Hantei_MCr just below.
            If (Rad_Hantei_M2.Checked = True) Then m_Hantei_M = 2                  '×
            If (Rad_Hantei_M3.Checked = True) Then m_Hantei_M = 3                  '□
            If (Rad_Hantei_M4.Checked = True) Then m_Hantei_M = 4                  '■
            If (Rad_Hantei_M5.Checked = True) Then m_Hantei_M = 5                  '○
            If (Rad_Hantei_M6.Checked = True) Then m_Hantei_M = 6                  '●
            If (Rad_Hantei_M7.Checked = True) Then m_Hantei_M = 7                  'なし

            '判定：マーカーの選択／太さ
            m_Hantei_MW = NUD_Hantei_MW.Value

            '判定：マーカーの選択／色
            m_Hantei_MCr = Pic_Hantei_MCr.BackColor


        Else
            'ユーザー情報取得
            '指定項目：１～6まで　１体重　２体脂肪率　３体重＆体脂肪率　４判定　５体脂肪量　６体脂肪量＆体脂肪率
            If (Rad_Graph1_P1.Checked = True) Then My.Settings.g1_Config_Set = 1
            ' This persisting branch uses the same radio-to-code mapping as the preview branch,
            ' but assigns straight into My.Settings, so an unchecked group leaves the stored value
            ' as it was.
            If (Rad_Graph1_P2.Checked = True) Then My.Settings.g1_Config_Set = 2
            If (Rad_Graph1_P3.Checked = True) Then My.Settings.g1_Config_Set = 3
            If (Rad_Graph1_P4.Checked = True) Then My.Settings.g1_Config_Set = 4
            If (Rad_Graph1_P5.Checked = True) Then My.Settings.g1_Config_Set = 5
            If (Rad_Graph1_P6.Checked = True) Then My.Settings.g1_Config_Set = 6

            'グラフ上段：背景色2
            My.Settings.g1_Config_BCr0 = Pic_Graph1_Cr1.BackColor
            'グラフ上段：背景色1
            My.Settings.g1_Config_BCr1 = Pic_Graph1_Cr2.BackColor

            'グラフ下段：選択項目
            If (Rad_Graph2_P1.Checked = True) Then My.Settings.g2_Config_Set = 1
            If (Rad_Graph2_P2.Checked = True) Then My.Settings.g2_Config_Set = 2
            If (Rad_Graph2_P3.Checked = True) Then My.Settings.g2_Config_Set = 3
            If (Rad_Graph2_P4.Checked = True) Then My.Settings.g2_Config_Set = 4
            If (Rad_Graph2_P5.Checked = True) Then My.Settings.g2_Config_Set = 5
            If (Rad_Graph2_P6.Checked = True) Then My.Settings.g2_Config_Set = 6
            'グラフ下段：背景色2
            My.Settings.g2_Config_BCr0 = Pic_Graph2_Cr1.BackColor
            'グラフ下段：背景色1
            My.Settings.g2_Config_BCr1 = Pic_Graph2_Cr2.BackColor


            '実線 0
            '破線 1
            '一点鎖線 2
            '二点鎖線 3
            '点線 4


            '体重：実線・点線の選択
            If (Rad_Weight_P1.Checked = True) Then My.Settings.g_Config_Weight_P = 0                '実線（細）
            ' These writes go to the settings object in memory, and LoadConfig reads them the next
            ' time the form loads.
            If (Rad_Weight_P2.Checked = True) Then My.Settings.g_Config_Weight_P = 1                '破線（普通）
            If (Rad_Weight_P3.Checked = True) Then My.Settings.g_Config_Weight_P = 2                '一点鎖線（普通）
            If (Rad_Weight_P4.Checked = True) Then My.Settings.g_Config_Weight_P = 3                '二点鎖線（普通）
            If (Rad_Weight_P5.Checked = True) Then My.Settings.g_Config_Weight_P = 4                '点線（細）

            '体重：実線・点線の選択／太さ
            My.Settings.g_Config_Weight_PW = NUD_Weight_PW.Value

            '体重：実線・点線の選択／色
            My.Settings.g_Config_Weight_PCr = Pic_Weight_PCr.BackColor


            '体重：マーカーの選択／マーカータイプ
            If (Rad_Weight_M1.Checked = True) Then My.Settings.g_Config_Weight_M = 1                '＋
            If (Rad_Weight_M2.Checked = True) Then My.Settings.g_Config_Weight_M = 2                '×
            If (Rad_Weight_M3.Checked = True) Then My.Settings.g_Config_Weight_M = 3                '□
            If (Rad_Weight_M4.Checked = True) Then My.Settings.g_Config_Weight_M = 4                '■
            If (Rad_Weight_M5.Checked = True) Then My.Settings.g_Config_Weight_M = 5                '○
            If (Rad_Weight_M6.Checked = True) Then My.Settings.g_Config_Weight_M = 6                '●
            If (Rad_Weight_M7.Checked = True) Then My.Settings.g_Config_Weight_M = 7                'なし

            '体重：マーカーの選択／太さ
            My.Settings.g_Config_Weight_MW = NUD_Weight_MW.Value

            '体重：マーカーの選択／色
            My.Settings.g_Config_Weight_MCr = Pic_Weight_MCr.BackColor


            '体脂肪率：実線・点線の選択
            If (Rad_BodyFatPer_P1.Checked = True) Then My.Settings.g_Config_BodyFatPer_P = 0                  '実線（細）
            If (Rad_BodyFatPer_P2.Checked = True) Then My.Settings.g_Config_BodyFatPer_P = 1                  '破線（普通）
            If (Rad_BodyFatPer_P3.Checked = True) Then My.Settings.g_Config_BodyFatPer_P = 2                  '一点鎖線（普通）
            If (Rad_BodyFatPer_P4.Checked = True) Then My.Settings.g_Config_BodyFatPer_P = 3                  '二点鎖線（普通）
            If (Rad_BodyFatPer_P5.Checked = True) Then My.Settings.g_Config_BodyFatPer_P = 4                  '点線（細）

            '体脂肪率：実線・点線の選択／太さ
            My.Settings.g_Config_BodyFatPer_PW = NUD_BodyFatPer_PW.Value

            '体脂肪率：実線・点線の選択／色
            My.Settings.g_Config_BodyFatPer_PCr = Pic_BodyFatPer_PCr.BackColor


            '体脂肪率：マーカーの選択／マーカータイプ
            If (Rad_BodyFatPer_M1.Checked = True) Then My.Settings.g_Config_BodyFatPer_M = 1                  '＋
            If (Rad_BodyFatPer_M2.Checked = True) Then My.Settings.g_Config_BodyFatPer_M = 2                  '×
            If (Rad_BodyFatPer_M3.Checked = True) Then My.Settings.g_Config_BodyFatPer_M = 3                  '□
            If (Rad_BodyFatPer_M4.Checked = True) Then My.Settings.g_Config_BodyFatPer_M = 4                  '■
            If (Rad_BodyFatPer_M5.Checked = True) Then My.Settings.g_Config_BodyFatPer_M = 5                  '○
            If (Rad_BodyFatPer_M6.Checked = True) Then My.Settings.g_Config_BodyFatPer_M = 6                  '●
            If (Rad_BodyFatPer_M7.Checked = True) Then My.Settings.g_Config_BodyFatPer_M = 7                  'なし

            '体脂肪率：マーカーの選択／太さ
            My.Settings.g_Config_BodyFatPer_MW = NUD_BodyFatPer_MW.Value

            '体脂肪率：マーカーの選択／色
            My.Settings.g_Config_BodyFatPer_MCr = Pic_BodyFatPer_MCr.BackColor


            '判定：マーカーの選択／マーカータイプ
            If (Rad_Hantei_M1.Checked = True) Then My.Settings.g_Config_Hantei_M = 1                  '＋
            If (Rad_Hantei_M2.Checked = True) Then My.Settings.g_Config_Hantei_M = 2                  '×
            If (Rad_Hantei_M3.Checked = True) Then My.Settings.g_Config_Hantei_M = 3                  '□
            If (Rad_Hantei_M4.Checked = True) Then My.Settings.g_Config_Hantei_M = 4                  '■
            If (Rad_Hantei_M5.Checked = True) Then My.Settings.g_Config_Hantei_M = 5                  '○
            If (Rad_Hantei_M6.Checked = True) Then My.Settings.g_Config_Hantei_M = 6                  '●
            If (Rad_Hantei_M7.Checked = True) Then My.Settings.g_Config_Hantei_M = 7                  'なし

            '判定：マーカーの選択／太さ
            My.Settings.g_Config_Hantei_MW = NUD_Hantei_MW.Value

            '判定：マーカーの選択／色
            My.Settings.g_Config_Hantei_MCr = Pic_Hantei_MCr.BackColor


            'グラフ 体重に体脂肪量を追加する
            My.Settings.g1_BodyFatWeight = Chk_Graph1.Checked
            ' Unlike the preview branch, this branch stores both checkbox states. GraphView passes
            ' Chk_Graph1 and Chk_Graph2 straight from the controls, so they have no m_ field.
            My.Settings.g2_BodyFatWeight = Chk_Graph2.Checked


        End If

    End Sub
#End Region

    '*****************************************
    '色の選択
    '*****************************************
    Private Sub ColorSet(ByVal ctlName As String)
        '初期処理
        Dim cd As New ColorDialog
        Dim ctl() As Control        'コントロール配列

        '指定されたColor
        With cd
            ' Controls.Find with True searches nested containers, so swatches inside group boxes
            ' are found. Once the first result's name matches, the body runs once, and Exit For
            ' leaves the loop whether the dialog was accepted or cancelled.
            For i As Integer = 1 To Me.Controls.Count
                '1 指定されたコントロール
                ctl = Me.Controls.Find(ctlName, True)
                ' The DirectCast calls need the named control to be a PictureBox, as all nine
                ' swatches wired to the Click handler are. CustomColors takes integers in
                ' 0x00BBGGRR order, which is what VB's RGB returns. For example, a swatch of
                ' (255,128,0) gives 255 + 128*256 + 0*65536 = 33023, and that value fills the
                ' first custom-colour slot.
                If (ctl(0).Name = ctlName) Then
                    '設定されている色を選択できる状態にする
                    .FullOpen = True
                    '現在の色の状態を設定しておく
                    .Color = DirectCast(ctl(0), PictureBox).BackColor
                    '現在の色を表示しておく
                    .CustomColors = New Integer() {RGB(DirectCast(ctl(0), PictureBox).BackColor.R, DirectCast(ctl(0), PictureBox).BackColor.G, DirectCast(ctl(0), PictureBox).BackColor.B)}

                    'ColorDialog 表示
                    If .ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit For
                    '背景色を指定されたColorに変更
                    DirectCast(ctl(0), PictureBox).BackColor = .Color

                    ' This line is reached only after OK. Cancel exits before the BackColor
                    ' assignment, so the swatch keeps its colour, and the preview below is redrawn
                    ' in either case.
                    Exit For
                End If
            Next
        End With
        ' The dialog is disposed whether or not a matching control was found, because this line is
        ' outside the With and For blocks.
        cd.Dispose()

        'グラフ表示
        If (g_FrmGraphSettingLoad = False) Then
            ' The flag check lets a swatch be changed during Load or a default reset without
            ' drawing a preview.
            GraphView()
        End If
    End Sub
    ''' <summary>
    ''' One handler serves all nine colour swatches. sender is typed Object, so .Name is resolved by
    ''' late binding at run time and passed to ColorSet as the key for Controls.Find.
    ''' </summary>
    Private Sub Pic_Graph1_Cr1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pic_Weight_MCr.Click, Pic_Weight_PCr.Click, Pic_BodyFatPer_PCr.Click, Pic_Hantei_MCr.Click, Pic_Graph2_Cr2.Click, Pic_Graph2_Cr1.Click, Pic_Graph1_Cr2.Click, Pic_Graph1_Cr1.Click, Pic_BodyFatPer_MCr.Click
        ColorSet(sender.Name)
    End Sub

    ''' <summary>
    ''' The flag is raised so that the many CheckedChanged and ValueChanged events from
    ''' DefaultConfig(False) draw nothing, then lowered so that GraphView draws once. Only the
    ''' controls change, and My.Settings is unchanged until OK is pressed.
    ''' </summary>
    Private Sub But_Default_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_Default.Click
        'デフォルトに戻すボタン
        g_FrmGraphSettingLoad = True
        DefaultConfig(False)
        g_FrmGraphSettingLoad = False
        '画面を再表示
        GraphView()

    End Sub

    ''' <summary>
    ''' SaveConfig(True) writes the current control state, including both checkboxes, into
    ''' My.Settings before the dialog closes with OK.
    ''' </summary>
    Private Sub But_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_OK.Click
        'OKボタン
        SaveConfig(True)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' This handler is shared by every radio button that LoadConfig sets and by both checkboxes. A
    ''' radio click raises CheckedChanged on both the newly checked button and the one it unchecks,
    ''' so one click can redraw the preview twice.
    ''' </summary>
    Private Sub Rad_Graph1_P1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rad_Weight_M7.CheckedChanged, Rad_Weight_M6.CheckedChanged, Rad_Weight_M5.CheckedChanged, Rad_Weight_M4.CheckedChanged, Rad_Weight_M3.CheckedChanged, Rad_Weight_M2.CheckedChanged, Rad_Weight_M1.CheckedChanged, Rad_Weight_P5.CheckedChanged, Rad_Weight_P4.CheckedChanged, Rad_Weight_P3.CheckedChanged, Rad_Weight_P2.CheckedChanged, Rad_Weight_P1.CheckedChanged, Rad_Hantei_M7.CheckedChanged, Rad_Hantei_M6.CheckedChanged, Rad_Hantei_M5.CheckedChanged, Rad_Hantei_M4.CheckedChanged, Rad_Hantei_M3.CheckedChanged, Rad_Hantei_M2.CheckedChanged, Rad_Hantei_M1.CheckedChanged, Rad_Graph2_P6.CheckedChanged, Rad_Graph2_P5.CheckedChanged, Rad_Graph2_P4.CheckedChanged, Rad_Graph2_P3.CheckedChanged, Rad_Graph2_P2.CheckedChanged, Rad_Graph2_P1.CheckedChanged, Rad_Graph1_P6.CheckedChanged, Rad_Graph1_P5.CheckedChanged, Rad_Graph1_P4.CheckedChanged, Rad_Graph1_P3.CheckedChanged, Rad_Graph1_P2.CheckedChanged, Rad_Graph1_P1.CheckedChanged, Rad_BodyFatPer_P5.CheckedChanged, Rad_BodyFatPer_P4.CheckedChanged, Rad_BodyFatPer_P3.CheckedChanged, Rad_BodyFatPer_P2.CheckedChanged, Rad_BodyFatPer_P1.CheckedChanged, Rad_BodyFatPer_M7.CheckedChanged, Rad_BodyFatPer_M6.CheckedChanged, Rad_BodyFatPer_M5.CheckedChanged, Rad_BodyFatPer_M4.CheckedChanged, Rad_BodyFatPer_M3.CheckedChanged, Rad_BodyFatPer_M2.CheckedChanged, Rad_BodyFatPer_M1.CheckedChanged, Chk_Graph2.CheckedChanged, Chk_Graph1.CheckedChanged
        '共通処理（Activated以降の処理不可対処用）
        If (g_FrmGraphSettingLoad = False) Then
            'グラフ表示
            GraphView()
        End If
    End Sub

    ''' <summary>
    ''' This is shared by the five width NumericUpDowns. Changes made in code during Load or a
    ''' default reset are ignored through the flag.
    ''' </summary>
    Private Sub NUD_Weight_PW_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUD_Weight_PW.ValueChanged, NUD_Weight_MW.ValueChanged, NUD_Hantei_MW.ValueChanged, NUD_BodyFatPer_PW.ValueChanged, NUD_BodyFatPer_MW.ValueChanged
        'フォームロード以外
        If (g_FrmGraphSettingLoad = False) Then
            'グラフ表示
            GraphView()
        End If
    End Sub

    ''' <summary>
    ''' The preview is redrawn from the current control state. Frm_Main is reached through its
    ''' default form instance, and the two PictureBoxes on this form are passed as drawing targets.
    ''' </summary>
    Private Sub GraphView()
        ' This must run first, because SetGraphStart reads the m_ fields, and those are refreshed
        ' only here. Without it the preview would show the previous state, or zeros on the first
        ' draw.
        SaveConfig(False)
        'グラフ初期処理実行
        Frm_Main.SetGraphStart(Pic_G1, Pic_G2, m_g1_Set, m_g1_BCr0, m_g1_BCr1, m_g2_Set, m_g2_BCr0, m_g2_BCr1, _
                               m_Weight_P, m_Weight_PW, m_Weight_PCr, m_Weight_M, m_Weight_MW, m_Weight_MCr, _
                               m_BodyFatPer_P, m_BodyFatPer_PW, m_BodyFatPer_PCr, m_BodyFatPer_M, m_BodyFatPer_MW, m_BodyFatPer_MCr, _
                               m_Hantei_M, m_Hantei_MW, m_Hantei_MCr, Chk_Graph1.Checked, Chk_Graph2.Checked, True)
    End Sub

    ''' <summary>
    ''' This fires whenever another window takes activation, including a modal ColorDialog opened
    ''' from ColorSet.
    ''' </summary>
    Private Sub Frm_GraphSetting_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        '映らない時処理
        m_Deactivate = True
    End Sub

    ''' <summary>
    ''' Redraws the preview once on returning to this form after it lost activation. The first
    ''' activation, during startup, draws nothing because m_Deactivate is still False, and Shown
    ''' draws instead.
    ''' </summary>
    Private Sub Frm_GraphSetting_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        '映ってる時処理
        If (g_FrmGraphSettingLoad = False) Then
            ' Both conditions are needed: the form must have finished loading, and it must have
            ' actually been deactivated since the last redraw.
            If (m_Deactivate = True) Then
                'グラフ表示
                GraphView()
                ' The mark is cleared so that a later activation without an intervening Deactivate
                ' does not redraw again.
                m_Deactivate = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shown fires after Load has cleared the flag and the form is on screen, so this is the first
    ''' preview drawn.
    ''' </summary>
    Private Sub Frm_GraphSetting_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        '中身の自動計測が全て完了してから描画
        GraphView()
    End Sub

    ''' <summary>
    ''' On entry False is passed, and on leave the optional True default is used. ImageChangeMove
    ''' chooses the image number for the button by name.
    ''' </summary>
    Private Sub But_Default_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles But_Default.MouseEnter, But_OK.MouseEnter, But_Cancel.MouseEnter
        'マウスを乗せた時
        ImageChangeMove(sender.Name, False)

    End Sub

    Private Sub But_Default_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles But_Default.MouseLeave, But_OK.MouseLeave, But_Cancel.MouseLeave
        'マウスを離した時
        ImageChangeMove(sender.Name)

    End Sub

    '*****************************************
    'ボタンイメージ切替え処理
    '*****************************************
    Private Sub ImageChangeMove(ByVal ctlName As String, Optional ByVal blnFlg As Boolean = True)
        '動作処理
        Select Case (ctlName)
            ' Matching is by exact control name, so a renamed button would fall through every Case
            ' and keep its image. The numbers are passed on unchanged to But_ImageChange together
            ' with the hover flag.
            Case "But_Default"
                But_ImageChange(But_Default, 16, blnFlg)
            Case "But_OK"
                But_ImageChange(But_OK, 19, blnFlg)
            Case "But_Cancel"
                But_ImageChange(But_Cancel, 20, blnFlg)
        End Select

    End Sub

End Class
End Namespace
