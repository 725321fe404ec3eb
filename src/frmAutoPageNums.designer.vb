<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutoPageNums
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAutoPageNums))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.nudEnd1 = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.nudStart1 = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cobStyle1 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chbNotNumsFirst = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nudEnd2 = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.nudStart2 = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cobStyle2 = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.nudEnd3 = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.nudStart3 = New System.Windows.Forms.NumericUpDown()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cobStyle3 = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnSet = New System.Windows.Forms.Button()
        Me.lblJO1 = New System.Windows.Forms.Label()
        Me.chbJO1 = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.rbtnRight = New System.Windows.Forms.RadioButton()
        Me.rbtnCenter = New System.Windows.Forms.RadioButton()
        Me.rbtnLeft = New System.Windows.Forms.RadioButton()
        Me.btnFont = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnClearAll = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.nudEnd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.nudEnd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStart2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.nudEnd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStart3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.nudEnd1)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.nudStart1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cobStyle1)
        Me.GroupBox1.Controls.Add(Me.Label3)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'nudEnd1
        '
        resources.ApplyResources(Me.nudEnd1, "nudEnd1")
        Me.nudEnd1.Name = "nudEnd1"
        Me.nudEnd1.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'nudStart1
        '
        resources.ApplyResources(Me.nudStart1, "nudStart1")
        Me.nudStart1.Name = "nudStart1"
        Me.nudStart1.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'cobStyle1
        '
        Me.cobStyle1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cobStyle1, "cobStyle1")
        Me.cobStyle1.FormattingEnabled = True
        Me.cobStyle1.Items.AddRange(New Object() {resources.GetString("cobStyle1.Items"), resources.GetString("cobStyle1.Items1"), resources.GetString("cobStyle1.Items2"), resources.GetString("cobStyle1.Items3"), resources.GetString("cobStyle1.Items4"), resources.GetString("cobStyle1.Items5")})
        Me.cobStyle1.Name = "cobStyle1"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'chbNotNumsFirst
        '
        resources.ApplyResources(Me.chbNotNumsFirst, "chbNotNumsFirst")
        Me.chbNotNumsFirst.Checked = True
        Me.chbNotNumsFirst.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbNotNumsFirst.Name = "chbNotNumsFirst"
        Me.chbNotNumsFirst.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.nudEnd2)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.nudStart2)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.cobStyle2)
        Me.GroupBox2.Controls.Add(Me.Label8)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'nudEnd2
        '
        resources.ApplyResources(Me.nudEnd2, "nudEnd2")
        Me.nudEnd2.Name = "nudEnd2"
        Me.nudEnd2.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'nudStart2
        '
        resources.ApplyResources(Me.nudStart2, "nudStart2")
        Me.nudStart2.Name = "nudStart2"
        Me.nudStart2.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'cobStyle2
        '
        Me.cobStyle2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cobStyle2, "cobStyle2")
        Me.cobStyle2.FormattingEnabled = True
        Me.cobStyle2.Items.AddRange(New Object() {resources.GetString("cobStyle2.Items"), resources.GetString("cobStyle2.Items1"), resources.GetString("cobStyle2.Items2"), resources.GetString("cobStyle2.Items3"), resources.GetString("cobStyle2.Items4"), resources.GetString("cobStyle2.Items5")})
        Me.cobStyle2.Name = "cobStyle2"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.nudEnd3)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.nudStart3)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.cobStyle3)
        Me.GroupBox3.Controls.Add(Me.Label12)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'nudEnd3
        '
        resources.ApplyResources(Me.nudEnd3, "nudEnd3")
        Me.nudEnd3.Name = "nudEnd3"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'nudStart3
        '
        resources.ApplyResources(Me.nudStart3, "nudStart3")
        Me.nudStart3.Name = "nudStart3"
        Me.nudStart3.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'cobStyle3
        '
        Me.cobStyle3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cobStyle3, "cobStyle3")
        Me.cobStyle3.FormattingEnabled = True
        Me.cobStyle3.Items.AddRange(New Object() {resources.GetString("cobStyle3.Items"), resources.GetString("cobStyle3.Items1"), resources.GetString("cobStyle3.Items2"), resources.GetString("cobStyle3.Items3"), resources.GetString("cobStyle3.Items4"), resources.GetString("cobStyle3.Items5")})
        Me.cobStyle3.Name = "cobStyle3"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'btnExit
        '
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnExit, "btnExit")
        Me.btnExit.Name = "btnExit"
        Me.btnExit.TabStop = False
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnSet
        '
        resources.ApplyResources(Me.btnSet, "btnSet")
        Me.btnSet.Name = "btnSet"
        Me.btnSet.UseVisualStyleBackColor = True
        '
        'lblJO1
        '
        resources.ApplyResources(Me.lblJO1, "lblJO1")
        Me.lblJO1.Name = "lblJO1"
        '
        'chbJO1
        '
        resources.ApplyResources(Me.chbJO1, "chbJO1")
        Me.chbJO1.Name = "chbJO1"
        Me.chbJO1.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnFont)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'rbtnRight
        '
        resources.ApplyResources(Me.rbtnRight, "rbtnRight")
        Me.rbtnRight.Image = Global.melvavan.My.Resources.Resources.MiddleRight24
        Me.rbtnRight.Name = "rbtnRight"
        Me.ToolTip1.SetToolTip(Me.rbtnRight, resources.GetString("rbtnRight.ToolTip"))
        Me.rbtnRight.UseVisualStyleBackColor = True
        '
        'rbtnCenter
        '
        resources.ApplyResources(Me.rbtnCenter, "rbtnCenter")
        Me.rbtnCenter.Checked = True
        Me.rbtnCenter.Image = Global.melvavan.My.Resources.Resources.MiddleCenter24
        Me.rbtnCenter.Name = "rbtnCenter"
        Me.rbtnCenter.TabStop = True
        Me.ToolTip1.SetToolTip(Me.rbtnCenter, resources.GetString("rbtnCenter.ToolTip"))
        Me.rbtnCenter.UseVisualStyleBackColor = True
        '
        'rbtnLeft
        '
        resources.ApplyResources(Me.rbtnLeft, "rbtnLeft")
        Me.rbtnLeft.Image = Global.melvavan.My.Resources.Resources.MiddleLeft24
        Me.rbtnLeft.Name = "rbtnLeft"
        Me.ToolTip1.SetToolTip(Me.rbtnLeft, resources.GetString("rbtnLeft.ToolTip"))
        Me.rbtnLeft.UseVisualStyleBackColor = True
        '
        'btnFont
        '
        resources.ApplyResources(Me.btnFont, "btnFont")
        Me.btnFont.Name = "btnFont"
        Me.btnFont.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnFont, resources.GetString("btnFont.ToolTip"))
        Me.btnFont.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 300
        Me.ToolTip1.ReshowDelay = 100
        '
        'btnClearAll
        '
        resources.ApplyResources(Me.btnClearAll, "btnClearAll")
        Me.btnClearAll.Name = "btnClearAll"
        Me.btnClearAll.UseVisualStyleBackColor = True
        '
        'frmAutoPageNums
        '
        Me.AcceptButton = Me.btnSet
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnExit
        Me.Controls.Add(Me.rbtnRight)
        Me.Controls.Add(Me.rbtnCenter)
        Me.Controls.Add(Me.btnClearAll)
        Me.Controls.Add(Me.rbtnLeft)
        Me.Controls.Add(Me.btnSet)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.lblJO1)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.chbJO1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chbNotNumsFirst)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAutoPageNums"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.nudEnd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.nudEnd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStart2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.nudEnd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStart3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chbNotNumsFirst As System.Windows.Forms.CheckBox
    Friend WithEvents cobStyle1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nudEnd1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents nudStart1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudEnd2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents nudStart2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cobStyle2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents nudEnd3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents nudStart3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cobStyle3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnSet As System.Windows.Forms.Button
    Friend WithEvents lblJO1 As System.Windows.Forms.Label
    Friend WithEvents chbJO1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnFont As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnClearAll As System.Windows.Forms.Button
    Friend WithEvents rbtnRight As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnCenter As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnLeft As System.Windows.Forms.RadioButton
End Class
