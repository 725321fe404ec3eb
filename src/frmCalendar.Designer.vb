<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalendar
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCalendar))
    Me.chbAge = New System.Windows.Forms.CheckBox
    Me.mtbAge = New System.Windows.Forms.MaskedTextBox
    Me.Label1 = New System.Windows.Forms.Label
    Me.mtbStart = New System.Windows.Forms.MaskedTextBox
    Me.Label2 = New System.Windows.Forms.Label
    Me.mtbEnd = New System.Windows.Forms.MaskedTextBox
    Me.Label3 = New System.Windows.Forms.Label
    Me.btnOK = New System.Windows.Forms.Button
    Me.btnCancel = New System.Windows.Forms.Button
    Me.Label4 = New System.Windows.Forms.Label
    Me.GroupBox1 = New System.Windows.Forms.GroupBox
    Me.GroupBox2 = New System.Windows.Forms.GroupBox
    Me.rbtnPDF = New System.Windows.Forms.RadioButton
    Me.rbtnWord = New System.Windows.Forms.RadioButton
    Me.GroupBox1.SuspendLayout()
    Me.GroupBox2.SuspendLayout()
    Me.SuspendLayout()
    '
    'chbAge
    '
    resources.ApplyResources(Me.chbAge, "chbAge")
    Me.chbAge.Checked = True
    Me.chbAge.CheckState = System.Windows.Forms.CheckState.Checked
    Me.chbAge.ImageKey = My.Resources.String1
    Me.chbAge.Name = "chbAge"
    Me.chbAge.UseVisualStyleBackColor = True
    '
    'mtbAge
    '
    resources.ApplyResources(Me.mtbAge, "mtbAge")
    Me.mtbAge.Name = "mtbAge"
    Me.mtbAge.Text = My.Resources.String1
    '
    'Label1
    '
    resources.ApplyResources(Me.Label1, "Label1")
    Me.Label1.ImageKey = My.Resources.String1
    Me.Label1.Name = "Label1"
    '
    'mtbStart
    '
    resources.ApplyResources(Me.mtbStart, "mtbStart")
    Me.mtbStart.Name = "mtbStart"
    Me.mtbStart.Text = My.Resources.String1
    '
    'Label2
    '
    resources.ApplyResources(Me.Label2, "Label2")
    Me.Label2.ImageKey = My.Resources.String1
    Me.Label2.Name = "Label2"
    '
    'mtbEnd
    '
    resources.ApplyResources(Me.mtbEnd, "mtbEnd")
    Me.mtbEnd.Name = "mtbEnd"
    Me.mtbEnd.Text = My.Resources.String1
    '
    'Label3
    '
    resources.ApplyResources(Me.Label3, "Label3")
    Me.Label3.ImageKey = My.Resources.String1
    Me.Label3.Name = "Label3"
    '
    'btnOK
    '
    resources.ApplyResources(Me.btnOK, "btnOK")
    Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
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
    Me.btnCancel.TabStop = False
    Me.btnCancel.UseVisualStyleBackColor = True
    '
    'Label4
    '
    resources.ApplyResources(Me.Label4, "Label4")
    Me.Label4.ImageKey = My.Resources.String1
    Me.Label4.Name = "Label4"
    '
    'GroupBox1
    '
    resources.ApplyResources(Me.GroupBox1, "GroupBox1")
    Me.GroupBox1.Controls.Add(Me.Label2)
    Me.GroupBox1.Controls.Add(Me.Label1)
    Me.GroupBox1.Controls.Add(Me.mtbStart)
    Me.GroupBox1.Controls.Add(Me.mtbEnd)
    Me.GroupBox1.Controls.Add(Me.Label3)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.TabStop = False
    '
    'GroupBox2
    '
    resources.ApplyResources(Me.GroupBox2, "GroupBox2")
    Me.GroupBox2.Controls.Add(Me.rbtnPDF)
    Me.GroupBox2.Controls.Add(Me.rbtnWord)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.TabStop = False
    '
    'rbtnPDF
    '
    resources.ApplyResources(Me.rbtnPDF, "rbtnPDF")
    Me.rbtnPDF.Checked = True
    Me.rbtnPDF.ImageKey = My.Resources.String1
    Me.rbtnPDF.Name = "rbtnPDF"
    Me.rbtnPDF.TabStop = True
    Me.rbtnPDF.UseVisualStyleBackColor = True
    '
    'rbtnWord
    '
    resources.ApplyResources(Me.rbtnWord, "rbtnWord")
    Me.rbtnWord.ImageKey = My.Resources.String1
    Me.rbtnWord.Name = "rbtnWord"
    Me.rbtnWord.UseVisualStyleBackColor = True
    '
    'frmCalendar
    '
    Me.AcceptButton = Me.btnOK
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.CancelButton = Me.btnCancel
    Me.Controls.Add(Me.GroupBox2)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.mtbAge)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.btnOK)
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.chbAge)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmCalendar"
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox2.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

    End Sub
    Friend WithEvents chbAge As System.Windows.Forms.CheckBox
    Friend WithEvents mtbAge As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents mtbStart As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents mtbEnd As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnPDF As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnWord As System.Windows.Forms.RadioButton
End Class
