''' <summary>
''' Holds the name under which the add-bookmark job marks the current editing position.
''' </summary>
Public Class frmAddQueryPosBookmark
    Inherits WindowWrapper

    Friend txtName As New System.Windows.Forms.TextBox

    Sub New()
        Controls.Add(txtName)
    End Sub
End Class
