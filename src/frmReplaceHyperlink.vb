Imports Microsoft.Office.Interop

Public Class frmReplaceHyperlink
    ''' <summary>
    ''' Word application owned by the add-in; every read and edit below goes through it and its
    ''' active document.
    ''' </summary>
    Private objMyWord As Word.Application = Globals.ThisAddIn.Application
    Public Sub New()
        InitializeComponent()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    '替换全部文字目录超链接
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim lngCount As Integer = 0
        Dim strNewAddress As String
        Dim strNewString As String
        Dim strOldFileName As String
        Dim strNewFileName As String = ""
        Dim objHyperlink As Word.Hyperlink
        Dim objHyperlinks As Word.Hyperlinks
        strOldFileName = txtFind.Text
        strNewFileName = txtReplace.Text

        ' A selection of one character, which is also what an insertion point reports, makes every
        ' hyperlink in the document the target; any larger selection limits the scan to the links
        ' inside it.
        If objMyWord.Selection.Characters.Count = 1 Then
            objHyperlinks = objMyWord.ActiveDocument.Hyperlinks
        Else
            objHyperlinks = objMyWord.Selection.Hyperlinks
        End If
        ' Every delete and re-add between StartCustomRecord and EndCustomRecord becomes one undo
        ' step under the translated label.
        With objMyWord.UndoRecord
            .StartCustomRecord(AddinCommon.CommonModule.GetLocalizedResource("替换超链接"))

            If objHyperlinks.Count > 0 Then

                ' The links are listed first: each is deleted and added again below.
                For Each objHyperlink In objHyperlinks.Cast(Of Word.Hyperlink)().ToList()
                    strNewString = ""
                    Dim rngLink As Word.Range
                    rngLink = objHyperlink.Range
                    ' An empty find text matches nothing, so the count stays zero; the match is a
                    ' case-sensitive substring search on the address.
                    If strOldFileName <> "" AndAlso objHyperlink.Address.IndexOf(strOldFileName) >= 0 Then
                        ' Display text is rewritten only when the address contains it; for
                        ' example, text C:\a\x.doc on address C:\a\x.doc becomes the new path,
                        ' while text Report is kept as it is.
                        If objHyperlink.Address.IndexOf(objHyperlink.Range.Text.ToString) >= 0 Then
                            strNewString = objHyperlink.Range.Text.ToString.Replace(strOldFileName, strNewFileName)
                        Else
                            strNewString = objHyperlink.Range.Text.ToString
                        End If
                        strNewAddress = objHyperlink.Address.Replace(strOldFileName, strNewFileName)
                        ' The range was taken before Delete so the new link can be added over the
                        ' same text.
                        objHyperlink.Delete()
                        objMyWord.ActiveDocument.Hyperlinks.Add(rngLink, strNewAddress, , , strNewString)
                        lngCount = lngCount + 1
                    End If
                Next

            End If
            .EndCustomRecord()
        End With

        ' Reports the count even when it is zero, then closes the dialog.
        MsgBox(AddinCommon.CommonModule.GetLocalizedResource("共处理") + lngCount.ToString + AddinCommon.CommonModule.GetLocalizedResource("个超链接"), MsgBoxStyle.Information, AddinCommon.CommonModule.GetLocalizedResource("提示"))

        Me.Close()
    End Sub
    Private Sub btnSelectPath1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectPath1.Click
        ' Fills the find box from a picker; this text is later searched for inside each address.
        txtFind.Text = CommonFunctions.GetFileFolder("", AddinCommon.CommonModule.GetLocalizedResource("请选择目标文件(可以包含路径或全部文件路径)"))
    End Sub

    Private Sub btnSelectPath2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectPath2.Click
        txtReplace.Text = CommonFunctions.GetFileFolder("", AddinCommon.CommonModule.GetLocalizedResource("请选择待替换文件(可以包含路径或全部文件路径)"))
    End Sub
End Class
