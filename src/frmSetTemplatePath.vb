Imports melvavan.PowerToolCenter
Imports Microsoft.Office.Interop
Imports melvavan.GlobalVariable

''' <summary>
''' Nothing is saved until OK is pressed, and each valid folder is written to the registry on its
''' own.
''' </summary>
Public Class frmSetTemplatePath
    ''' <summary>
    ''' Its Version string picks the Office version subkey in both registry paths.
    ''' </summary>
    Dim wordApp As Word.Application = Globals.ThisAddIn.Application

    Private Sub btnPath1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPath1.Click
        Dim stPath As String
        ' The current box text is passed as the starting folder, and an empty result leaves the
        ' box as it was.
        stPath = CommonFunctions.GetFilePath(txtUserPath.Text, AddinCommon.CommonModule.GetLocalizedResource("选择个人公用模板路径"), True)
        If stPath <> "" Then
            txtUserPath.Text = stPath
        End If
    End Sub

    Private Sub btnPath2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPath2.Click
        Dim stPath As String
        stPath = CommonFunctions.GetFilePath(txtGroupPath.Text, AddinCommon.CommonModule.GetLocalizedResource("选择共享公用模板路径"), True)
        If stPath <> "" Then
            txtGroupPath.Text = stPath
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Set when any non-empty box names a missing folder, which keeps the dialog open, though a
        ' valid path in the other box is still saved.
        Dim blhasErr As Boolean = False
        If My.Computer.FileSystem.DirectoryExists(txtUserPath.Text.Trim) = True Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Office\" & wordApp.Version & "\Word\Options\Paths", "User Templates", txtUserPath.Text.Trim)
        Else
            ' A blank box is skipped silently, so clearing it never removes a stored path.
            If txtUserPath.Text.Trim <> "" Then
                blhasErr = True
                Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource("个人模板路径输入错误！"), MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
            End If

        End If
        If My.Computer.FileSystem.DirectoryExists(txtGroupPath.Text.Trim) = True Then
            ' Written beside the personal path, as Word's workgroup templates path.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Office\" & wordApp.Version & "\Word\Options\Paths", "Workgroup Templates", txtGroupPath.Text.Trim)
        Else
            If txtGroupPath.Text.Trim <> "" Then
                blhasErr = True
                Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource("共享模板路径输入错误！"), MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
            End If

        End If
        If blhasErr = False Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Also raised by Esc, as this button is the CancelButton.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

End Class
