<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplitPage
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

    'Windows 窗体设计器所必需的
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSplitPage))
        Me.rbtnSplitCurrent = New System.Windows.Forms.RadioButton()
        Me.rbtnSplitPageNum = New System.Windows.Forms.RadioButton()
        Me.txtPageNum = New System.Windows.Forms.TextBox()
        Me.chbKeepPageSetup = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtUserPath = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnPath1 = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.rbtnSplitSelected = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'rbtnSplitCurrent
        '
        resources.ApplyResources(Me.rbtnSplitCurrent, "rbtnSplitCurrent")
        Me.rbtnSplitCurrent.Name = "rbtnSplitCurrent"
        Me.rbtnSplitCurrent.TabStop = True
        Me.rbtnSplitCurrent.UseVisualStyleBackColor = True
        '
        'rbtnSplitPageNum
        '
        resources.ApplyResources(Me.rbtnSplitPageNum, "rbtnSplitPageNum")
        Me.rbtnSplitPageNum.Name = "rbtnSplitPageNum"
        Me.rbtnSplitPageNum.TabStop = True
        Me.rbtnSplitPageNum.UseVisualStyleBackColor = True
        '
        'txtPageNum
        '
        resources.ApplyResources(Me.txtPageNum, "txtPageNum")
        Me.txtPageNum.Name = "txtPageNum"
        '
        'chbKeepPageSetup
        '
        resources.ApplyResources(Me.chbKeepPageSetup, "chbKeepPageSetup")
        Me.chbKeepPageSetup.Checked = True
        Me.chbKeepPageSetup.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbKeepPageSetup.Name = "chbKeepPageSetup"
        Me.chbKeepPageSetup.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtUserPath)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.btnPath1)
        Me.GroupBox1.Controls.Add(Me.chbKeepPageSetup)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'txtUserPath
        '
        Me.txtUserPath.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtUserPath, "txtUserPath")
        Me.txtUserPath.Name = "txtUserPath"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'btnPath1
        '
        resources.ApplyResources(Me.btnPath1, "btnPath1")
        Me.btnPath1.Name = "btnPath1"
        Me.btnPath1.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'rbtnSplitSelected
        '
        resources.ApplyResources(Me.rbtnSplitSelected, "rbtnSplitSelected")
        Me.rbtnSplitSelected.Name = "rbtnSplitSelected"
        Me.rbtnSplitSelected.TabStop = True
        Me.rbtnSplitSelected.UseVisualStyleBackColor = True
        '
        'frmSplitPage
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.rbtnSplitSelected)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtPageNum)
        Me.Controls.Add(Me.rbtnSplitPageNum)
        Me.Controls.Add(Me.rbtnSplitCurrent)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSplitPage"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents rbtnSplitCurrent As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnSplitPageNum As System.Windows.Forms.RadioButton
    Friend WithEvents txtPageNum As System.Windows.Forms.TextBox
    Friend WithEvents chbKeepPageSetup As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents rbtnSplitSelected As System.Windows.Forms.RadioButton
    Friend WithEvents txtUserPath As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnPath1 As System.Windows.Forms.Button
End Class
