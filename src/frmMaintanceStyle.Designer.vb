<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaintanceStyle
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMaintanceStyle))
        Me.gpbFont = New System.Windows.Forms.GroupBox
        Me.lblRepFont = New System.Windows.Forms.Label
        Me.lblFindFont = New System.Windows.Forms.Label
        Me.btnRepFont = New System.Windows.Forms.Button
        Me.btnFindFont = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.rbtnFont = New System.Windows.Forms.RadioButton
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.gpbStyle = New System.Windows.Forms.GroupBox
        Me.btnReplaceAll = New System.Windows.Forms.Button
        Me.cobRepStyle = New System.Windows.Forms.ComboBox
        Me.cobFindStyle = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.rbtnStyle = New System.Windows.Forms.RadioButton
        Me.gpbFont.SuspendLayout()
        Me.gpbStyle.SuspendLayout()
        Me.SuspendLayout()
        '
        'gpbFont
        '
        Me.gpbFont.Controls.Add(Me.lblRepFont)
        Me.gpbFont.Controls.Add(Me.lblFindFont)
        Me.gpbFont.Controls.Add(Me.btnRepFont)
        Me.gpbFont.Controls.Add(Me.btnFindFont)
        Me.gpbFont.Controls.Add(Me.Label2)
        Me.gpbFont.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.gpbFont, "gpbFont")
        Me.gpbFont.Name = "gpbFont"
        Me.gpbFont.TabStop = False
        '
        'lblRepFont
        '
        resources.ApplyResources(Me.lblRepFont, "lblRepFont")
        Me.lblRepFont.Name = "lblRepFont"
        '
        'lblFindFont
        '
        resources.ApplyResources(Me.lblFindFont, "lblFindFont")
        Me.lblFindFont.Name = "lblFindFont"
        '
        'btnRepFont
        '
        resources.ApplyResources(Me.btnRepFont, "btnRepFont")
        Me.btnRepFont.Name = "btnRepFont"
        Me.btnRepFont.UseVisualStyleBackColor = True
        '
        'btnFindFont
        '
        resources.ApplyResources(Me.btnFindFont, "btnFindFont")
        Me.btnFindFont.Name = "btnFindFont"
        Me.btnFindFont.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'rbtnFont
        '
        resources.ApplyResources(Me.rbtnFont, "rbtnFont")
        Me.rbtnFont.Name = "rbtnFont"
        Me.rbtnFont.TabStop = True
        Me.rbtnFont.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'gpbStyle
        '
        Me.gpbStyle.Controls.Add(Me.btnReplaceAll)
        Me.gpbStyle.Controls.Add(Me.cobRepStyle)
        Me.gpbStyle.Controls.Add(Me.cobFindStyle)
        Me.gpbStyle.Controls.Add(Me.Label3)
        Me.gpbStyle.Controls.Add(Me.Label4)
        resources.ApplyResources(Me.gpbStyle, "gpbStyle")
        Me.gpbStyle.Name = "gpbStyle"
        Me.gpbStyle.TabStop = False
        '
        'btnReplaceAll
        '
        Me.btnReplaceAll.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnReplaceAll, "btnReplaceAll")
        Me.btnReplaceAll.Name = "btnReplaceAll"
        Me.btnReplaceAll.UseVisualStyleBackColor = True
        '
        'cobRepStyle
        '
        Me.cobRepStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cobRepStyle.FormattingEnabled = True
        resources.ApplyResources(Me.cobRepStyle, "cobRepStyle")
        Me.cobRepStyle.Name = "cobRepStyle"
        '
        'cobFindStyle
        '
        Me.cobFindStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cobFindStyle.FormattingEnabled = True
        resources.ApplyResources(Me.cobFindStyle, "cobFindStyle")
        Me.cobFindStyle.Name = "cobFindStyle"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'rbtnStyle
        '
        resources.ApplyResources(Me.rbtnStyle, "rbtnStyle")
        Me.rbtnStyle.Checked = True
        Me.rbtnStyle.Name = "rbtnStyle"
        Me.rbtnStyle.TabStop = True
        Me.rbtnStyle.UseVisualStyleBackColor = True
        '
        'frmMaintanceStyle
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.rbtnStyle)
        Me.Controls.Add(Me.rbtnFont)
        Me.Controls.Add(Me.gpbStyle)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.gpbFont)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMaintanceStyle"
        Me.gpbFont.ResumeLayout(False)
        Me.gpbFont.PerformLayout()
        Me.gpbStyle.ResumeLayout(False)
        Me.gpbStyle.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gpbFont As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents gpbStyle As System.Windows.Forms.GroupBox
    Friend WithEvents cobRepStyle As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents rbtnFont As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnStyle As System.Windows.Forms.RadioButton
    Friend WithEvents lblRepFont As System.Windows.Forms.Label
    Friend WithEvents lblFindFont As System.Windows.Forms.Label
    Friend WithEvents btnRepFont As System.Windows.Forms.Button
    Friend WithEvents btnFindFont As System.Windows.Forms.Button
    Friend WithEvents cobFindStyle As System.Windows.Forms.ComboBox
    Friend WithEvents btnReplaceAll As System.Windows.Forms.Button

End Class
