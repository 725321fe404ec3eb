<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectionOption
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectionOption))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.palPage = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.nudEnd = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nudStart = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rbtnAllPage = New System.Windows.Forms.RadioButton()
        Me.rbtnSetPage = New System.Windows.Forms.RadioButton()
        Me.rbtnCurPage = New System.Windows.Forms.RadioButton()
        Me.gpbZoom = New System.Windows.Forms.GroupBox()
        Me.nudWidth = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.nudHeight = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chbLock = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.palPage.SuspendLayout()
        CType(Me.nudEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbZoom.SuspendLayout()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.palPage)
        Me.GroupBox1.Controls.Add(Me.rbtnAllPage)
        Me.GroupBox1.Controls.Add(Me.rbtnSetPage)
        Me.GroupBox1.Controls.Add(Me.rbtnCurPage)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'palPage
        '
        Me.palPage.Controls.Add(Me.Label3)
        Me.palPage.Controls.Add(Me.nudEnd)
        Me.palPage.Controls.Add(Me.Label2)
        Me.palPage.Controls.Add(Me.nudStart)
        Me.palPage.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.palPage, "palPage")
        Me.palPage.Name = "palPage"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'nudEnd
        '
        resources.ApplyResources(Me.nudEnd, "nudEnd")
        Me.nudEnd.Name = "nudEnd"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'nudStart
        '
        resources.ApplyResources(Me.nudStart, "nudStart")
        Me.nudStart.Name = "nudStart"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'rbtnAllPage
        '
        resources.ApplyResources(Me.rbtnAllPage, "rbtnAllPage")
        Me.rbtnAllPage.Name = "rbtnAllPage"
        Me.rbtnAllPage.UseVisualStyleBackColor = True
        '
        'rbtnSetPage
        '
        resources.ApplyResources(Me.rbtnSetPage, "rbtnSetPage")
        Me.rbtnSetPage.Name = "rbtnSetPage"
        Me.rbtnSetPage.UseVisualStyleBackColor = True
        '
        'rbtnCurPage
        '
        resources.ApplyResources(Me.rbtnCurPage, "rbtnCurPage")
        Me.rbtnCurPage.Checked = True
        Me.rbtnCurPage.Name = "rbtnCurPage"
        Me.rbtnCurPage.TabStop = True
        Me.rbtnCurPage.UseVisualStyleBackColor = True
        '
        'gpbZoom
        '
        Me.gpbZoom.Controls.Add(Me.nudWidth)
        Me.gpbZoom.Controls.Add(Me.Label7)
        Me.gpbZoom.Controls.Add(Me.nudHeight)
        Me.gpbZoom.Controls.Add(Me.Label6)
        Me.gpbZoom.Controls.Add(Me.chbLock)
        Me.gpbZoom.Controls.Add(Me.Label5)
        Me.gpbZoom.Controls.Add(Me.Label4)
        resources.ApplyResources(Me.gpbZoom, "gpbZoom")
        Me.gpbZoom.Name = "gpbZoom"
        Me.gpbZoom.TabStop = False
        '
        'nudWidth
        '
        resources.ApplyResources(Me.nudWidth, "nudWidth")
        Me.nudWidth.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.nudWidth.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudWidth.Name = "nudWidth"
        Me.nudWidth.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'nudHeight
        '
        resources.ApplyResources(Me.nudHeight, "nudHeight")
        Me.nudHeight.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.nudHeight.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudHeight.Name = "nudHeight"
        Me.nudHeight.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'chbLock
        '
        resources.ApplyResources(Me.chbLock, "chbLock")
        Me.chbLock.Checked = True
        Me.chbLock.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbLock.Name = "chbLock"
        Me.chbLock.UseVisualStyleBackColor = True
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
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
        'frmSelectionOption
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.gpbZoom)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectionOption"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.palPage.ResumeLayout(False)
        Me.palPage.PerformLayout()
        CType(Me.nudEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbZoom.ResumeLayout(False)
        Me.gpbZoom.PerformLayout()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents palPage As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents nudEnd As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudStart As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rbtnAllPage As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnSetPage As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnCurPage As System.Windows.Forms.RadioButton
    Friend WithEvents gpbZoom As System.Windows.Forms.GroupBox
    Friend WithEvents nudWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents chbLock As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
