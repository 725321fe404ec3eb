<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutoPaste
    Inherits WindowWrapper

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAutoPaste))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.gpAutoPaste = New System.Windows.Forms.GroupBox()
        Me.cobHyper = New System.Windows.Forms.ComboBox()
        Me.cobFindStyle = New System.Windows.Forms.ComboBox()
        Me.pgb1 = New System.Windows.Forms.ProgressBar()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ckb7 = New System.Windows.Forms.CheckBox()
        Me.ckb6 = New System.Windows.Forms.CheckBox()
        Me.ckb5 = New System.Windows.Forms.CheckBox()
        Me.ckb4 = New System.Windows.Forms.CheckBox()
        Me.ckb3 = New System.Windows.Forms.CheckBox()
        Me.ckb2 = New System.Windows.Forms.CheckBox()
        Me.ckb1 = New System.Windows.Forms.CheckBox()
        Me.optGraph = New System.Windows.Forms.RadioButton()
        Me.optText = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.gpAutoPaste.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabStop = False
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'gpAutoPaste
        '
        Me.gpAutoPaste.Controls.Add(Me.cobHyper)
        Me.gpAutoPaste.Controls.Add(Me.cobFindStyle)
        Me.gpAutoPaste.Controls.Add(Me.pgb1)
        Me.gpAutoPaste.Controls.Add(Me.Label2)
        Me.gpAutoPaste.Controls.Add(Me.ckb7)
        Me.gpAutoPaste.Controls.Add(Me.ckb6)
        Me.gpAutoPaste.Controls.Add(Me.ckb5)
        Me.gpAutoPaste.Controls.Add(Me.ckb4)
        Me.gpAutoPaste.Controls.Add(Me.ckb3)
        Me.gpAutoPaste.Controls.Add(Me.ckb2)
        Me.gpAutoPaste.Controls.Add(Me.ckb1)
        Me.gpAutoPaste.Controls.Add(Me.optGraph)
        Me.gpAutoPaste.Controls.Add(Me.optText)
        resources.ApplyResources(Me.gpAutoPaste, "gpAutoPaste")
        Me.gpAutoPaste.Name = "gpAutoPaste"
        Me.gpAutoPaste.TabStop = False
        '
        'cobHyper
        '
        Me.cobHyper.DropDownHeight = 250
        Me.cobHyper.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cobHyper.DropDownWidth = 160
        resources.ApplyResources(Me.cobHyper, "cobHyper")
        Me.cobHyper.FormattingEnabled = True
        Me.cobHyper.Items.AddRange(New Object() {resources.GetString("cobHyper.Items"), resources.GetString("cobHyper.Items1"), resources.GetString("cobHyper.Items2")})
        Me.cobHyper.Name = "cobHyper"
        '
        'cobFindStyle
        '
        Me.cobFindStyle.DropDownHeight = 250
        Me.cobFindStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cobFindStyle.DropDownWidth = 160
        resources.ApplyResources(Me.cobFindStyle, "cobFindStyle")
        Me.cobFindStyle.FormattingEnabled = True
        Me.cobFindStyle.Name = "cobFindStyle"
        '
        'pgb1
        '
        resources.ApplyResources(Me.pgb1, "pgb1")
        Me.pgb1.Maximum = 8
        Me.pgb1.Name = "pgb1"
        Me.pgb1.Step = 1
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Gray
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'ckb7
        '
        resources.ApplyResources(Me.ckb7, "ckb7")
        Me.ckb7.Name = "ckb7"
        Me.ckb7.TabStop = False
        Me.ckb7.UseVisualStyleBackColor = True
        '
        'ckb6
        '
        resources.ApplyResources(Me.ckb6, "ckb6")
        Me.ckb6.Checked = True
        Me.ckb6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckb6.Name = "ckb6"
        Me.ckb6.TabStop = False
        Me.ckb6.UseVisualStyleBackColor = True
        '
        'ckb5
        '
        resources.ApplyResources(Me.ckb5, "ckb5")
        Me.ckb5.Name = "ckb5"
        Me.ckb5.TabStop = False
        Me.ckb5.UseVisualStyleBackColor = True
        '
        'ckb4
        '
        resources.ApplyResources(Me.ckb4, "ckb4")
        Me.ckb4.Checked = True
        Me.ckb4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckb4.Name = "ckb4"
        Me.ckb4.TabStop = False
        Me.ckb4.UseVisualStyleBackColor = True
        '
        'ckb3
        '
        resources.ApplyResources(Me.ckb3, "ckb3")
        Me.ckb3.Checked = True
        Me.ckb3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckb3.Name = "ckb3"
        Me.ckb3.TabStop = False
        Me.ckb3.UseVisualStyleBackColor = True
        '
        'ckb2
        '
        resources.ApplyResources(Me.ckb2, "ckb2")
        Me.ckb2.Name = "ckb2"
        Me.ckb2.TabStop = False
        Me.ckb2.UseVisualStyleBackColor = True
        '
        'ckb1
        '
        resources.ApplyResources(Me.ckb1, "ckb1")
        Me.ckb1.Checked = True
        Me.ckb1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckb1.Name = "ckb1"
        Me.ckb1.TabStop = False
        Me.ckb1.UseVisualStyleBackColor = True
        '
        'optGraph
        '
        resources.ApplyResources(Me.optGraph, "optGraph")
        Me.optGraph.Name = "optGraph"
        Me.optGraph.UseVisualStyleBackColor = True
        '
        'optText
        '
        resources.ApplyResources(Me.optText, "optText")
        Me.optText.Checked = True
        Me.optText.Name = "optText"
        Me.optText.TabStop = True
        Me.optText.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Maroon
        Me.Label1.Name = "Label1"
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label3)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'frmAutoPaste
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.gpAutoPaste)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAutoPaste"
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.gpAutoPaste.ResumeLayout(False)
        Me.gpAutoPaste.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents gpAutoPaste As System.Windows.Forms.GroupBox
    Friend WithEvents ckb4 As System.Windows.Forms.CheckBox
    Friend WithEvents ckb3 As System.Windows.Forms.CheckBox
    Friend WithEvents ckb2 As System.Windows.Forms.CheckBox
    Friend WithEvents ckb1 As System.Windows.Forms.CheckBox
    Friend WithEvents optGraph As System.Windows.Forms.RadioButton
    Friend WithEvents optText As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ckb5 As System.Windows.Forms.CheckBox
    Friend WithEvents ckb7 As System.Windows.Forms.CheckBox
    Friend WithEvents ckb6 As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pgb1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cobFindStyle As System.Windows.Forms.ComboBox
    Friend WithEvents cobHyper As System.Windows.Forms.ComboBox
End Class
