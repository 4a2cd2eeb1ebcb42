Namespace HealthCare
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_KINGSOFT
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Lbl_Title = New System.Windows.Forms.Label
        Me.Chk_Yahoo = New System.Windows.Forms.CheckBox
        Me.Grp_Yahoo = New System.Windows.Forms.GroupBox
        Me.Lbl_Yahoo = New System.Windows.Forms.Label
        Me.Btn_OK = New System.Windows.Forms.Button
        Me.Lbl_KINGOFFICE = New System.Windows.Forms.Label
        Me.Chk_KINGOFFICE = New System.Windows.Forms.CheckBox
        Me.Grp_KINGOFFICE = New System.Windows.Forms.GroupBox
        Me.Lbl_WebOffice = New System.Windows.Forms.Label
        Me.Lbl_KINGSECURITY = New System.Windows.Forms.Label
        Me.Chk_KINGSECURITY = New System.Windows.Forms.CheckBox
        Me.Grp_KINGSECURITY = New System.Windows.Forms.GroupBox
        Me.Lbl_WebSecurity = New System.Windows.Forms.Label
        Me.Grp_Yahoo.SuspendLayout()
        Me.Grp_KINGOFFICE.SuspendLayout()
        Me.Grp_KINGSECURITY.SuspendLayout()
        Me.SuspendLayout()
        '
        'Lbl_Title
        '
        Me.Lbl_Title.AutoSize = True
        Me.Lbl_Title.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_Title.Location = New System.Drawing.Point(12, 9)
        Me.Lbl_Title.Name = "Lbl_Title"
        Me.Lbl_Title.Size = New System.Drawing.Size(436, 30)
        Me.Lbl_Title.TabIndex = 0
        Me.Lbl_Title.Text = "体重管理ツールの作者「サンプル作者」からのお勧めソフトウェアです。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "この機会に以E下のツールをインストールしてみて" & _
            "はいかがですか？"
        '
        'Chk_Yahoo
        '
        Me.Chk_Yahoo.AutoSize = True
        Me.Chk_Yahoo.Location = New System.Drawing.Point(6, 0)
        Me.Chk_Yahoo.Name = "Chk_Yahoo"
        Me.Chk_Yahoo.Size = New System.Drawing.Size(347, 16)
        Me.Chk_Yahoo.TabIndex = 1
        Me.Chk_Yahoo.Text = "Yahoo!ツールバー（無料）をインストールする（インストールは任意です）"
        Me.Chk_Yahoo.UseVisualStyleBackColor = True
        '
        'Grp_Yahoo
        '
        Me.Grp_Yahoo.Controls.Add(Me.Lbl_Yahoo)
        Me.Grp_Yahoo.Controls.Add(Me.Chk_Yahoo)
        Me.Grp_Yahoo.Location = New System.Drawing.Point(15, 60)
        Me.Grp_Yahoo.Name = "Grp_Yahoo"
        Me.Grp_Yahoo.Size = New System.Drawing.Size(562, 68)
        Me.Grp_Yahoo.TabIndex = 2
        Me.Grp_Yahoo.TabStop = False
        '
        'Lbl_Yahoo
        '
        Me.Lbl_Yahoo.Location = New System.Drawing.Point(6, 19)
        Me.Lbl_Yahoo.Name = "Lbl_Yahoo"
        Me.Lbl_Yahoo.Size = New System.Drawing.Size(540, 46)
        Me.Lbl_Yahoo.TabIndex = 2
        Me.Lbl_Yahoo.Text = "Yahoo!ツールバーは、Yahoo!サイトを最大限に利用するための定番ツールです。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "検索はもちろん、検索以外でもフィッシング詐欺警告機能、" & _
            "ブックマーク、オークション等の機能が多数搭載されています。"
        '
        'Btn_OK
        '
        Me.Btn_OK.Location = New System.Drawing.Point(522, 374)
        Me.Btn_OK.Name = "Btn_OK"
        Me.Btn_OK.Size = New System.Drawing.Size(55, 23)
        Me.Btn_OK.TabIndex = 3
        Me.Btn_OK.Text = "OK"
        Me.Btn_OK.UseVisualStyleBackColor = True
        '
        'Lbl_KINGOFFICE
        '
        Me.Lbl_KINGOFFICE.Location = New System.Drawing.Point(6, 24)
        Me.Lbl_KINGOFFICE.Name = "Lbl_KINGOFFICE"
        Me.Lbl_KINGOFFICE.Size = New System.Drawing.Size(540, 46)
        Me.Lbl_KINGOFFICE.TabIndex = 2
        Me.Lbl_KINGOFFICE.Text = "ワード、エクセル、パワーポイントの文書作成・編集が、Microsoft Officeとの互換性で最高得点を獲得し" & _
            "た見た目・操作性で行えます。保存形式もMicrosoft Officeとほぼ同じです。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "30日後は自動的にビューワに切り替わり、" & _
            "参照用ソフトとして使用可能です。まずはお試しください。"
        '
        'Chk_KINGOFFICE
        '
        Me.Chk_KINGOFFICE.AutoSize = True
        Me.Chk_KINGOFFICE.Location = New System.Drawing.Point(6, 5)
        Me.Chk_KINGOFFICE.Name = "Chk_KINGOFFICE"
        Me.Chk_KINGOFFICE.Size = New System.Drawing.Size(430, 16)
        Me.Chk_KINGOFFICE.TabIndex = 1
        Me.Chk_KINGOFFICE.Text = "KINGSOFT Office 2010（30日間試用版）をインストールする（インストールは任意です）"
        Me.Chk_KINGOFFICE.UseVisualStyleBackColor = True
        '
        'Grp_KINGOFFICE
        '
        Me.Grp_KINGOFFICE.Controls.Add(Me.Lbl_WebOffice)
        Me.Grp_KINGOFFICE.Controls.Add(Me.Lbl_KINGOFFICE)
        Me.Grp_KINGOFFICE.Controls.Add(Me.Chk_KINGOFFICE)
        Me.Grp_KINGOFFICE.Location = New System.Drawing.Point(15, 139)
        Me.Grp_KINGOFFICE.Name = "Grp_KINGOFFICE"
        Me.Grp_KINGOFFICE.Size = New System.Drawing.Size(562, 93)
        Me.Grp_KINGOFFICE.TabIndex = 4
        Me.Grp_KINGOFFICE.TabStop = False
        '
        'Lbl_WebOffice
        '
        Me.Lbl_WebOffice.AutoSize = True
        Me.Lbl_WebOffice.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Lbl_WebOffice.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_WebOffice.ForeColor = System.Drawing.Color.DarkSlateBlue
        Me.Lbl_WebOffice.Location = New System.Drawing.Point(527, 76)
        Me.Lbl_WebOffice.Name = "Lbl_WebOffice"
        Me.Lbl_WebOffice.Size = New System.Drawing.Size(29, 12)
        Me.Lbl_WebOffice.TabIndex = 7
        Me.Lbl_WebOffice.Text = "詳細"
        '
        'Lbl_KINGSECURITY
        '
        Me.Lbl_KINGSECURITY.Location = New System.Drawing.Point(6, 19)
        Me.Lbl_KINGSECURITY.Name = "Lbl_KINGSECURITY"
        Me.Lbl_KINGSECURITY.Size = New System.Drawing.Size(540, 60)
        Me.Lbl_KINGSECURITY.TabIndex = 2
        Me.Lbl_KINGSECURITY.Text = "キングソフトインターネットセキュリティ2011は2010年8月に行われた世界的なウイルス対策ソフト、セキュリティソフトの評価機関であるAnti-Virus Compara" & _
            "tivesの「パフォーマンステスト」において、世界最高クラスである「Advanced+」を受賞しました。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "このセキュ" & _
            "リティソフトを、広告を表示する代わりに無料で全ての機能を利用できます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & ""
        '
        'Chk_KINGSECURITY
        '
        Me.Chk_KINGSECURITY.AutoSize = True
        Me.Chk_KINGSECURITY.Location = New System.Drawing.Point(6, 0)
        Me.Chk_KINGSECURITY.Name = "Chk_KINGSECURITY"
        Me.Chk_KINGSECURITY.Size = New System.Drawing.Size(484, 16)
        Me.Chk_KINGSECURITY.TabIndex = 1
        Me.Chk_KINGSECURITY.Text = "KINGSOFT Internet Security 2011（広告付無償版）をインストールする（インストールは任意です）"
        Me.Chk_KINGSECURITY.UseVisualStyleBackColor = True
        '
        'Grp_KINGSECURITY
        '
        Me.Grp_KINGSECURITY.Controls.Add(Me.Lbl_WebSecurity)
        Me.Grp_KINGSECURITY.Controls.Add(Me.Lbl_KINGSECURITY)
        Me.Grp_KINGSECURITY.Controls.Add(Me.Chk_KINGSECURITY)
        Me.Grp_KINGSECURITY.Location = New System.Drawing.Point(15, 238)
        Me.Grp_KINGSECURITY.Name = "Grp_KINGSECURITY"
        Me.Grp_KINGSECURITY.Size = New System.Drawing.Size(562, 96)
        Me.Grp_KINGSECURITY.TabIndex = 5
        Me.Grp_KINGSECURITY.TabStop = False
        '
        'Lbl_WebSecurity
        '
        Me.Lbl_WebSecurity.AutoSize = True
        Me.Lbl_WebSecurity.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Lbl_WebSecurity.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_WebSecurity.ForeColor = System.Drawing.Color.DarkSlateBlue
        Me.Lbl_WebSecurity.Location = New System.Drawing.Point(527, 79)
        Me.Lbl_WebSecurity.Name = "Lbl_WebSecurity"
        Me.Lbl_WebSecurity.Size = New System.Drawing.Size(29, 12)
        Me.Lbl_WebSecurity.TabIndex = 6
        Me.Lbl_WebSecurity.Text = "詳細"
        '
        'Form_KINGSOFT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(589, 409)
        Me.ControlBox = False
        Me.Controls.Add(Me.Grp_KINGSECURITY)
        Me.Controls.Add(Me.Grp_KINGOFFICE)
        Me.Controls.Add(Me.Btn_OK)
        Me.Controls.Add(Me.Grp_Yahoo)
        Me.Controls.Add(Me.Lbl_Title)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_KINGSOFT"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "スポンサー提供ソフトのご紹介"
        Me.Grp_Yahoo.ResumeLayout(False)
        Me.Grp_Yahoo.PerformLayout()
        Me.Grp_KINGOFFICE.ResumeLayout(False)
        Me.Grp_KINGOFFICE.PerformLayout()
        Me.Grp_KINGSECURITY.ResumeLayout(False)
        Me.Grp_KINGSECURITY.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Lbl_Title As System.Windows.Forms.Label
    Friend WithEvents Chk_Yahoo As System.Windows.Forms.CheckBox
    Friend WithEvents Grp_Yahoo As System.Windows.Forms.GroupBox
    Friend WithEvents Lbl_Yahoo As System.Windows.Forms.Label
    Friend WithEvents Btn_OK As System.Windows.Forms.Button
    Friend WithEvents Lbl_KINGOFFICE As System.Windows.Forms.Label
    Friend WithEvents Chk_KINGOFFICE As System.Windows.Forms.CheckBox
    Friend WithEvents Grp_KINGOFFICE As System.Windows.Forms.GroupBox
    Friend WithEvents Lbl_WebOffice As System.Windows.Forms.Label
    Friend WithEvents Lbl_KINGSECURITY As System.Windows.Forms.Label
    Friend WithEvents Chk_KINGSECURITY As System.Windows.Forms.CheckBox
    Friend WithEvents Grp_KINGSECURITY As System.Windows.Forms.GroupBox
    Friend WithEvents Lbl_WebSecurity As System.Windows.Forms.Label
End Class
End Namespace
