Imports PowerToolCenter
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1726")> _
Partial Class frmMyLifeFilesSetting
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
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMyLifeFilesSetting))
		Me.trvFiles = New System.Windows.Forms.TreeView()
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.chbOpenAll = New System.Windows.Forms.CheckBox()
		Me.lblTip = New System.Windows.Forms.Label()
		Me.txtTitle1 = New System.Windows.Forms.TextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.btnMemberFilePath = New System.Windows.Forms.Button()
		Me.txtMemberPath = New System.Windows.Forms.TextBox()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.FrmRegBindingSource = New System.Windows.Forms.BindingSource(Me.components)
		Me.cmsPopup = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.mnuAddType = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuAddNote = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuRemoveNote = New System.Windows.Forms.ToolStripMenuItem()
		Me.tsp1 = New System.Windows.Forms.ToolStripSeparator()
		Me.mnuForward = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuBackward = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.btnResetFile = New System.Windows.Forms.Button()
		Me.cmsTools = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.mnuExport = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuImport = New System.Windows.Forms.ToolStripMenuItem()
		Me.sbtnOptimization = New Global.SplitButton.SplitButton()
		Me.mnuAddCurrentFile = New System.Windows.Forms.ToolStripMenuItem()
		Me.GroupBox1.SuspendLayout()
		CType(Me.FrmRegBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.cmsPopup.SuspendLayout()
		Me.cmsTools.SuspendLayout()
		Me.SuspendLayout()
		'
		'trvFiles
		'
		Me.trvFiles.HideSelection = False
		resources.ApplyResources(Me.trvFiles, "trvFiles")
		Me.trvFiles.ImageList = Me.ImageList1
		Me.trvFiles.Name = "trvFiles"
		Me.trvFiles.Nodes.AddRange(New System.Windows.Forms.TreeNode() {CType(resources.GetObject("trvFiles.Nodes"), System.Windows.Forms.TreeNode), CType(resources.GetObject("trvFiles.Nodes1"), System.Windows.Forms.TreeNode)})
		Me.ToolTip1.SetToolTip(Me.trvFiles, resources.GetString("trvFiles.ToolTip"))
		'
		'ImageList1
		'
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
		Me.ImageList1.Images.SetKeyName(0, "recent.ico")
		Me.ImageList1.Images.SetKeyName(1, "favorite_bg.ico")
		Me.ImageList1.Images.SetKeyName(2, "file.ico")
		Me.ImageList1.Images.SetKeyName(3, "recent_item.ico")
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.chbOpenAll)
		Me.GroupBox1.Controls.Add(Me.lblTip)
		Me.GroupBox1.Controls.Add(Me.txtTitle1)
		Me.GroupBox1.Controls.Add(Me.Label2)
		Me.GroupBox1.Controls.Add(Me.Label1)
		Me.GroupBox1.Controls.Add(Me.btnMemberFilePath)
		Me.GroupBox1.Controls.Add(Me.txtMemberPath)
		resources.ApplyResources(Me.GroupBox1, "GroupBox1")
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.TabStop = False
		'
		'chbOpenAll
		'
		resources.ApplyResources(Me.chbOpenAll, "chbOpenAll")
		Me.chbOpenAll.Name = "chbOpenAll"
		Me.chbOpenAll.UseVisualStyleBackColor = True
		'
		'lblTip
		'
		Me.lblTip.ForeColor = System.Drawing.Color.Blue
		resources.ApplyResources(Me.lblTip, "lblTip")
		Me.lblTip.Name = "lblTip"
		'
		'txtTitle1
		'
		resources.ApplyResources(Me.txtTitle1, "txtTitle1")
		Me.txtTitle1.Name = "txtTitle1"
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
		'btnMemberFilePath
		'
		resources.ApplyResources(Me.btnMemberFilePath, "btnMemberFilePath")
		Me.btnMemberFilePath.Name = "btnMemberFilePath"
		Me.btnMemberFilePath.UseVisualStyleBackColor = True
		'
		'txtMemberPath
		'
		Me.txtMemberPath.BackColor = System.Drawing.SystemColors.Window
		resources.ApplyResources(Me.txtMemberPath, "txtMemberPath")
		Me.txtMemberPath.Name = "txtMemberPath"
		Me.txtMemberPath.ReadOnly = True
		'
		'btnCancel
		'
		resources.ApplyResources(Me.btnCancel, "btnCancel")
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.UseVisualStyleBackColor = True
		'
		'FrmRegBindingSource
		'
		'
		'cmsPopup
		'
		Me.cmsPopup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddCurrentFile, Me.mnuAddType, Me.mnuAddNote, Me.mnuRemoveNote, Me.tsp1, Me.mnuForward, Me.mnuBackward})
		Me.cmsPopup.Name = "ContextMenuStrip1"
		resources.ApplyResources(Me.cmsPopup, "cmsPopup")
		'
		'mnuAddType
		'
		Me.mnuAddType.Name = "mnuAddType"
		resources.ApplyResources(Me.mnuAddType, "mnuAddType")
		'
		'mnuAddNote
		'
		Me.mnuAddNote.Name = "mnuAddNote"
		resources.ApplyResources(Me.mnuAddNote, "mnuAddNote")
		'
		'mnuRemoveNote
		'
		Me.mnuRemoveNote.Name = "mnuRemoveNote"
		resources.ApplyResources(Me.mnuRemoveNote, "mnuRemoveNote")
		'
		'tsp1
		'
		Me.tsp1.Name = "tsp1"
		resources.ApplyResources(Me.tsp1, "tsp1")
		'
		'mnuForward
		'
		Me.mnuForward.Name = "mnuForward"
		resources.ApplyResources(Me.mnuForward, "mnuForward")
		'
		'mnuBackward
		'
		Me.mnuBackward.Name = "mnuBackward"
		resources.ApplyResources(Me.mnuBackward, "mnuBackward")
		'
		'ToolTip1
		'
		'
		'btnResetFile
		'
		resources.ApplyResources(Me.btnResetFile, "btnResetFile")
		Me.btnResetFile.Name = "btnResetFile"
		Me.ToolTip1.SetToolTip(Me.btnResetFile, resources.GetString("btnResetFile.ToolTip"))
		Me.btnResetFile.UseVisualStyleBackColor = True
		'
		'cmsTools
		'
		Me.cmsTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExport, Me.mnuImport})
		Me.cmsTools.Name = "cmsTools"
		resources.ApplyResources(Me.cmsTools, "cmsTools")
		'
		'mnuExport
		'
		Me.mnuExport.Name = "mnuExport"
		resources.ApplyResources(Me.mnuExport, "mnuExport")
		'
		'mnuImport
		'
		Me.mnuImport.Name = "mnuImport"
		resources.ApplyResources(Me.mnuImport, "mnuImport")
		'
		'sbtnOptimization
		'
		resources.ApplyResources(Me.sbtnOptimization, "sbtnOptimization")
		Me.sbtnOptimization.ContextMenuStrip = Me.cmsTools
		Me.sbtnOptimization.Name = "sbtnOptimization"
		Me.sbtnOptimization.UseVisualStyleBackColor = True
		'
		'mnuAddCurrentFile
		'
		Me.mnuAddCurrentFile.Name = "mnuAddCurrentFile"
		resources.ApplyResources(Me.mnuAddCurrentFile, "mnuAddCurrentFile")
		'
		'frmMyLifeFilesSetting
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.Controls.Add(Me.sbtnOptimization)
		Me.Controls.Add(Me.btnResetFile)
		Me.Controls.Add(Me.trvFiles)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.GroupBox1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmMyLifeFilesSetting"
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		CType(Me.FrmRegBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
		Me.cmsPopup.ResumeLayout(False)
		Me.cmsTools.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

    Friend WithEvents FrmRegBindingSource As BindingSource
    Friend WithEvents trvFiles As TreeView
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnMemberFilePath As Button
    Friend WithEvents txtMemberPath As TextBox
    Friend WithEvents txtTitle1 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents btnCancel As Button
    Friend WithEvents cmsPopup As ContextMenuStrip
    Friend WithEvents mnuAddNote As ToolStripMenuItem
    Friend WithEvents mnuRemoveNote As ToolStripMenuItem
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents mnuAddType As ToolStripMenuItem
    Friend WithEvents lblTip As Label
	Friend WithEvents btnResetFile As Button
	Friend WithEvents chbOpenAll As CheckBox
	Friend WithEvents cmsTools As ContextMenuStrip
	Friend WithEvents mnuExport As ToolStripMenuItem
	Friend WithEvents mnuImport As ToolStripMenuItem
	Friend WithEvents sbtnOptimization As Global.SplitButton.SplitButton
	Friend WithEvents tsp1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents mnuForward As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuBackward As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuAddCurrentFile As System.Windows.Forms.ToolStripMenuItem

End Class
