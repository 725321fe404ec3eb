<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplitDoc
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSplitDoc))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnSavePath = New System.Windows.Forms.Button()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.fbdDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chbKeepPageSetup = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ckbAuto = New System.Windows.Forms.CheckBox()
        Me.txtDocName = New System.Windows.Forms.TextBox()
        Me.ckbFlag = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nudPageCount = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pgbStatus = New System.Windows.Forms.ProgressBar()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.nudPageCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.btnSavePath)
        Me.GroupBox1.Controls.Add(Me.txtPath)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'btnSavePath
        '
        resources.ApplyResources(Me.btnSavePath, "btnSavePath")
        Me.btnSavePath.ImageKey = My.Resources.String1
        Me.btnSavePath.Name = "btnSavePath"
        Me.btnSavePath.UseVisualStyleBackColor = True
        '
        'txtPath
        '
        resources.ApplyResources(Me.txtPath, "txtPath")
        Me.txtPath.Name = "txtPath"
        '
        'fbdDialog
        '
        resources.ApplyResources(Me.fbdDialog, "fbdDialog")
        Me.fbdDialog.SelectedPath = My.Resources.String1
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.chbKeepPageSetup)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.ckbAuto)
        Me.GroupBox2.Controls.Add(Me.txtDocName)
        Me.GroupBox2.Controls.Add(Me.ckbFlag)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.nudPageCount)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'chbKeepPageSetup
        '
        resources.ApplyResources(Me.chbKeepPageSetup, "chbKeepPageSetup")
        Me.chbKeepPageSetup.Checked = True
        Me.chbKeepPageSetup.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbKeepPageSetup.ImageKey = My.Resources.String1
        Me.chbKeepPageSetup.Name = "chbKeepPageSetup"
        Me.chbKeepPageSetup.UseVisualStyleBackColor = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ImageKey = My.Resources.String1
        Me.Label3.Name = "Label3"
        '
        'ckbAuto
        '
        resources.ApplyResources(Me.ckbAuto, "ckbAuto")
        Me.ckbAuto.Checked = True
        Me.ckbAuto.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckbAuto.ImageKey = My.Resources.String1
        Me.ckbAuto.Name = "ckbAuto"
        Me.ckbAuto.UseVisualStyleBackColor = True
        '
        'txtDocName
        '
        resources.ApplyResources(Me.txtDocName, "txtDocName")
        Me.txtDocName.Name = "txtDocName"
        '
        'ckbFlag
        '
        resources.ApplyResources(Me.ckbFlag, "ckbFlag")
        Me.ckbFlag.Checked = True
        Me.ckbFlag.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckbFlag.ImageKey = My.Resources.String1
        Me.ckbFlag.Name = "ckbFlag"
        Me.ckbFlag.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ImageKey = My.Resources.String1
        Me.Label2.Name = "Label2"
        '
        'nudPageCount
        '
        resources.ApplyResources(Me.nudPageCount, "nudPageCount")
        Me.nudPageCount.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudPageCount.Name = "nudPageCount"
        Me.nudPageCount.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ImageKey = My.Resources.String1
        Me.Label1.Name = "Label1"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.ImageKey = My.Resources.String1
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageKey = My.Resources.String1
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'pgbStatus
        '
        resources.ApplyResources(Me.pgbStatus, "pgbStatus")
        Me.pgbStatus.Name = "pgbStatus"
        Me.pgbStatus.Step = 0
        '
        'frmSplitDoc
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.pgbStatus)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSplitDoc"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.nudPageCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSavePath As System.Windows.Forms.Button
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents fbdDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ckbAuto As System.Windows.Forms.CheckBox
    Friend WithEvents txtDocName As System.Windows.Forms.TextBox
    Friend WithEvents ckbFlag As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudPageCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pgbStatus As System.Windows.Forms.ProgressBar
    Friend WithEvents chbKeepPageSetup As System.Windows.Forms.CheckBox
End Class
