''' <summary>
''' Asks whether to update a stored path, a tag, or both, and lets the user edit the tag. The caller
''' can set FileTag before showing the dialog. OK copies both check states into UpdatePath and
''' UpdateTag and closes with an OK result, so read those flags after OK.
''' </summary>
Public Class frmUpdateCustomFile
    ''' <summary>
    ''' Both flags keep their default False, or whatever the caller set, until OK copies the check
    ''' boxes into them.
    ''' </summary>
    Private m_UpdatePath As Boolean
    Private m_UpdateTag As Boolean

    Public Property UpdatePath() As Boolean
        Get
            Return m_UpdatePath
        End Get
        Set(ByVal value As Boolean)
            m_UpdatePath = value
        End Set
    End Property

    Public Property UpdateTag() As Boolean
        Get
            Return m_UpdateTag
        End Get
        Set(ByVal value As Boolean)
            m_UpdateTag = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the text box directly, so a tag set beforehand is what the user edits, and
    ''' reading it after Cancel still returns any typed text.
    ''' </summary>
    Public Property FileTag() As String
        Get
            Return txtTag.Text
        End Get
        Set(ByVal value As String)
            txtTag.Text = value
        End Set
    End Property

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        UpdatePath = chbUpdatePath.Checked
        UpdateTag = chbUpdateTag.Checked
        FileTag = txtTag.Text
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Unchecking disables the tag box so it can't be edited; checking enables it again with its
    ''' text selected.
    ''' </summary>
    Private Sub chbUpdateTag_CheckedChanged(sender As Object, e As EventArgs) Handles chbUpdateTag.CheckedChanged
        txtTag.SelectAll()
        txtTag.Enabled = chbUpdateTag.Checked
        txtTag.Focus()
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Private Sub frmUpdateCustomFile_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        txtTag.SelectAll()
        txtTag.Focus()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
