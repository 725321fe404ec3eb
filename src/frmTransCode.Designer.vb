<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTransCode
    Inherits WindowWrapper

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblP6 = New System.Windows.Forms.Label()
        Me.rbtnGBKToBIG5 = New System.Windows.Forms.RadioButton()
        Me.lblP5 = New System.Windows.Forms.Label()
        Me.rbtnGBKToUTF = New System.Windows.Forms.RadioButton()
        Me.lblP4 = New System.Windows.Forms.Label()
        Me.rbtnBIGToGBK = New System.Windows.Forms.RadioButton()
        Me.lblP3 = New System.Windows.Forms.Label()
        Me.rbtnBIGToUTF = New System.Windows.Forms.RadioButton()
        Me.lblP2 = New System.Windows.Forms.Label()
        Me.rbtnUTFToGBK = New System.Windows.Forms.RadioButton()
        Me.lblP1 = New System.Windows.Forms.Label()
        Me.rbtnUTFToBIG = New System.Windows.Forms.RadioButton()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblP6)
        Me.GroupBox1.Controls.Add(Me.rbtnGBKToBIG5)
        Me.GroupBox1.Controls.Add(Me.lblP5)
        Me.GroupBox1.Controls.Add(Me.rbtnGBKToUTF)
        Me.GroupBox1.Controls.Add(Me.lblP4)
        Me.GroupBox1.Controls.Add(Me.rbtnBIGToGBK)
        Me.GroupBox1.Controls.Add(Me.lblP3)
        Me.GroupBox1.Controls.Add(Me.rbtnBIGToUTF)
        Me.GroupBox1.Controls.Add(Me.lblP2)
        Me.GroupBox1.Controls.Add(Me.rbtnUTFToGBK)
        Me.GroupBox1.Controls.Add(Me.lblP1)
        Me.GroupBox1.Controls.Add(Me.rbtnUTFToBIG)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(396, 237)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "编码转换"
        '
        'lblP6
        '
        Me.lblP6.AutoEllipsis = True
        Me.lblP6.BackColor = System.Drawing.SystemColors.Window
        Me.lblP6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblP6.Location = New System.Drawing.Point(174, 201)
        Me.lblP6.Name = "lblP6"
        Me.lblP6.Size = New System.Drawing.Size(206, 23)
        Me.lblP6.TabIndex = 28
        Me.lblP6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rbtnGBKToBIG5
        '
        Me.rbtnGBKToBIG5.AutoSize = True
        Me.rbtnGBKToBIG5.Checked = True
        Me.rbtnGBKToBIG5.Location = New System.Drawing.Point(23, 26)
        Me.rbtnGBKToBIG5.Name = "rbtnGBKToBIG5"
        Me.rbtnGBKToBIG5.Size = New System.Drawing.Size(130, 23)
        Me.rbtnGBKToBIG5.TabIndex = 18
        Me.rbtnGBKToBIG5.TabStop = True
        Me.rbtnGBKToBIG5.Text = "GBK(2312)转BIG5"
        Me.rbtnGBKToBIG5.UseVisualStyleBackColor = True
        '
        'lblP5
        '
        Me.lblP5.AutoEllipsis = True
        Me.lblP5.BackColor = System.Drawing.SystemColors.Window
        Me.lblP5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblP5.Location = New System.Drawing.Point(174, 166)
        Me.lblP5.Name = "lblP5"
        Me.lblP5.Size = New System.Drawing.Size(206, 23)
        Me.lblP5.TabIndex = 27
        Me.lblP5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rbtnGBKToUTF
        '
        Me.rbtnGBKToUTF.AutoSize = True
        Me.rbtnGBKToUTF.Location = New System.Drawing.Point(23, 61)
        Me.rbtnGBKToUTF.Name = "rbtnGBKToUTF"
        Me.rbtnGBKToUTF.Size = New System.Drawing.Size(138, 23)
        Me.rbtnGBKToUTF.TabIndex = 19
        Me.rbtnGBKToUTF.Text = "GBK(2312)转UTF-8"
        Me.rbtnGBKToUTF.UseVisualStyleBackColor = True
        '
        'lblP4
        '
        Me.lblP4.AutoEllipsis = True
        Me.lblP4.BackColor = System.Drawing.SystemColors.Window
        Me.lblP4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblP4.Location = New System.Drawing.Point(174, 131)
        Me.lblP4.Name = "lblP4"
        Me.lblP4.Size = New System.Drawing.Size(206, 23)
        Me.lblP4.TabIndex = 26
        Me.lblP4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rbtnBIGToGBK
        '
        Me.rbtnBIGToGBK.AutoSize = True
        Me.rbtnBIGToGBK.Location = New System.Drawing.Point(23, 96)
        Me.rbtnBIGToGBK.Name = "rbtnBIGToGBK"
        Me.rbtnBIGToGBK.Size = New System.Drawing.Size(130, 23)
        Me.rbtnBIGToGBK.TabIndex = 20
        Me.rbtnBIGToGBK.Text = "BIG5转GBK(2312)"
        Me.rbtnBIGToGBK.UseVisualStyleBackColor = True
        '
        'lblP3
        '
        Me.lblP3.AutoEllipsis = True
        Me.lblP3.BackColor = System.Drawing.SystemColors.Window
        Me.lblP3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblP3.Location = New System.Drawing.Point(174, 96)
        Me.lblP3.Name = "lblP3"
        Me.lblP3.Size = New System.Drawing.Size(206, 23)
        Me.lblP3.TabIndex = 25
        Me.lblP3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rbtnBIGToUTF
        '
        Me.rbtnBIGToUTF.AutoSize = True
        Me.rbtnBIGToUTF.Location = New System.Drawing.Point(23, 131)
        Me.rbtnBIGToUTF.Name = "rbtnBIGToUTF"
        Me.rbtnBIGToUTF.Size = New System.Drawing.Size(142, 23)
        Me.rbtnBIGToUTF.TabIndex = 21
        Me.rbtnBIGToUTF.Text = "BIG5转UTF-8"
        Me.rbtnBIGToUTF.UseVisualStyleBackColor = True
        '
        'lblP2
        '
        Me.lblP2.AutoEllipsis = True
        Me.lblP2.BackColor = System.Drawing.SystemColors.Window
        Me.lblP2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblP2.Location = New System.Drawing.Point(174, 61)
        Me.lblP2.Name = "lblP2"
        Me.lblP2.Size = New System.Drawing.Size(206, 23)
        Me.lblP2.TabIndex = 24
        Me.lblP2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rbtnUTFToGBK
        '
        Me.rbtnUTFToGBK.AutoSize = True
        Me.rbtnUTFToGBK.Location = New System.Drawing.Point(23, 166)
        Me.rbtnUTFToGBK.Name = "rbtnUTFToGBK"
        Me.rbtnUTFToGBK.Size = New System.Drawing.Size(138, 23)
        Me.rbtnUTFToGBK.TabIndex = 22
        Me.rbtnUTFToGBK.Text = "UTF-8转GBK(2312)"
        Me.rbtnUTFToGBK.UseVisualStyleBackColor = True
        '
        'lblP1
        '
        Me.lblP1.AutoEllipsis = True
        Me.lblP1.BackColor = System.Drawing.SystemColors.Window
        Me.lblP1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblP1.Location = New System.Drawing.Point(174, 26)
        Me.lblP1.Name = "lblP1"
        Me.lblP1.Size = New System.Drawing.Size(206, 23)
        Me.lblP1.TabIndex = 0
        Me.lblP1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rbtnUTFToBIG
        '
        Me.rbtnUTFToBIG.AutoSize = True
        Me.rbtnUTFToBIG.Location = New System.Drawing.Point(23, 201)
        Me.rbtnUTFToBIG.Name = "rbtnUTFToBIG"
        Me.rbtnUTFToBIG.Size = New System.Drawing.Size(142, 23)
        Me.rbtnUTFToBIG.TabIndex = 23
        Me.rbtnUTFToBIG.Text = "UTF-8转BIG5"
        Me.rbtnUTFToBIG.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnOK.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnOK.Location = New System.Drawing.Point(168, 258)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 31)
        Me.btnOK.TabIndex = 16
        Me.btnOK.Text = "转换"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnCancel.Location = New System.Drawing.Point(259, 258)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 31)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = "取消"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnCopy
        '
        Me.btnCopy.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCopy.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnCopy.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnCopy.Location = New System.Drawing.Point(64, 258)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(100, 31)
        Me.btnCopy.TabIndex = 17
        Me.btnCopy.Text = "复制到系统剪贴板"
        Me.btnCopy.UseVisualStyleBackColor = True
        '
        'frmTransCode
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(416, 298)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTransCode"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "编码转换"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblP1 As System.Windows.Forms.Label
    Friend WithEvents rbtnGBKToBIG5 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnGBKToUTF As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnBIGToGBK As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnUTFToGBK As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnUTFToBIG As System.Windows.Forms.RadioButton
    Friend WithEvents lblP6 As System.Windows.Forms.Label
    Friend WithEvents lblP5 As System.Windows.Forms.Label
    Friend WithEvents lblP4 As System.Windows.Forms.Label
    Friend WithEvents lblP3 As System.Windows.Forms.Label
    Friend WithEvents lblP2 As System.Windows.Forms.Label
    Friend WithEvents rbtnBIGToUTF As System.Windows.Forms.RadioButton
    Friend WithEvents btnCopy As System.Windows.Forms.Button
End Class
