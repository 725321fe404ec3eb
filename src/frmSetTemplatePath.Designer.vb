<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetTemplatePath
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetTemplatePath))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnPath1 = New System.Windows.Forms.Button()
        Me.txtUserPath = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnPath2 = New System.Windows.Forms.Button()
        Me.txtGroupPath = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.SuspendLayout()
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
        'txtUserPath
        '
        Me.txtUserPath.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtUserPath, "txtUserPath")
        Me.txtUserPath.Name = "txtUserPath"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'btnPath2
        '
        resources.ApplyResources(Me.btnPath2, "btnPath2")
        Me.btnPath2.Name = "btnPath2"
        Me.btnPath2.UseVisualStyleBackColor = True
        '
        'txtGroupPath
        '
        Me.txtGroupPath.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtGroupPath, "txtGroupPath")
        Me.txtGroupPath.Name = "txtGroupPath"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnExit, "btnExit")
        Me.btnExit.Name = "btnExit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'frmSetTemplatePath
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnExit
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.txtGroupPath)
        Me.Controls.Add(Me.txtUserPath)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnPath2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnPath1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetTemplatePath"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnPath1 As System.Windows.Forms.Button
    Friend WithEvents txtUserPath As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnPath2 As System.Windows.Forms.Button
    Friend WithEvents txtGroupPath As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
End Class
