<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTrimSpace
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
        Me.rbtnLRTrim = New System.Windows.Forms.RadioButton
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.rbtnAll = New System.Windows.Forms.RadioButton
        Me.palOption = New System.Windows.Forms.Panel
        Me.chbMid = New System.Windows.Forms.CheckBox
        Me.chbRight = New System.Windows.Forms.CheckBox
        Me.chbLeft = New System.Windows.Forms.CheckBox
        Me.palOption.SuspendLayout()
        Me.SuspendLayout()
        '
        'rbtnLRTrim
        '
        Me.rbtnLRTrim.AutoSize = True
        Me.rbtnLRTrim.Checked = True
        Me.rbtnLRTrim.Location = New System.Drawing.Point(37, 12)
        Me.rbtnLRTrim.Name = "rbtnLRTrim"
        Me.rbtnLRTrim.Size = New System.Drawing.Size(131, 23)
        Me.rbtnLRTrim.TabIndex = 0
        Me.rbtnLRTrim.TabStop = True
        Me.rbtnLRTrim.Text = "半角空格+缩进"
        Me.rbtnLRTrim.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("宋体", 9.75!)
        Me.btnCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnCancel.Location = New System.Drawing.Point(143, 119)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 33)
        Me.btnCancel.TabIndex = 21
        Me.btnCancel.Text = "取消"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("宋体", 10.0!)
        Me.btnOK.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnOK.Location = New System.Drawing.Point(48, 119)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(89, 33)
        Me.btnOK.TabIndex = 20
        Me.btnOK.Text = "确定"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'rbtnAll
        '
        Me.rbtnAll.AutoSize = True
        Me.rbtnAll.Location = New System.Drawing.Point(37, 85)
        Me.rbtnAll.Name = "rbtnAll"
        Me.rbtnAll.Size = New System.Drawing.Size(131, 23)
        Me.rbtnAll.TabIndex = 23
        Me.rbtnAll.Text = "全角空格替换成半角"
        Me.rbtnAll.UseVisualStyleBackColor = True
        '
        'palOption
        '
        Me.palOption.Controls.Add(Me.chbMid)
        Me.palOption.Controls.Add(Me.chbRight)
        Me.palOption.Controls.Add(Me.chbLeft)
        Me.palOption.Location = New System.Drawing.Point(48, 38)
        Me.palOption.Name = "palOption"
        Me.palOption.Size = New System.Drawing.Size(200, 40)
        Me.palOption.TabIndex = 24
        '
        'chbMid
        '
        Me.chbMid.AutoSize = True
        Me.chbMid.Checked = True
        Me.chbMid.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbMid.Location = New System.Drawing.Point(126, 9)
        Me.chbMid.Name = "chbMid"
        Me.chbMid.Size = New System.Drawing.Size(54, 23)
        Me.chbMid.TabIndex = 2
        Me.chbMid.Text = "中间"
        Me.chbMid.UseVisualStyleBackColor = True
        '
        'chbRight
        '
        Me.chbRight.AutoSize = True
        Me.chbRight.Checked = True
        Me.chbRight.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbRight.Location = New System.Drawing.Point(68, 9)
        Me.chbRight.Name = "chbRight"
        Me.chbRight.Size = New System.Drawing.Size(54, 23)
        Me.chbRight.TabIndex = 1
        Me.chbRight.Text = "右边"
        Me.chbRight.UseVisualStyleBackColor = True
        '
        'chbLeft
        '
        Me.chbLeft.AutoSize = True
        Me.chbLeft.Checked = True
        Me.chbLeft.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbLeft.Location = New System.Drawing.Point(10, 9)
        Me.chbLeft.Name = "chbLeft"
        Me.chbLeft.Size = New System.Drawing.Size(54, 23)
        Me.chbLeft.TabIndex = 0
        Me.chbLeft.Text = "左边"
        Me.chbLeft.UseVisualStyleBackColor = True
        '
        'frmTrimSpace
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(275, 164)
        Me.Controls.Add(Me.palOption)
        Me.Controls.Add(Me.rbtnAll)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.rbtnLRTrim)
        Me.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTrimSpace"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "全行缩进调整"
        Me.palOption.ResumeLayout(False)
        Me.palOption.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rbtnLRTrim As System.Windows.Forms.RadioButton
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents rbtnAll As System.Windows.Forms.RadioButton
    Friend WithEvents palOption As System.Windows.Forms.Panel
    Friend WithEvents chbMid As System.Windows.Forms.CheckBox
    Friend WithEvents chbRight As System.Windows.Forms.CheckBox
    Friend WithEvents chbLeft As System.Windows.Forms.CheckBox

End Class
