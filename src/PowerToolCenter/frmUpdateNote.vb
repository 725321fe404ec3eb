' Asks in a fixed-size window whether to install a new version. The caller sets NewVersion, shows
' the form modally and reads DialogResult, which each button sets to Yes or No before closing the
' form.
Imports melvavan

Namespace Global.PowerToolCenter

    ''' <summary>Tells the user of a new version and asks whether to update: Yes or No.</summary>
    Public Class frmUpdateNote
        Inherits melvavan.WindowWrapper

        ''' <summary>
        ''' Fixed at 300 by 40 without auto-size, so the text wraps and a longer note is cut off.
        ''' </summary>
        Private ReadOnly lblNote As New System.Windows.Forms.Label With {.Location = New System.Drawing.Point(12, 12), .Size = New System.Drawing.Size(300, 40)}
        Private ReadOnly btnYes As New System.Windows.Forms.Button With {.Text = "更新", .DialogResult = System.Windows.Forms.DialogResult.Yes, .Location = New System.Drawing.Point(140, 60)}
        ''' <summary>
        ''' Esc also gives No, while closing by the title bar gives Cancel, so a caller that tests
        ''' only for Yes treats both as a refusal.
        ''' </summary>
        Private ReadOnly btnNo As New System.Windows.Forms.Button With {.Text = "取消", .DialogResult = System.Windows.Forms.DialogResult.No, .Location = New System.Drawing.Point(230, 60)}

        Public Sub New()
            Text = Globals.ThisAddIn.GetMsgTitle()
            ClientSize = New System.Drawing.Size(324, 96)
            FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            Controls.AddRange(New System.Windows.Forms.Control() {lblNote, btnYes, btnNo})
            AcceptButton = btnYes
            CancelButton = btnNo
        End Sub

        ''' <summary>The new version, as the update check words it.</summary>
        Public Property NewVersion As String
            Get
                ' The text lives only in the label, so the property can be set before or after the
                ' form is shown.
                Return lblNote.Text
            End Get
            Set(ByVal value As String)
                lblNote.Text = value
            End Set
        End Property

    End Class

End Namespace
