Namespace HealthCare
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_GraphView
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.But_Close = New System.Windows.Forms.Button()
        Me.But_Graph = New System.Windows.Forms.Button()
        Me.Pic_Graph1Y = New System.Windows.Forms.PictureBox()
        CType(Me.Pic_Graph1Y, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'But_Close
        '
        Me.But_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.But_Close.Location = New System.Drawing.Point(667, 392)
        Me.But_Close.Name = "But_Close"
        Me.But_Close.Size = New System.Drawing.Size(55, 45)
        Me.But_Close.TabIndex = 1
        Me.But_Close.Text = "閉じる"
        Me.But_Close.UseVisualStyleBackColor = True
        '
        'But_Graph
        '
        Me.But_Graph.Location = New System.Drawing.Point(12, 392)
        Me.But_Graph.Name = "But_Graph"
        Me.But_Graph.Size = New System.Drawing.Size(55, 55)
        Me.But_Graph.TabIndex = 2
        Me.But_Graph.Text = "表示"
        Me.But_Graph.UseVisualStyleBackColor = True
        Me.But_Graph.Visible = False
        '
        'Pic_Graph1Y
        '
        Me.Pic_Graph1Y.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Pic_Graph1Y.Image = My.Resources.Resources.背景_月平均グラフ
        Me.Pic_Graph1Y.Location = New System.Drawing.Point(12, 12)
        Me.Pic_Graph1Y.Name = "Pic_Graph1Y"
        Me.Pic_Graph1Y.Size = New System.Drawing.Size(710, 360)
        Me.Pic_Graph1Y.TabIndex = 0
        Me.Pic_Graph1Y.TabStop = False
        '
        'Frm_GraphView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(734, 449)
        Me.ControlBox = False
        Me.Controls.Add(Me.But_Graph)
        Me.Controls.Add(Me.But_Close)
        Me.Controls.Add(Me.Pic_Graph1Y)
        Me.MaximumSize = New System.Drawing.Size(750, 486)
        Me.MinimumSize = New System.Drawing.Size(750, 486)
        Me.Name = "Frm_GraphView"
        Me.Text = "グラフ"
        CType(Me.Pic_Graph1Y, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Pic_Graph1Y As System.Windows.Forms.PictureBox
    Friend WithEvents But_Close As System.Windows.Forms.Button
    Friend WithEvents But_Graph As System.Windows.Forms.Button
End Class
End Namespace
