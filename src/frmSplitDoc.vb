Imports Microsoft.Office.Interop.Word

Public Class frmSplitDoc

    Dim App As Microsoft.Office.Interop.Word.Application = Globals.ThisAddIn.Application

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnSavePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSavePath.Click
        Me.fbdDialog.ShowDialog()
        Me.txtPath.Text = Me.fbdDialog.SelectedPath
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\Microsoft\ImagePRIDETOWord", "SplitSavePath", Me.txtPath.Text)
    End Sub

    Private Sub ckbAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbAuto.CheckedChanged
        Me.txtDocName.Enabled = Not CType(sender, CheckBox).Checked
    End Sub

    ''' <summary>
    ''' Splits the active document into files of nudPageCount pages each, then offers to open the
    ''' output folder. With 23 pages and 5 per file, chunks start at pages 1, 6, 11, 16 and 21, and
    ''' the last chunk ends at page 23.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' A failing Word call stops the split at Failed, which reports it; files already written
        ' stay.
        On Error GoTo Failed
        Dim strOldDocName As String = "拆分文档"
        Dim rngNext As Range
        Dim intx As Integer = 0
        If Me.txtPath.Text = "" Then
            MsgBox(AddinCommon.CommonModule.GetLocalizedResource("String8"), MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
            Exit Sub
        End If
        '检查路径
        Dim strPath As String = IIf(Me.txtPath.Text.Substring(Me.txtPath.Text.Length - 1) = IO.Path.DirectorySeparatorChar, Me.txtPath.Text, Me.txtPath.Text & IO.Path.DirectorySeparatorChar)
        '获取页数
        Dim page As Integer = Convert.ToInt32(Me.nudPageCount.Value)
        If page < 1 Then Exit Sub
        '获取文档名
        Dim strDocName As String
        If Me.ckbAuto.Checked Or Me.txtDocName.Text = "" Then
            ' The automatic name is the active document's name with its .docx or .doc extension
            ' removed.
            strDocName = App.ActiveDocument.Name.Replace(".docx", "").Replace(".doc", "")
        Else
            strDocName = Me.txtDocName.Text
        End If
        '获取当前文档
        Dim doc As Document = App.ActiveDocument
        Dim selX As Selection = App.ActiveWindow.Selection
        Dim left As Single
        Dim right As Single
        Dim top As Single
        Dim bottom As Single
        Dim orien As WdOrientation
        ' Margins and orientation come from the first section of the current selection and are
        ' reused for every output file.
        With selX.Sections(1).PageSetup
            left = .LeftMargin
            right = .RightMargin
            top = .TopMargin
            bottom = .BottomMargin
            orien = .Orientation
        End With


        Dim intPageNum As Integer = selX.Information(WdInformation.wdNumberOfPagesInDocument)
        ' Rounds the chunk count up, so 23 pages at 5 per file gives 4 remainder 3, which becomes
        ' 5 chunks.
        Dim intmod As Integer = intPageNum Mod page
        Dim intDiv As Integer = intPageNum \ page
        '临时添加--------------20101229
        If intmod > 0 Then intDiv = intDiv + 1
        '-----------------------------
        Dim intTemp As Integer = intDiv \ 10
        ' After this, intDiv is the last loop index (5 chunks times 5 pages gives 25), and it may
        ' exceed the real page count.
        intDiv = intDiv * page
        '设置进度条
        Me.pgbStatus.Maximum = intDiv
        Me.pgbStatus.Step = page
        Me.pgbStatus.Visible = True
        '程序设置
        App.ScreenUpdating = False
        ' Alerts stay off until the loop ends and are restored below.
        App.DisplayAlerts = WdAlertLevel.wdAlertsNone


        '循环处理
        For i As Integer = page To intDiv Step page
            Dim rng As Range = CommonFunctions.GetPageRange(i - (page - 1))
            ' The final index can run past the last page, so the chunk's end is clamped to page
            ' intPageNum.
            If i > intPageNum Then
                rngNext = CommonFunctions.GetPageRange(intPageNum)
            Else
                rngNext = CommonFunctions.GetPageRange(i)
            End If
            ' With ckbFlag checked, a trailing paragraph mark (character 13) at the chunk's end is
            ' left out of the copy.
            If Me.ckbFlag.Checked And Asc(rngNext.Characters.Last.Text) = 13 Then rngNext.SetRange(rngNext.Start, rngNext.End - 1)
            ' Stretches rng from the start of the chunk's first page to the end of its last page.
            rng.SetRange(rng.Start, rngNext.End)
            intx = intx + 1
            Dim strNum As String = strOldDocName & intx.ToString
            ' The number is padded with zeros to the digits of the chunk count, e.g. 12 chunks
            ' give 01 to 12.
            strNum = intx.ToString.PadLeft(CStr(intDiv \ page).Length, "0"c)
            Dim strDoc As String = strDocName & "第 " & strNum & " 页.docx"
            rng.Copy()
            ' The last argument makes the new blank document invisible. It is filled, saved and
            ' closed within this iteration.
            Dim newDoc As Document = App.Documents.Add(, , WdNewDocumentType.wdNewBlankDocument, False)
            With newDoc
                '执行导入.
                .Content.PasteAndFormat(WdRecoveryType.wdFormatOriginalFormatting)
                .Content.Characters.Last.Delete(WdUnits.wdCharacter, 1)
                ''设置页边距和纸张放置方式
                If Me.chbKeepPageSetup.Checked Then
                    With .PageSetup
                        .Orientation = orien
                        .LeftMargin = left
                        .RightMargin = right
                        .TopMargin = top
                        .BottomMargin = bottom
                    End With
                End If
                .SaveAs2(strPath & strDoc)
                .Close()
            End With

            '更新进度条
            Me.pgbStatus.Value = i
        Next
        ' After the loop, the clipboard holds only the source document's first character instead
        ' of the last chunk.
        doc.Characters(1).Copy()
        App.DisplayAlerts = WdAlertLevel.wdAlertsAll
        App.ScreenUpdating = True
        If MsgBox(AddinCommon.CommonModule.GetLocalizedResource("String9"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Globals.ThisAddIn.GetMsgTitle()) = MsgBoxResult.Yes Then
            ' Following a hyperlink to the folder path opens that folder.
            doc.FollowHyperlink(strPath)
        End If
        Me.Close()
        Exit Sub
Failed:
        App.DisplayAlerts = WdAlertLevel.wdAlertsAll
        App.ScreenUpdating = True
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
    End Sub

End Class
