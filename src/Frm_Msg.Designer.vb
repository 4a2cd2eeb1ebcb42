Namespace HealthCare
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Msg
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    'Warning!!! Deze procedure is vereist voor Windows Forms-Designer.
    'Kan worden gewijzigd met behulp van Windows Forms-Designer.
    'Gebruik niet de code-editor om deze te wijzigen.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Pic_MSG5 = New System.Windows.Forms.PictureBox
        Me.Pic_MSG4 = New System.Windows.Forms.PictureBox
        Me.Pic_MSG3 = New System.Windows.Forms.PictureBox
        Me.Pic_MSG2 = New System.Windows.Forms.PictureBox
        Me.Pic_MSG1 = New System.Windows.Forms.PictureBox
        Me.Pic_View = New System.Windows.Forms.PictureBox
        CType(Me.Pic_MSG5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_MSG4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_MSG3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_MSG2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_MSG1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_View, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Pic_MSG5
        '
        Me.Pic_MSG5.BackColor = System.Drawing.Color.Indigo
        Me.Pic_MSG5.Image = My.Resources.MSG_さい
        Me.Pic_MSG5.Location = New System.Drawing.Point(337, 65)
        Me.Pic_MSG5.Name = "Pic_MSG5"
        Me.Pic_MSG5.Size = New System.Drawing.Size(64, 32)
        Me.Pic_MSG5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Pic_MSG5.TabIndex = 6
        Me.Pic_MSG5.TabStop = False
        '
        'Pic_MSG4
        '
        Me.Pic_MSG4.BackColor = System.Drawing.Color.Indigo
        Me.Pic_MSG4.Image = My.Resources.MSG_0
        Me.Pic_MSG4.Location = New System.Drawing.Point(313, 47)
        Me.Pic_MSG4.Name = "Pic_MSG4"
        Me.Pic_MSG4.Size = New System.Drawing.Size(18, 50)
        Me.Pic_MSG4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Pic_MSG4.TabIndex = 5
        Me.Pic_MSG4.TabStop = False
        '
        'Pic_MSG3
        '
        Me.Pic_MSG3.BackColor = System.Drawing.Color.Indigo
        Me.Pic_MSG3.Image = My.Resources.MSG_0
        Me.Pic_MSG3.Location = New System.Drawing.Point(289, 47)
        Me.Pic_MSG3.Name = "Pic_MSG3"
        Me.Pic_MSG3.Size = New System.Drawing.Size(18, 50)
        Me.Pic_MSG3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Pic_MSG3.TabIndex = 4
        Me.Pic_MSG3.TabStop = False
        '
        'Pic_MSG2
        '
        Me.Pic_MSG2.BackColor = System.Drawing.Color.Indigo
        Me.Pic_MSG2.Image = My.Resources.MSG_0
        Me.Pic_MSG2.Location = New System.Drawing.Point(265, 47)
        Me.Pic_MSG2.Name = "Pic_MSG2"
        Me.Pic_MSG2.Size = New System.Drawing.Size(18, 50)
        Me.Pic_MSG2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Pic_MSG2.TabIndex = 3
        Me.Pic_MSG2.TabStop = False
        '
        'Pic_MSG1
        '
        Me.Pic_MSG1.BackColor = System.Drawing.Color.Indigo
        Me.Pic_MSG1.Image = My.Resources.MSG_祝
        Me.Pic_MSG1.Location = New System.Drawing.Point(159, 0)
        Me.Pic_MSG1.Name = "Pic_MSG1"
        Me.Pic_MSG1.Size = New System.Drawing.Size(100, 97)
        Me.Pic_MSG1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Pic_MSG1.TabIndex = 2
        Me.Pic_MSG1.TabStop = False
        '
        'Pic_View
        '
        Me.Pic_View.BackColor = System.Drawing.Color.Indigo
        Me.Pic_View.Image = My.Resources.MSG_HB
        Me.Pic_View.Location = New System.Drawing.Point(0, 0)
        Me.Pic_View.Name = "Pic_View"
        Me.Pic_View.Size = New System.Drawing.Size(558, 97)
        Me.Pic_View.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Pic_View.TabIndex = 0
        Me.Pic_View.TabStop = False
        '
        'Frm_Msg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(574, 227)
        Me.Controls.Add(Me.Pic_MSG5)
        Me.Controls.Add(Me.Pic_MSG4)
        Me.Controls.Add(Me.Pic_MSG3)
        Me.Controls.Add(Me.Pic_MSG2)
        Me.Controls.Add(Me.Pic_MSG1)
        Me.Controls.Add(Me.Pic_View)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Frm_Msg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Frm_Msg"
        CType(Me.Pic_MSG5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_MSG4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_MSG3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_MSG2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_MSG1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_View, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Pic_View As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_MSG1 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_MSG2 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_MSG3 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_MSG4 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_MSG5 As System.Windows.Forms.PictureBox
End Class
End Namespace
