Imports Word = Microsoft.Office.Interop.Word
Imports Office = Microsoft.Office.Core
Imports System.Text
Imports System.Windows.Forms
Imports System.IO
Imports DocumentFormat.OpenXml.ExtendedProperties
Imports pridetoCommon


Partial Public Class pridetoRibbon
    Implements Office.IRibbonExtensibility

    ''' <summary>
    ''' Gets the document as plain text by copying it into a hidden document, saving that as a text
    ''' file in the temp folder, reading the file back and placing the text on the clipboard, then
    ''' restoring the user's selection.
    ''' </summary>
    Public Sub btnReturnOnRow_Click(control As Office.IRibbonControl)
        ' The whole action runs only when IsEnabled(400) is True; otherwise the click does nothing.
        If StringProtection.StringTable.IsEnabled(400) Then
            Try
                With Globals.ThisAddIn.Application
                    ' Alerts and screen updating are off so that creating, saving and closing the
                    ' hidden document shows no prompts or flicker; the Finally block turns both
                    ' back on even when a step throws.
                    .DisplayAlerts = Word.WdAlertLevel.wdAlertsNone
                    .ScreenUpdating = False

                    Dim DOC As Word.Document = Globals.ThisAddIn.Application.ActiveDocument
                    Dim newfilepath As String = IO.Path.GetTempPath '获取临时文件路径
                    ' The temp file name is fixed, so each run overwrites the file from the
                    ' previous run.
                    newfilepath = IO.Path.Combine(newfilepath, StringProtection.StringTable.GetString(51452))
                    '------------------------------------
                    .Selection.WholeStory()
                    ' rng1 keeps the original whole-story range, so it can be copied again below
                    ' and reselected at the end.
                    Dim rng1 As Word.Range = .Selection.Range
                    .Selection.Copy()

                    .ScreenUpdating = False
                    ' The scratch document is invisible, so the user never sees it; it is closed
                    ' right after saving.
                    Dim newdoc As Word.Document = .Documents.Add(Visible:=False)
                    newdoc.ActiveWindow.Selection.PasteAndFormat(Word.WdRecoveryType.wdFormatOriginalFormatting) '保留源格式
                    newdoc.ActiveWindow.Selection.WholeStory()
                    ' The paste just made is cleared again here, so only the second paste from
                    ' rng1 reaches the saved file.
                    newdoc.ActiveWindow.Selection.Delete()

                    ' Copying from rng1 refills the clipboard with the source text, and a plain
                    ' Paste puts it into the now empty hidden document.
                    rng1.Copy()
                    newdoc.ActiveWindow.Selection.Paste()

                    .DisplayAlerts = Word.WdAlertLevel.wdAlertsNone
                    ' Saving as wdFormatText drops all formatting; with InsertLineBreaks True and
                    ' wdCRLF, Word writes a CRLF at the end of each displayed line, so a paragraph
                    ' that wraps over three lines comes out as three text lines.
                    newdoc.SaveAs2(newfilepath, FileFormat:=Word.WdSaveFormat.wdFormatText, LockComments:=False, Password:="", AddToRecentFiles:=False, WritePassword:="", ReadOnlyRecommended:=False, EmbedTrueTypeFonts:=False, SaveNativePictureFormat:=False, SaveFormsData:=False, SaveAsAOCELetter:=False, Encoding:=936, InsertLineBreaks:=True, AllowSubstitutions:=False, LineEnding:=Word.WdLineEndingType.wdCRLF, CompatibilityMode:=0)
                    ' The text file is already written, so the hidden document is discarded
                    ' without a save prompt.
                    newdoc.Close(SaveChanges:=False)

                    ' The file is read back with the encoding SaveAs2 wrote it in (code page 936).
                    Dim newstr As String = My.Computer.FileSystem.ReadAllText(newfilepath, System.Text.Encoding.GetEncoding(936))
                    ' Clipboard.SetText throws on an empty string, so an empty document ends in
                    ' the Catch block, which shows the error.
                    Clipboard.SetText(newstr)


                    MsgBox(Globals.ThisAddIn.GetLanguageText(StringProtection.StringTable.GetString(51486)), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())

                    ' Puts the selection back on the original range, since WholeStory replaced it.
                    rng1.Select()
                    '-----------------------------------
                End With

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
            Finally
                ' Runs after success or failure, so Word never stays with alerts or screen
                ' updating switched off.
                With Globals.ThisAddIn.Application
                    .DisplayAlerts = Word.WdAlertLevel.wdAlertsAll
                    .ScreenUpdating = True
                End With
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Shows Word's built-in Links dialog; Show returns once the user closes it.
    ''' </summary>
    Public Sub btnEditLinks_Click(ByVal control As Office.IRibbonControl)

        With Globals.ThisAddIn.Application.Dialogs(Word.WdWordDialog.wdDialogEditLinks)

            .Show()
        End With


    End Sub
    ''' <summary>
    ''' Enables the button only if reading the Links dialog's CommandName does not throw; the value
    ''' read is discarded, so the result depends only on whether the access succeeds.
    ''' </summary>
    Public Function btnEditLinks_getEnabled(ByVal control As Office.IRibbonControl) As Boolean
        Dim isEnabled As Boolean = True
        Try
            Dim mycn As String = Globals.ThisAddIn.Application.Dialogs(Word.WdWordDialog.wdDialogEditLinks).CommandName
        Catch ex As Exception
            isEnabled = False
        End Try
        Return isEnabled
    End Function
    ''' <summary>
    ''' Invalidating the control makes the ribbon call btnEditLinks_getEnabled again for it.
    ''' </summary>
    Public Shared Sub SetEditLinksButtonState()

        ribbon.InvalidateControl(StringProtection.StringTable.GetString(51514))
    End Sub

    ''' <summary>
    ''' Deletes pages in one of two modes chosen by control.Id: pages typed by the user, or the page
    ''' holding the selection. Both are wrapped in one custom undo record, so a single Undo restores
    ''' everything removed.
    ''' </summary>
    Public Sub btnRemovePage_Click(ByVal control As Office.IRibbonControl)
        If (StringProtection.StringTable.IsEnabled(404)) Then

            Dim rgdo As Word.Range
            Dim rg As Word.Range = Nothing
            rgdo = Nothing
            Dim delpos As String
            Dim delrg As Word.Range '要删除的区间

            With Globals.ThisAddIn.Application.UndoRecord

                ' count is the page total read from the built-in Pages property; the typed-page
                ' loop reads it again before each item, since every deletion changes it.
                Dim count As Integer = Integer.Parse(CallByName(Globals.ThisAddIn.Application.ActiveDocument.BuiltInDocumentProperties(Word.WdBuiltInProperty.wdPropertyPages), StringProtection.StringTable.GetString(51542), CallType.Get))

                '获取页码
                If control.Id = StringProtection.StringTable.GetString(51556) Then
                    ' Opens the undo group that EndCustomRecord closes; an empty or cancelled
                    ' InputBox still opens and closes it.
                    .StartCustomRecord(StringProtection.StringTable.GetString(51586))
                    delpos = InputBox(Globals.ThisAddIn.GetLanguageText(StringProtection.StringTable.GetString(51600)), Globals.ThisAddIn.GetMsgTitle(), "") '输入要删除的页码
                    If delpos <> "" Then

                        '全角识别半角
                        delpos = StrConv(delpos, VbStrConv.Narrow)

                        Dim strs As String() = delpos.Split(",") '将输入字符串，按逗号分割成集合
                        Array.Sort(strs, Function(x, y) Val(x).CompareTo(Val(y)))

                        ' The items are sorted by their first page and handled from last to first,
                        ' so removing a later page first leaves earlier page numbers unchanged:
                        ' for "5,2", page 5 goes first and page 2 is still page 2.
                        For a = strs.Length - 1 To 0 Step -1
                            delpos = strs(a) '使用循环将集合中的每一项赋值给全局每页
                            count = Integer.Parse(CallByName(Globals.ThisAddIn.Application.ActiveDocument.BuiltInDocumentProperties(Word.WdBuiltInProperty.wdPropertyPages), StringProtection.StringTable.GetString(51542), CallType.Get))
                            If delpos.IndexOf(StringProtection.StringTable.GetString(51624)) >= 0 Then '包含 “-”（链接符）的情况下
                                Dim str2 As String() = delpos.Split("-") '按“-”分割前后数字
                                Dim str_start As String = str2(0) '第一个值
                                ' Only the first and last parts count, so "3-4-6" is taken as 3 to
                                ' 6.
                                Dim str_end As String = str2(str2.Length - 1) '第二个值
                                If str_end = "" Then str_end = count.ToString '第二个值为空，默认成当前最大页码，
                                If Not IsNumeric(str_end) Then str_end = count.ToString ' 不是数字的情况下也把第二个数字定义为当前最大页码
                                ' With count 10, "3-", "3-x" and "3-15" all become 3 to 10; the
                                ' start value is not checked.
                                If IsNumeric(str_end) AndAlso Integer.Parse(str_end) > count Then str_end = count
                                ' 如果最后一页的页码大于当前最大页码的情况下，页码定义为最大页码。
                                rg = Globals.ThisAddIn.Application.Selection.GoTo(Word.WdGoToItem.wdGoToPage, Word.WdGoToDirection.wdGoToNext, Name:=str_start)
                                ' The GoTo above moved the selection to the start page. For "3-5"
                                ' with 10 pages, the end point is the start of page 6; when the
                                ' range reaches the last page, it is the end of the document
                                ' instead.
                                If Integer.Parse(str_end) < count Then '最后一页，小于最大页码的情况
                                    rgdo = Globals.ThisAddIn.Application.Selection.GoTo(Word.WdGoToItem.wdGoToPage, Word.WdGoToDirection.wdGoToNext, Name:=(Integer.Parse(str_end) + 1).ToString) '标记删除文字区间
                                Else  '如果最后一页等于当前最大页码的情况下，将删除区间的终点设为doc的最后,标记删除文字区间
                                    Globals.ThisAddIn.Application.Selection.EndKey(Unit:=Word.WdUnits.wdStory)
                                    rgdo = Globals.ThisAddIn.Application.Selection.Range
                                End If

                                ' The range stops one character before the next page; the
                                ' selection, left at the start of that page by the GoTo, then
                                ' removes that character with TypeBackspace, joining what follows
                                ' onto the deleted spot.
                                If rg.Start < rgdo.Start And Integer.Parse(str_end) < count Then
                                    '删除文本，   开始页 - 结束页的情况
                                    delrg = Globals.ThisAddIn.Application.ActiveDocument.Range(rg.Start, rgdo.Start - 1)
                                    Try
                                        delrg.Delete()
                                    Catch ex As Exception
                                    End Try
                                    Globals.ThisAddIn.Application.Selection.TypeBackspace()
                                Else
                                    '删除文本，结束页  >= 总页数的情况
                                    delrg = Globals.ThisAddIn.Application.ActiveDocument.Range(rg.Start, rgdo.End)
                                    ' A range ending on the last page is deleted up to the end of
                                    ' the document; the extra backspace removes the break left
                                    ' before the deleted text.
                                    Try
                                        delrg.Delete() '删除从起始页到最后一页的文字
                                    Catch ex As Exception
                                    End Try
                                    Globals.ThisAddIn.Application.Selection.TypeBackspace()
                                    If Integer.Parse(str_end) >= count Then '结束页码大于等于总页数的情况
                                        Globals.ThisAddIn.Application.Selection.TypeBackspace() '删除文字后，删除多余的换行
                                    End If
                                End If
                            Else '如果是一次只删除一页的情况

                                ' A non-numeric item, such as the empty one from "3,,5", is
                                ' skipped, since Integer.Parse below would throw on it.
                                If Not Integer.TryParse(delpos, 0) Then Continue For
                                rg = Globals.ThisAddIn.Application.Selection.GoTo(Word.WdGoToItem.wdGoToPage, Word.WdGoToDirection.wdGoToNext, Name:=delpos)
                                '定位删除行
                                If Integer.Parse(delpos) < count Then '如果要删除的页码小于最大页码的情况
                                    ' The end point is the start of the next page, giving the same
                                    ' one-character-short delete and backspace as in the range
                                    ' case.
                                    rgdo = Globals.ThisAddIn.Application.Selection.GoTo(Word.WdGoToItem.wdGoToPage, Word.WdGoToDirection.wdGoToNext, Name:=(Integer.Parse(delpos) + 1).ToString)
                                    '标记删除文字区间的终点为下一页的开始
                                Else '如果要删除的页码大于等于最大页码的情况下
                                    ' For the last page, or a number beyond it, the end point is
                                    ' the end of the document.
                                    Globals.ThisAddIn.Application.Selection.EndKey(Unit:=Word.WdUnits.wdStory)
                                    rgdo = Globals.ThisAddIn.Application.Selection.Range
                                End If

                                If rg.Start < rgdo.Start And Integer.Parse(delpos) < count Then
                                    '删除文本，要删除的页码小于最大页码的情况
                                    delrg = Globals.ThisAddIn.Application.ActiveDocument.Range(rg.Start, rgdo.Start - 1)
                                    Try
                                        delrg.Delete()
                                    Catch ex As Exception
                                    End Try
                                    Globals.ThisAddIn.Application.Selection.TypeBackspace()
                                Else
                                    '删除文本，要删除的页码大于等于最大页码的情况下
                                    delrg = Globals.ThisAddIn.Application.ActiveDocument.Range(rg.Start, rgdo.End)
                                    Try
                                        delrg.Delete() '删除从delpos页到最后页的所有文字
                                    Catch ex As Exception
                                    End Try
                                    Globals.ThisAddIn.Application.Selection.TypeBackspace()
                                    ' The second backspace runs only when the deleted page was the
                                    ' last one.
                                    If Integer.Parse(delpos) >= count Then  '要删除的页码大于等于最大页码的情况下，删除文本后，删除最后多余的换行
                                        Globals.ThisAddIn.Application.Selection.TypeBackspace()
                                    End If
                                End If

                            End If
                        Next
                    End If
                Else
                    ' Current-page mode: the page number is taken from the active end of the
                    ' selection.
                    .StartCustomRecord(StringProtection.StringTable.GetString(51630)) '当前页
                    Dim pnum As Integer = Globals.ThisAddIn.Application.Selection.Information(Word.WdInformation.wdActiveEndPageNumber)
                    If pnum = 1 Then
                        rg = Globals.ThisAddIn.Application.Selection.GoTo(Word.WdGoToItem.wdGoToPage, Word.WdGoToDirection.wdGoToPrevious, Count:=1)
                    Else
                        ' Going back one page and forward one again puts the selection at the
                        ' start of the current page; on page 1 only the backward GoTo is made and
                        ' its range is used as the start.
                        Globals.ThisAddIn.Application.Selection.GoTo(Word.WdGoToItem.wdGoToPage, Word.WdGoToDirection.wdGoToPrevious, Count:=1)
                        rg = Globals.ThisAddIn.Application.Selection.GoTo(Word.WdGoToItem.wdGoToPage, Word.WdGoToDirection.wdGoToNext, Count:=1)
                    End If

                    '当前页码小于总页数的情况
                    If pnum < count Then
                        ' The end point is the start of the next page, or the end of the document
                        ' when pnum is the last page, matching the typed-page branches.
                        rgdo = Globals.ThisAddIn.Application.Selection.GoTo(Word.WdGoToItem.wdGoToPage, Word.WdGoToDirection.wdGoToNext, Count:=1)
                    Else
                        '当前页为最后一页的情况，删除区间的终点设为文档末尾
                        Globals.ThisAddIn.Application.Selection.EndKey(Unit:=Word.WdUnits.wdStory)
                        rgdo = Globals.ThisAddIn.Application.Selection.Range
                    End If


                    If rg.Start < rgdo.Start And pnum < count Then
                        '删除文本，当前页小于总页数的情况
                        delrg = Globals.ThisAddIn.Application.ActiveDocument.Range(rg.Start, rgdo.Start - 1)
                        Try
                            delrg.Delete()
                        Catch ex As Exception
                        End Try
                        Globals.ThisAddIn.Application.Selection.TypeBackspace()
                    Else
                        '删除文本，当前页大于等于总页数的情况
                        delrg = Globals.ThisAddIn.Application.ActiveDocument.Range(rg.Start, rgdo.End)
                        Try
                            delrg.Delete() '删除从最后一页的开始到结束之间的所有文字
                        Catch ex As Exception
                        End Try
                        Globals.ThisAddIn.Application.Selection.TypeBackspace()
                        If pnum >= count Then '当前页大于等于总页数的情况
                            Globals.ThisAddIn.Application.Selection.TypeBackspace()     '删除最后一页剩下的的空行
                        End If
                    End If
                End If
                ' Closes the undo record opened in either branch, so the whole deletion undoes as
                ' one step.
                .EndCustomRecord()
            End With
        End If

    End Sub
    '更改年度
    Private _yearChangefm As frmYearNumChange
    ''' <summary>
    ''' A new window is created only when IsFormClosed reports the stored one closed; otherwise the
    ''' same modeless window is shown and brought to the front, so repeated clicks never open a
    ''' second copy.
    ''' </summary>
    Public Sub btnYearNumChange_Click(ByVal control As Office.IRibbonControl)
        If Globals.ThisAddIn.IsFormClosed(Me._yearChangefm) Then
            Me._yearChangefm = New frmYearNumChange()
        End If
        _yearChangefm.Show()
        _yearChangefm.Activate()
    End Sub
    Private _splitpagefm As frmSplitPage
    ''' <summary>
    ''' Follows the same reuse rule as btnYearNumChange_Click, with its own field, so both windows
    ''' can be open at once.
    ''' </summary>
    Public Sub btnSplitAnyPage_Click(ByVal control As Office.IRibbonControl)
        If Globals.ThisAddIn.IsFormClosed(Me._splitpagefm) Then
            Me._splitpagefm = New frmSplitPage()
        End If

        _splitpagefm.Show()
        _splitpagefm.Activate()
    End Sub




End Class
