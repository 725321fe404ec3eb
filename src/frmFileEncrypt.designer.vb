<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFileEncrypt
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFileEncrypt))
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.palPwd = New System.Windows.Forms.Panel
        Me.txtPwd = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.palConfirm = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtConfirm = New System.Windows.Forms.TextBox
        Me.palOption = New System.Windows.Forms.Panel
        Me.chbEncFileName = New System.Windows.Forms.CheckBox
        Me.chbActKey = New System.Windows.Forms.CheckBox
        Me.GroupBox1.SuspendLayout()
        Me.palPwd.SuspendLayout()
        Me.palConfirm.SuspendLayout()
        Me.palOption.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabStop = False
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabStop = False
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.palPwd)
        Me.GroupBox1.Controls.Add(Me.palConfirm)
        Me.GroupBox1.Controls.Add(Me.palOption)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'palPwd
        '
        resources.ApplyResources(Me.palPwd, "palPwd")
        Me.palPwd.Controls.Add(Me.txtPwd)
        Me.palPwd.Controls.Add(Me.Label1)
        Me.palPwd.Name = "palPwd"
        '
        'txtPwd
        '
        resources.ApplyResources(Me.txtPwd, "txtPwd")
        Me.txtPwd.Name = "txtPwd"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'palConfirm
        '
        resources.ApplyResources(Me.palConfirm, "palConfirm")
        Me.palConfirm.Controls.Add(Me.Label2)
        Me.palConfirm.Controls.Add(Me.txtConfirm)
        Me.palConfirm.Name = "palConfirm"
        Me.palConfirm.TabStop = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'txtConfirm
        '
        resources.ApplyResources(Me.txtConfirm, "txtConfirm")
        Me.txtConfirm.Name = "txtConfirm"
        '
        'palOption
        '
        resources.ApplyResources(Me.palOption, "palOption")
        Me.palOption.Controls.Add(Me.chbEncFileName)
        Me.palOption.Controls.Add(Me.chbActKey)
        Me.palOption.Name = "palOption"
        '
        'chbEncFileName
        '
        resources.ApplyResources(Me.chbEncFileName, "chbEncFileName")
        Me.chbEncFileName.Name = "chbEncFileName"
        Me.chbEncFileName.UseVisualStyleBackColor = True
        '
        'chbActKey
        '
        resources.ApplyResources(Me.chbActKey, "chbActKey")
        Me.chbActKey.Name = "chbActKey"
        Me.chbActKey.UseVisualStyleBackColor = True
        '
        'frmFileEncrypt
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFileEncrypt"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.palPwd.ResumeLayout(False)
        Me.palPwd.PerformLayout()
        Me.palConfirm.ResumeLayout(False)
        Me.palConfirm.PerformLayout()
        Me.palOption.ResumeLayout(False)
        Me.palOption.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents txtPwd As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chbActKey As System.Windows.Forms.CheckBox
    Friend WithEvents palPwd As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents palConfirm As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtConfirm As System.Windows.Forms.TextBox
    Friend WithEvents palOption As System.Windows.Forms.Panel
    Friend WithEvents chbEncFileName As System.Windows.Forms.CheckBox
End Class
