<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditPos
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
        Me.lstEditPos = New System.Windows.Forms.ListBox
        Me.btnExit = New System.Windows.Forms.Button
        Me.lblEditPos = New System.Windows.Forms.Label
        Me.btnClearAll = New System.Windows.Forms.Button
        Me.btnClearSelection = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lstEditPos
        '
        Me.lstEditPos.FormattingEnabled = True
        Me.lstEditPos.ItemHeight = 19
        Me.lstEditPos.Location = New System.Drawing.Point(14, 45)
        Me.lstEditPos.Name = "lstEditPos"
        Me.lstEditPos.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstEditPos.Size = New System.Drawing.Size(163, 156)
        Me.lstEditPos.TabIndex = 0
        '
        'btnExit
        '
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.btnExit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnExit.Location = New System.Drawing.Point(101, 214)
        Me.btnExit.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(90, 33)
        Me.btnExit.TabIndex = 3
        Me.btnExit.Text = "取消"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'lblEditPos
        '
        Me.lblEditPos.AutoSize = True
        Me.lblEditPos.Location = New System.Drawing.Point(13, 13)
        Me.lblEditPos.Name = "lblEditPos"
        Me.lblEditPos.Size = New System.Drawing.Size(87, 19)
        Me.lblEditPos.TabIndex = 5
        Me.lblEditPos.Text = "选择书签："
        '
        'btnClearAll
        '
        Me.btnClearAll.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClearAll.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.btnClearAll.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnClearAll.Location = New System.Drawing.Point(191, 84)
        Me.btnClearAll.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnClearAll.Name = "btnClearAll"
        Me.btnClearAll.Size = New System.Drawing.Size(90, 33)
        Me.btnClearAll.TabIndex = 1
        Me.btnClearAll.Text = "全部清空"
        Me.btnClearAll.UseVisualStyleBackColor = True
        '
        'btnClearSelection
        '
        Me.btnClearSelection.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.btnClearSelection.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnClearSelection.Location = New System.Drawing.Point(191, 127)
        Me.btnClearSelection.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnClearSelection.Name = "btnClearSelection"
        Me.btnClearSelection.Size = New System.Drawing.Size(90, 33)
        Me.btnClearSelection.TabIndex = 2
        Me.btnClearSelection.Text = "清空所选"
        Me.btnClearSelection.UseVisualStyleBackColor = True
        '
        'frmEditPos
        '
        Me.AcceptButton = Me.btnExit
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnExit
        Me.ClientSize = New System.Drawing.Size(294, 261)
        Me.Controls.Add(Me.btnClearSelection)
        Me.Controls.Add(Me.btnClearAll)
        Me.Controls.Add(Me.lblEditPos)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.lstEditPos)
        Me.Font = New System.Drawing.Font("微软雅黑", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditPos"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "快速定位"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstEditPos As System.Windows.Forms.ListBox
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents lblEditPos As System.Windows.Forms.Label
    Friend WithEvents btnClearAll As System.Windows.Forms.Button
    Friend WithEvents btnClearSelection As System.Windows.Forms.Button
End Class
