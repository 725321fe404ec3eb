<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMergeDocument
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMergeDocument))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.mnuPopup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuSortByName = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSortByPath = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOrderByNameDesc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOrderByPathDesc = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnMemberFilePath = New System.Windows.Forms.Button()
        Me.pgb1 = New System.Windows.Forms.ProgressBar()
        Me.bwk1 = New System.ComponentModel.BackgroundWorker()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chbUseBookName = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lvFiles = New CXListView.CXListView()
        Me.colState = New System.Windows.Forms.ColumnHeader()
        Me.colName = New System.Windows.Forms.ColumnHeader()
        Me.colSlideCount = New System.Windows.Forms.ColumnHeader()
        Me.colFullName = New System.Windows.Forms.ColumnHeader()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chbShowFullName = New System.Windows.Forms.CheckBox()
        Me.chbKeepPageOption = New System.Windows.Forms.CheckBox()
        Me.chbAddFileName = New System.Windows.Forms.CheckBox()
        Me.chbAddOutline = New System.Windows.Forms.CheckBox()
        Me.mnuPopup.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'mnuPopup
        '
        Me.mnuPopup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSortByName, Me.mnuSortByPath, Me.ToolStripSeparator1, Me.mnuOrderByNameDesc, Me.mnuOrderByPathDesc})
        Me.mnuPopup.Name = "mnuPopup"
        resources.ApplyResources(Me.mnuPopup, "mnuPopup")
        '
        'mnuSortByName
        '
        Me.mnuSortByName.Name = "mnuSortByName"
        resources.ApplyResources(Me.mnuSortByName, "mnuSortByName")
        '
        'mnuSortByPath
        '
        Me.mnuSortByPath.Name = "mnuSortByPath"
        resources.ApplyResources(Me.mnuSortByPath, "mnuSortByPath")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'mnuOrderByNameDesc
        '
        Me.mnuOrderByNameDesc.Name = "mnuOrderByNameDesc"
        resources.ApplyResources(Me.mnuOrderByNameDesc, "mnuOrderByNameDesc")
        '
        'mnuOrderByPathDesc
        '
        Me.mnuOrderByPathDesc.Name = "mnuOrderByPathDesc"
        resources.ApplyResources(Me.mnuOrderByPathDesc, "mnuOrderByPathDesc")
        '
        'btnMemberFilePath
        '
        resources.ApplyResources(Me.btnMemberFilePath, "btnMemberFilePath")
        Me.btnMemberFilePath.Name = "btnMemberFilePath"
        Me.ToolTip1.SetToolTip(Me.btnMemberFilePath, resources.GetString("btnMemberFilePath.ToolTip"))
        Me.btnMemberFilePath.UseVisualStyleBackColor = True
        '
        'pgb1
        '
        resources.ApplyResources(Me.pgb1, "pgb1")
        Me.pgb1.Name = "pgb1"
        Me.pgb1.Step = 1
        '
        'bwk1
        '
        Me.bwk1.WorkerReportsProgress = True
        Me.bwk1.WorkerSupportsCancellation = True
        '
        'btnUp
        '
        resources.ApplyResources(Me.btnUp, "btnUp")
        Me.btnUp.Name = "btnUp"
        Me.ToolTip1.SetToolTip(Me.btnUp, resources.GetString("btnUp.ToolTip"))
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'btnDown
        '
        resources.ApplyResources(Me.btnDown, "btnDown")
        Me.btnDown.Name = "btnDown"
        Me.ToolTip1.SetToolTip(Me.btnDown, resources.GetString("btnDown.ToolTip"))
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        resources.ApplyResources(Me.btnRemove, "btnRemove")
        Me.btnRemove.Name = "btnRemove"
        Me.ToolTip1.SetToolTip(Me.btnRemove, resources.GetString("btnRemove.ToolTip"))
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'chbUseBookName
        '
        resources.ApplyResources(Me.chbUseBookName, "chbUseBookName")
        Me.chbUseBookName.Checked = True
        Me.chbUseBookName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbUseBookName.Name = "chbUseBookName"
        Me.chbUseBookName.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lvFiles)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'lvFiles
        '
        Me.lvFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colState, Me.colName, Me.colSlideCount, Me.colFullName})
        Me.lvFiles.ContextMenuStrip = Me.mnuPopup
        resources.ApplyResources(Me.lvFiles, "lvFiles")
        Me.lvFiles.FullRowSelect = True
        Me.lvFiles.HideSelection = False
        Me.lvFiles.MultiSelect = False
        Me.lvFiles.Name = "lvFiles"
        Me.lvFiles.OwnerDraw = True
        Me.lvFiles.ShowItemToolTips = True
        Me.lvFiles.UseCompatibleStateImageBehavior = False
        Me.lvFiles.View = System.Windows.Forms.View.Details
        '
        'colState
        '
        resources.ApplyResources(Me.colState, "colState")
        '
        'colName
        '
        resources.ApplyResources(Me.colName, "colName")
        '
        'colSlideCount
        '
        resources.ApplyResources(Me.colSlideCount, "colSlideCount")
        '
        'colFullName
        '
        resources.ApplyResources(Me.colFullName, "colFullName")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel1)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'chbShowFullName
        '
        resources.ApplyResources(Me.chbShowFullName, "chbShowFullName")
        Me.chbShowFullName.Name = "chbShowFullName"
        Me.chbShowFullName.UseVisualStyleBackColor = True
        '
        'chbKeepPageOption
        '
        resources.ApplyResources(Me.chbKeepPageOption, "chbKeepPageOption")
        Me.chbKeepPageOption.Checked = True
        Me.chbKeepPageOption.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbKeepPageOption.Name = "chbKeepPageOption"
        Me.chbKeepPageOption.UseVisualStyleBackColor = True
        '
        'chbAddFileName
        '
        resources.ApplyResources(Me.chbAddFileName, "chbAddFileName")
        Me.chbAddFileName.Name = "chbAddFileName"
        Me.chbAddFileName.UseVisualStyleBackColor = True
        '
        'chbAddOutline
        '
        resources.ApplyResources(Me.chbAddOutline, "chbAddOutline")
        Me.chbAddOutline.Name = "chbAddOutline"
        Me.chbAddOutline.UseVisualStyleBackColor = True
        '
        'frmMergeDocument
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.chbAddOutline)
        Me.Controls.Add(Me.chbAddFileName)
        Me.Controls.Add(Me.chbKeepPageOption)
        Me.Controls.Add(Me.chbShowFullName)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.chbUseBookName)
        Me.Controls.Add(Me.pgb1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnMemberFilePath)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMergeDocument"
        Me.ShowInTaskbar = False
        Me.mnuPopup.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents pgb1 As System.Windows.Forms.ProgressBar
    Friend WithEvents btnMemberFilePath As System.Windows.Forms.Button
    Friend WithEvents bwk1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents mnuPopup As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuSortByName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSortByPath As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOrderByNameDesc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOrderByPathDesc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents chbUseBookName As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chbShowFullName As System.Windows.Forms.CheckBox
    Friend WithEvents lvFiles As CXListView.CXListView
    Friend WithEvents colFullName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSlideCount As System.Windows.Forms.ColumnHeader
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colState As System.Windows.Forms.ColumnHeader
    Friend WithEvents chbKeepPageOption As System.Windows.Forms.CheckBox
    Friend WithEvents chbAddFileName As System.Windows.Forms.CheckBox
    Friend WithEvents chbAddOutline As System.Windows.Forms.CheckBox
End Class
