<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRemove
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRemove))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ckbSmartArt = New System.Windows.Forms.CheckBox()
        Me.ckbShape = New System.Windows.Forms.CheckBox()
        Me.ckbImage = New System.Windows.Forms.CheckBox()
        Me.ckbChat = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ckbHyperLink = New System.Windows.Forms.CheckBox()
        Me.ckbTextEffect = New System.Windows.Forms.CheckBox()
        Me.ckbNullTextBox = New System.Windows.Forms.CheckBox()
        Me.ckbTextBox = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ckbLinkFiles = New System.Windows.Forms.CheckBox()
        Me.ckbEmbeFiles = New System.Windows.Forms.CheckBox()
        Me.ckbControl = New System.Windows.Forms.CheckBox()
        Me.rbtnSelectedSheets = New System.Windows.Forms.RadioButton()
        Me.rbtnSheets = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ckbSmartArt)
        Me.GroupBox1.Controls.Add(Me.ckbShape)
        Me.GroupBox1.Controls.Add(Me.ckbImage)
        Me.GroupBox1.Controls.Add(Me.ckbChat)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'ckbSmartArt
        '
        resources.ApplyResources(Me.ckbSmartArt, "ckbSmartArt")
        Me.ckbSmartArt.Name = "ckbSmartArt"
        Me.ckbSmartArt.UseVisualStyleBackColor = True
        '
        'ckbShape
        '
        resources.ApplyResources(Me.ckbShape, "ckbShape")
        Me.ckbShape.Name = "ckbShape"
        Me.ckbShape.UseVisualStyleBackColor = True
        '
        'ckbImage
        '
        resources.ApplyResources(Me.ckbImage, "ckbImage")
        Me.ckbImage.Name = "ckbImage"
        Me.ckbImage.UseVisualStyleBackColor = True
        '
        'ckbChat
        '
        resources.ApplyResources(Me.ckbChat, "ckbChat")
        Me.ckbChat.Name = "ckbChat"
        Me.ckbChat.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ckbHyperLink)
        Me.GroupBox2.Controls.Add(Me.ckbTextEffect)
        Me.GroupBox2.Controls.Add(Me.ckbNullTextBox)
        Me.GroupBox2.Controls.Add(Me.ckbTextBox)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'ckbHyperLink
        '
        resources.ApplyResources(Me.ckbHyperLink, "ckbHyperLink")
        Me.ckbHyperLink.Name = "ckbHyperLink"
        Me.ckbHyperLink.UseVisualStyleBackColor = True
        '
        'ckbTextEffect
        '
        resources.ApplyResources(Me.ckbTextEffect, "ckbTextEffect")
        Me.ckbTextEffect.Name = "ckbTextEffect"
        Me.ckbTextEffect.UseVisualStyleBackColor = True
        '
        'ckbNullTextBox
        '
        resources.ApplyResources(Me.ckbNullTextBox, "ckbNullTextBox")
        Me.ckbNullTextBox.Checked = True
        Me.ckbNullTextBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckbNullTextBox.ForeColor = System.Drawing.Color.Blue
        Me.ckbNullTextBox.Name = "ckbNullTextBox"
        Me.ckbNullTextBox.UseVisualStyleBackColor = True
        '
        'ckbTextBox
        '
        resources.ApplyResources(Me.ckbTextBox, "ckbTextBox")
        Me.ckbTextBox.Name = "ckbTextBox"
        Me.ckbTextBox.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ckbLinkFiles)
        Me.GroupBox3.Controls.Add(Me.ckbEmbeFiles)
        Me.GroupBox3.Controls.Add(Me.ckbControl)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'ckbLinkFiles
        '
        resources.ApplyResources(Me.ckbLinkFiles, "ckbLinkFiles")
        Me.ckbLinkFiles.Name = "ckbLinkFiles"
        Me.ckbLinkFiles.UseVisualStyleBackColor = True
        '
        'ckbEmbeFiles
        '
        resources.ApplyResources(Me.ckbEmbeFiles, "ckbEmbeFiles")
        Me.ckbEmbeFiles.Name = "ckbEmbeFiles"
        Me.ckbEmbeFiles.UseVisualStyleBackColor = True
        '
        'ckbControl
        '
        resources.ApplyResources(Me.ckbControl, "ckbControl")
        Me.ckbControl.Name = "ckbControl"
        Me.ckbControl.UseVisualStyleBackColor = True
        '
        'rbtnSelectedSheets
        '
        resources.ApplyResources(Me.rbtnSelectedSheets, "rbtnSelectedSheets")
        Me.rbtnSelectedSheets.Name = "rbtnSelectedSheets"
        Me.rbtnSelectedSheets.UseVisualStyleBackColor = True
        '
        'rbtnSheets
        '
        resources.ApplyResources(Me.rbtnSheets, "rbtnSheets")
        Me.rbtnSheets.Checked = True
        Me.rbtnSheets.Name = "rbtnSheets"
        Me.rbtnSheets.TabStop = True
        Me.rbtnSheets.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.rbtnSheets)
        Me.GroupBox4.Controls.Add(Me.rbtnSelectedSheets)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'frmRemove
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRemove"
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ckbSmartArt As System.Windows.Forms.CheckBox
    Friend WithEvents ckbShape As System.Windows.Forms.CheckBox
    Friend WithEvents ckbImage As System.Windows.Forms.CheckBox
    Friend WithEvents ckbChat As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ckbTextEffect As System.Windows.Forms.CheckBox
    Friend WithEvents ckbNullTextBox As System.Windows.Forms.CheckBox
    Friend WithEvents ckbTextBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ckbLinkFiles As System.Windows.Forms.CheckBox
    Friend WithEvents ckbEmbeFiles As System.Windows.Forms.CheckBox
    Friend WithEvents ckbControl As System.Windows.Forms.CheckBox
    Friend WithEvents rbtnSelectedSheets As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnSheets As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents ckbHyperLink As System.Windows.Forms.CheckBox
End Class
