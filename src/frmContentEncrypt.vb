Imports Microsoft.Office.Interop

Public Class frmContentEncrypt
    Inherits WindowWrapper

    ''' <summary>
    ''' Marker placed between the ciphertext and its length so that encrypted text can be recognised
    ''' later; detection looks for its last occurrence in the text.
    ''' </summary>
    Const strSign As String = "WhjJK6XTVyQ78m4L49Nat3gwF"


    ''' <summary>
    ''' 0:加密,1:解密
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShowType As Integer = 0
    ''' <summary>
    ''' 被加密的文件名
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FileName As List(Of String)

    ''' <summary>
    ''' Backing field for CloseCurrent; nothing in this form reads it.
    ''' </summary>
    Private m_CloseCurrent As Boolean = False
    ''' <summary>
    ''' 是否关闭已打开文档
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CloseCurrent As Boolean
        Get
            Return m_CloseCurrent
        End Get
        Set(ByVal value As Boolean)
            m_CloseCurrent = value
        End Set
    End Property

    ''' <summary>
    ''' Cancel closes the dialog without touching the document.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' 确定按钮事件
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ConfirmButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Lets pending window messages run before the Word work below starts.
        Application.DoEvents()
        Dim sCurrentKey As String = txtPwd.Text.Trim
        If sCurrentKey.Length = 0 Then
            ' An empty password is replaced by a fixed built-in key, so encrypting and decrypting
            ' with a blank box still use the same key.
            sCurrentKey = "!@#$%^&*()-=[]{}\|abcdefghijklmnopqrstuvwxyz"
        End If
        '数据加密的时候要校验确认密码    数据解密时不需要    而且数据解密时没有确认密码文本框
        If (ShowType = 0 Or ShowType = 2) And sCurrentKey <> "" And Not chbActKey.Checked Then
            Dim sPassword As String = txtConfirm.Text.Trim
            If sPassword.CompareTo(txtPwd.Text.Trim) <> 0 Then
                Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource("StrConfirmPasswordFialed"), MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
                Exit Sub
            End If
        End If
        Dim lastParagraph As Boolean = False
        Dim startIndex As Integer
        Dim oValue As String
        ' If more than one character is selected, that text is used. Otherwise the whole paragraph
        ' holding the caret is used, and startIndex records where the chosen text begins.
        If Globals.ThisAddIn.Application.Selection.Characters.Count > 1 Then
            startIndex = Globals.ThisAddIn.Application.Selection.Start
            oValue = Globals.ThisAddIn.Application.Selection.Range.Text
        Else
            startIndex = Globals.ThisAddIn.Application.Selection.Paragraphs(1).Range.Start
            oValue = Globals.ThisAddIn.Application.Selection.Paragraphs(1).Range.Text
        End If
        ' The trailing paragraph mark is removed before the text is processed and remembered, so
        ' it can be added back after the replacement and the paragraph break survives.
        If oValue.Last = vbCr Then
            oValue = oValue.Substring(0, oValue.Length - 1)
            lastParagraph = True
        End If
        Select Case ShowType
            Case 0, 1
                '加密和解密适用
                Dim errorShown As Boolean = False
                ' isEnc records whether the text already carries the marker-and-length ending.
                ' notEncrypted records that decryption found nothing it could decrypt. errorShown
                ' keeps the dialog open after a reported error.
                Dim isEnc As Boolean = False
                Dim notEncrypted As Boolean = False
                Try
                    If oValue <> "" Then
                        Application.DoEvents()
                        Try
                            isEnc = False
                            Dim strValue As String = oValue
                            Dim encLen As String
                            Try
                                ' Text counts as encrypted only if the marker is present, the part
                                ' parsed after it is numeric, and the length relation holds. Any
                                ' exception thrown while parsing is caught and the text is treated
                                ' as plain.
                                If strValue.LastIndexOf(strSign) >= 0 Then
                                    encLen = strValue.Substring(strValue.LastIndexOf(strSign) + strSign.Length)
                                    If IsNumeric(encLen) Then
                                        If strValue.Length - encLen.Length = CLng(Integer.Parse(encLen)) + strSign.Length Then
                                            isEnc = True
                                        End If
                                    End If
                                End If
                            Catch ex As Exception
                                isEnc = False
                            End Try
                            ' Already-encrypted text is not encrypted a second time. In that case
                            ' nothing changes and the dialog still closes with OK.
                            If ShowType = 0 Then
                                If Not isEnc Then
                                    Dim iCount As Integer = 0
                                    ' The text is typed into an invisible scratch document so Word
                                    ' can report its line count. If reading the count fails, the
                                    ' count is 0 and encryption goes ahead.
                                    Dim tmpDoc As Word.Document = Globals.ThisAddIn.Application.Documents.Add(, , , False)
                                    tmpDoc.ActiveWindow.Selection.TypeText(strValue)
                                    Try
                                        iCount = tmpDoc.BuiltInDocumentProperties(Word.WdBuiltInProperty.wdPropertyLines).Value
                                    Catch ex As Exception
                                        iCount = 0
                                    End Try
                                    ' The scratch document is closed without saving.
                                    tmpDoc.Close(False)
                                    tmpDoc = Nothing
                                    ' Texts of more than ten lines are refused and left unchanged.
                                    If iCount > 10 Then
                                        Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource("StrEncrpytMaxLineErr"), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
                                    Else
                                        strValue = PowerToolCenter.Register.EncryptStringToString_Aes(strValue, sCurrentKey)
                                        ' Appends the marker and the ciphertext length. For
                                        ' example, a 24-character ciphertext ends with the marker
                                        ' followed by "24".
                                        strValue &= strSign & strValue.Length.ToString
                                        If lastParagraph Then strValue &= vbCr
                                        ' With an insertion point, the whole paragraph is replaced
                                        ' and the hidden setting is applied to it. The caret is
                                        ' then stepped right and back left around that change.
                                        If Globals.ThisAddIn.Application.Selection.Characters.Count = 1 Then
                                            Globals.ThisAddIn.Application.Selection.Paragraphs(1).Range.Text = strValue
                                            Globals.ThisAddIn.Application.Selection.MoveRight(Word.WdUnits.wdCharacter, 1)
                                            Globals.ThisAddIn.Application.Selection.Paragraphs(1).Range.Font.Hidden = chbHidden.Checked
                                            Globals.ThisAddIn.Application.Selection.MoveLeft(Word.WdUnits.wdCharacter, 1)
                                        Else
                                            Globals.ThisAddIn.Application.Selection.Range.Text = strValue
                                            ' Extends the selection over the inserted characters
                                            ' so the hidden setting covers exactly the new text.
                                            Globals.ThisAddIn.Application.Selection.MoveRight(Word.WdUnits.wdCharacter, strValue.Length, Word.WdMovementType.wdExtend)
                                            Globals.ThisAddIn.Application.Selection.Font.Hidden = chbHidden.Checked
                                        End If
                                    End If
                                End If
                            Else
                                If isEnc Then
                                    '解密
                                    strValue = strValue.Substring(0, strValue.LastIndexOf(strSign))
                                    strValue = PowerToolCenter.Register.DecryptStringFromString_Aes(strValue, sCurrentKey)
                                    If lastParagraph Then strValue &= vbCr
                                    If Globals.ThisAddIn.Application.Selection.Characters.Count = 1 Then
                                        Globals.ThisAddIn.Application.Selection.Paragraphs(1).Range.Text = strValue
                                        Globals.ThisAddIn.Application.Selection.MoveRight(Word.WdUnits.wdCharacter, 1)
                                        ' Decrypted text is always made visible again, whatever it
                                        ' was before.
                                        Globals.ThisAddIn.Application.Selection.Paragraphs(1).Range.Font.Hidden = False
                                        Globals.ThisAddIn.Application.Selection.MoveLeft(Word.WdUnits.wdCharacter, 1)
                                    Else
                                        Globals.ThisAddIn.Application.Selection.Range.Text = strValue
                                        Globals.ThisAddIn.Application.Selection.MoveRight(Word.WdUnits.wdCharacter, strValue.Length, Word.WdMovementType.wdExtend)
                                        Globals.ThisAddIn.Application.Selection.Font.Hidden = False
                                    End If
                                Else
                                    ' The text is not in encrypted form, so the tip below is shown
                                    ' and the document is left unchanged.
                                    notEncrypted = True
                                End If
                            End If

                        Catch et As Exception
                            ' The error is reported, and errorShown keeps the dialog open so the user
                            ' can try another password.
                            Dialogs.CenteredDialog.CenteredMsgBox(et.Message, MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
                            errorShown = True
                        End Try
                    End If
                    If notEncrypted And ShowType = 1 Then
                        Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource("StrDecodeTips"), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
                    End If
                Catch ex As Exception
                    Dialogs.CenteredDialog.CenteredMsgBox(ex.Message, MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
                Finally
                    ' Unless an error was reported, the dialog closes with OK. This includes the
                    ' case where the chosen text was empty and nothing was done.
                    If Not errorShown Then
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()
                    End If
                End Try
            ' This mode only runs the confirmation check above; this branch sets no DialogResult
            ' and does not close the form.
            Case 2
                '单纯的确认输入密码
        End Select
    End Sub

    Private Sub frmContentEncrypt_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Puts the caret in the password box each time the dialog is activated.
        txtPwd.Focus()
    End Sub

    ''' <summary>
    ''' Ticking the box fills both password boxes with the last eight characters of the registration
    ''' key, or with the whole key if it is shorter. For example, a 12-character key gives
    ''' characters 5 to 12. Unticking clears both boxes.
    ''' </summary>
    Private Sub chbActKey_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbActKey.CheckedChanged
        If chbActKey.Checked Then
            Dim regInfo As PowerToolCenter.Register.UserInfo = Nothing
            PowerToolCenter.Register.GetRegInfo(regInfo)
            Dim UserAuthLevel As Integer = CInt(CommonFunctions.GetUserAuthLevel())
            If regInfo.RegKey.Length > 8 Then
                txtPwd.Text = regInfo.RegKey.Substring(regInfo.RegKey.Length - 8, 8)
            Else
                txtPwd.Text = regInfo.RegKey
            End If
            txtConfirm.Text = txtPwd.Text
        Else
            txtPwd.Text = ""
            txtConfirm.Text = ""
        End If
    End Sub

    Private Sub PasswordValidated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConfirm.Validated
    End Sub

    ''' <summary>
    ''' Builds the controls laid out in the designer part of this class.
    ''' </summary>
    Sub New()
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub
End Class
