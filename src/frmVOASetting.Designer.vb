<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVOASetting
    Inherits WindowWrapper

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.nudIndent = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnFindFont = New System.Windows.Forms.Button()
        Me.btnRepFont = New System.Windows.Forms.Button()
        Me.txtPreview1 = New System.Windows.Forms.TextBox()
        Me.txtPreview2 = New System.Windows.Forms.TextBox()
        CType(Me.nudIndent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 91)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "段落缩进"
        '
        'nudIndent
        '
        Me.nudIndent.DecimalPlaces = 1
        Me.nudIndent.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.nudIndent.Location = New System.Drawing.Point(121, 85)
        Me.nudIndent.Name = "nudIndent"
        Me.nudIndent.Size = New System.Drawing.Size(57, 25)
        Me.nudIndent.TabIndex = 4
        Me.nudIndent.Value = New Decimal(New Integer() {15, 0, 0, 65536})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(184, 87)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 19)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "字"
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Font = New System.Drawing.Font("SimSun", 10.0!)
        Me.btnOK.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnOK.Location = New System.Drawing.Point(58, 119)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 33)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "确定"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("SimSun", 10.0!)
        Me.btnCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnCancel.Location = New System.Drawing.Point(155, 119)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 33)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.TabStop = False
        Me.btnCancel.Text = "取消"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(113, 19)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "替换字体按钮"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(113, 19)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "恢复字体按钮"
        '
        'btnFindFont
        '
        Me.btnFindFont.Location = New System.Drawing.Point(121, 8)
        Me.btnFindFont.Name = "btnFindFont"
        Me.btnFindFont.Size = New System.Drawing.Size(30, 23)
        Me.btnFindFont.TabIndex = 0
        Me.btnFindFont.Text = "A"
        Me.btnFindFont.UseVisualStyleBackColor = True
        '
        'btnRepFont
        '
        Me.btnRepFont.Location = New System.Drawing.Point(121, 45)
        Me.btnRepFont.Name = "btnRepFont"
        Me.btnRepFont.Size = New System.Drawing.Size(30, 23)
        Me.btnRepFont.TabIndex = 2
        Me.btnRepFont.Text = "A"
        Me.btnRepFont.UseVisualStyleBackColor = True
        '
        'txtPreview1
        '
        Me.txtPreview1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtPreview1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPreview1.Location = New System.Drawing.Point(157, 7)
        Me.txtPreview1.Name = "txtPreview1"
        Me.txtPreview1.ReadOnly = True
        Me.txtPreview1.Size = New System.Drawing.Size(131, 25)
        Me.txtPreview1.TabIndex = 8
        Me.txtPreview1.Text = "高亮显示为"
        Me.txtPreview1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPreview1.Visible = False
        Me.txtPreview1.WordWrap = False
        '
        'txtPreview2
        '
        Me.txtPreview2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtPreview2.Location = New System.Drawing.Point(157, 44)
        Me.txtPreview2.Name = "txtPreview2"
        Me.txtPreview2.ReadOnly = True
        Me.txtPreview2.Size = New System.Drawing.Size(131, 25)
        Me.txtPreview2.TabIndex = 9
        Me.txtPreview2.Text = "高亮显示为"
        Me.txtPreview2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPreview2.Visible = False
        '
        'frmVOASetting
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(300, 165)
        Me.Controls.Add(Me.txtPreview2)
        Me.Controls.Add(Me.txtPreview1)
        Me.Controls.Add(Me.btnRepFont)
        Me.Controls.Add(Me.btnFindFont)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.nudIndent)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmVOASetting"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "VOA文章标题段落格式设置 by author@mail.example"
        CType(Me.nudIndent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nudIndent As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnFindFont As System.Windows.Forms.Button
    Friend WithEvents btnRepFont As System.Windows.Forms.Button
    Friend WithEvents txtPreview1 As System.Windows.Forms.TextBox
    Friend WithEvents txtPreview2 As System.Windows.Forms.TextBox
End Class
