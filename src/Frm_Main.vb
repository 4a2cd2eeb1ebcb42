' Defines the main window of the HealthCare program: its input, display, judgment-picture and
' graph controls, plus the form-level fields for measurement arrays, graph extremes and screen
' flags. The constructor must run InitializeComponent before any of these controls are used. The
' Dispose override releases the designer's component container and then always hands off to the
' base form.
Namespace HealthCare
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_Main
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods attach to these controls through Handles clauses, and Friend
    ''' lets other code in the same assembly reach them directly.
    ''' </summary>
    Friend WithEvents DGrid_Health As System.Windows.Forms.DataGridView
    Friend WithEvents Lbl_Item1 As System.Windows.Forms.Label
    Friend WithEvents Lbl_Name As System.Windows.Forms.Label
    Friend WithEvents Lbl_Item4 As System.Windows.Forms.Label
    Friend WithEvents Lbl_Item3 As System.Windows.Forms.Label
    Friend WithEvents Lbl_Item2 As System.Windows.Forms.Label
    Friend WithEvents Lbl_Age As System.Windows.Forms.Label
    Friend WithEvents Lbl_Birthday As System.Windows.Forms.Label
    Friend WithEvents Lbl_Sex As System.Windows.Forms.Label
    Friend WithEvents Pic_Hantei As System.Windows.Forms.PictureBox
    Friend WithEvents Pnl_Hantei As System.Windows.Forms.Panel
    Friend WithEvents Pic_Yase As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Kata As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Himan As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Kakure As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Hyoujyun As System.Windows.Forms.PictureBox
    Friend WithEvents DtePic_Date As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' Txt_Weight1 and Txt_BodyFatPer1 are plain TextBoxes, while the similarly named Txt_Weight
    ''' and Txt_BodyFatPer further down are NumericUpDown controls, so the two pairs return their
    ''' values through different properties.
    ''' </summary>
    Friend WithEvents Txt_Weight1 As System.Windows.Forms.TextBox
    Friend WithEvents Txt_BodyFatPer1 As System.Windows.Forms.TextBox
    Friend WithEvents Txt_Mokuhyou As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_BMI As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Lbl_StandardWeight As System.Windows.Forms.Label
    Friend WithEvents Cmb_StandardWeight As System.Windows.Forms.ComboBox
    Friend WithEvents But_Hantei As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Rad_Year As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_Month As System.Windows.Forms.RadioButton
    Friend WithEvents Rad_ALL As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Txt_Memo As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Hantei As System.Windows.Forms.Label
    Friend WithEvents Lbl_Himando As System.Windows.Forms.Label
    Friend WithEvents But_Save As System.Windows.Forms.Button
    Friend WithEvents But_Delete As System.Windows.Forms.Button
    Friend WithEvents Lbl_StandardWeightCalculation As System.Windows.Forms.Label
    Friend WithEvents Pic_Graph1 As System.Windows.Forms.PictureBox
    Friend WithEvents But_Graph As System.Windows.Forms.Button
    Friend WithEvents Pic_Graph2 As System.Windows.Forms.PictureBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Cmb_SearchYM As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Rad_Other As System.Windows.Forms.RadioButton
    Friend WithEvents Lbl_MokuhyouTanni As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents But_GraphSetting As System.Windows.Forms.Button
    ''' <summary>
    ''' Despite the Txt prefix, this and the next control are NumericUpDown, so they expose a
    ''' Decimal Value bounded by their Minimum and Maximum rather than free text.
    ''' </summary>
    Friend WithEvents Txt_Weight As System.Windows.Forms.NumericUpDown
    Friend WithEvents Txt_BodyFatPer As System.Windows.Forms.NumericUpDown
    Friend WithEvents But_Mail As System.Windows.Forms.Button
    Friend WithEvents But_Output As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents But_Print As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Lbl_Taishibouryou As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Lbl_MokuhyouData As System.Windows.Forms.Label
    Friend WithEvents But_MokuhyouSet As System.Windows.Forms.Button
    Friend WithEvents Pic_Mokuhyou As System.Windows.Forms.PictureBox
    Friend WithEvents Lbl_IjiTaijyuu As System.Windows.Forms.Label
    Friend WithEvents Txt_Stand As System.Windows.Forms.NumericUpDown
    Friend WithEvents Pic_ImgView As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Public fields such as g_FrmMainLoad and g_OK can be read and set from outside the form,
    ''' unlike the Private counters and caches below.
    ''' </summary>
    Private m_Cnt As Integer = 0
    Public g_FrmMainLoad As Boolean
    Public g_GetData As Boolean = False
    Public sBirthDayList As String = ""
    Public g_OK As Boolean
    Public g_NO As Boolean

    Private dWeightTemp As Double
    ''' <summary>
    ''' The maximum starts at 0 and the minimum at 9999, so the first value compared against both
    ''' replaces each of them; for example, 65.2 is above 0 and below 9999.
    ''' </summary>
    Private dWeightMax As Double = 0                '最大値
    Private dWeightMin As Double = 9999             '最小値
    ''' <summary>
    ''' The Single copies of the extremes start at 0, unlike their Double counterparts, so they hold
    ''' nothing meaningful until they are assigned.
    ''' </summary>
    Private sWeightMax As Single = 0                '最大値
    Private sWeightMin As Single = 0                '最小値
    Private dBodyFatPerTemp As Double
    Private dBodyFatPerMax As Double = 0            '最大値
    Private dBodyFatPerMin As Double = 9999         '最小値
    Private sBodyFatPerMax As Single = 0            '最大値
    Private sBodyFatPerMin As Single = 0            '最小値
    Private dBodyFatWeightTemp As Double
    Private dBodyFatWeightMax As Double = 0         '最大値
    Private dBodyFatWeightMin As Double = 9999      '最小値
    Private sBodyFatWeightMax As Single = 0         '最大値
    Private sBodyFatWeightMin As Single = 0         '最小値

    ''' <summary>
    ''' New Double(0) {} creates an array with one element at index 0 holding 0.0, not an empty
    ''' array, so Length is 1 from the start.
    ''' </summary>
    Private Weight() As Double = New Double(0) {}
    Private BodyFatPer() As Double = New Double(0) {}
    Private BodyFatWeight() As Double = New Double(0) {}

    ''' <summary>
    ''' dx and dy start as one-element arrays in the same way as the measurement arrays, and dyMax
    ''' is an Integer starting at 0.
    ''' </summary>
    Private dx() As Double = New Double(0) {}
    Private dy() As Double = New Double(0) {}
    Private dyMax As Integer = 0

    ''' <summary>
    ''' The single starting element of strDate is Nothing, the default for String, not an empty
    ''' string.
    ''' </summary>
    Private strDate() As String = New String(0) {}
    Private sTitle As String = ""
    Private iWeightRowCnt As Integer = 0
    Private m_DGridClic As Boolean = False

    Private m_Deactivate As Boolean = False
    Private m_GraphView As Boolean = False

    ''' <summary>
    ''' A class-level Dim is Private; ToolTipMsg is a separate ToolTip instance from the designer's
    ''' ToolTip1.
    ''' </summary>
    Dim ToolTipMsg As New ToolTip

    ''' <summary>
    ''' InitializeComponent must run before any control field is touched; until then every
    ''' WithEvents field above is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees MyBase.Dispose runs even if disposing the components container
        ' throws.
        Try
            ' AndAlso short-circuits, so components is only disposed on an explicit Dispose call
            ' (disposing True) and only when the container was actually created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
