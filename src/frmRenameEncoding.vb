Imports System.Windows.Forms
Imports melvavan.WirelessCommon

Public Class frmRenameEncoding
    Inherits WindowWrapper


    ''' <summary>
    ''' Must be set before the dialog is shown: the Shown handler calls IndexOf on it, so Nothing
    ''' would throw there.
    ''' </summary>
    Private _oldFileName As String

    Private _newFileName As String

    Public Property OldFileName() As String
        Get
            Return _oldFileName
        End Get
        Set(ByVal value As String)
            _oldFileName = value
        End Set
    End Property

    Public Property NewFileName() As String
        Get
            Return _newFileName
        End Get
        Set(ByVal value As String)
            _newFileName = value
        End Set
    End Property

    Sub New()
        InitializeComponent()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Validation runs on the trimmed text, which is the name stored; on failure the dialog stays
    ''' open, and setting DialogResult to OK closes a modal dialog.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If txtNewFileName.Text.Trim = "" Then
            MsgBox(AddinCommon.CommonModule.GetLocalizedResource("FileNameNotNull"), MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
            Return
        End If
        ' The name is rejected when CommonFunctions.IsValid returns False for the FileName
        ' pattern.
        If Not CommonFunctions.IsValid(CommonFunctions.RegexType.FileName, txtNewFileName.Text.Trim) Then
            MsgBox(AddinCommon.CommonModule.GetLocalizedResource("InvalidFileName"), MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
            Return
        End If
        _newFileName = txtNewFileName.Text.Trim
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub rbtnBig5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnBig5.CheckedChanged
        ' CheckedChanged also fires for the button that loses the check, so this guard lets only
        ' the newly chosen option write the text box.
        If rbtnBig5.Checked Then
            Dim tmp As Object = System.Text.Encoding.Default.GetBytes(_oldFileName)
            Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(950)
            ' The old name's default-code-page bytes are read as code page 950 and re-encoded into
            ' the default page, so characters that page lacks become replacement characters.
            Dim newByte As Object = System.Text.Encoding.Convert(enc, System.Text.Encoding.Default, tmp)
            txtNewFileName.Text = System.Text.Encoding.Default.GetString(newByte)
        End If
    End Sub

    Private Sub frmRenameEncoding_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' A percent sign suggests URL encoding, so UTF-8 becomes the default, e.g. "%E4%B8%AD.doc"
        ' decodes to "中.doc"; checking a button raises its CheckedChanged, which fills the text
        ' box.
        If _oldFileName.IndexOf("%") >= 0 Then
            rbtnUtf8.Checked = True
        Else
            rbtnBig5.Checked = True
        End If
    End Sub

    Private Sub rbtnGB3212_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnGB3212.CheckedChanged
        If rbtnGB3212.Checked Then
            txtNewFileName.Text = System.Web.HttpUtility.UrlDecode(_oldFileName, System.Text.Encoding.GetEncoding("GB2312"))
        End If
    End Sub

    Private Sub rbtnUtf8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnUtf8.CheckedChanged
        If rbtnUtf8.Checked Then
            txtNewFileName.Text = System.Web.HttpUtility.UrlDecode(_oldFileName, System.Text.Encoding.UTF8)
        End If
    End Sub
End Class
