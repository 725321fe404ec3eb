Imports System
Imports System.Windows.Forms
Imports Word = Microsoft.Office.Interop.Word

Partial Public Class pridetoRibbon
    Implements Microsoft.Office.Core.IRibbonExtensibility


    '节点调序
    Private mfrmBatchProg As frmBatchProgOnly
    ''' <summary>
    ''' Copies each top-level outline section into a new document in reverse order. Each level-1
    ''' heading that is found closes the previous section, and that section is pasted at the very
    ''' start of the new document, so later sections end up above earlier ones: sections A, B, C
    ''' come out as C, B, A.
    ''' </summary>
    Public Sub btnOutlineSort_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        If (CommonFunctions.GetUserAuthLevel() > 0) = False Then Exit Sub
        Globals.ThisAddIn.Application.ScreenUpdating = False
        Try
            Dim headingFound As Boolean = False
            Dim cnt As Integer
            Dim headingsDone As Integer
            Dim rangeStartThis As Integer
            Dim rangeEndThis As Integer
            Dim markTyped As Boolean
            Dim targetWin As Word.Window
            Dim doc As Word.Document = Globals.ThisAddIn.Application.ActiveDocument
            Dim win As Microsoft.Office.Interop.Word.Window = doc.ActiveWindow
            ' Find on the selection searches onward from the cursor, so the cursor is moved to the
            ' start of the document before each pass.
            win.Selection.HomeKey(Word.WdUnits.wdStory)

            With win.Selection
                .Find.ClearFormatting()
                .Find.ParagraphFormat.OutlineLevel = Word.WdOutlineLevel.wdOutlineLevel1
                ' This first pass only counts level-1 paragraphs. Each successful Execute moves
                ' the selection onto the match, so the loop stops after the last heading.
                Do While .Find.Execute
                    cnt += 1
                Loop
            End With
            ' The extra step is for the tail section handled after the loop, so the progress
            ' maximum is the heading count plus one.
            cnt += 1
            mfrmBatchProg = New frmBatchProgOnly
            mfrmBatchProg.Max = cnt
            mfrmBatchProg.Show()
            win.Selection.HomeKey(Word.WdUnits.wdStory)


            With win.Selection
                .Find.ClearFormatting()
                .Find.ParagraphFormat.OutlineLevel = Word.WdOutlineLevel.wdOutlineLevel1
                Do While .Find.Execute
                    ' Closing the progress form stops the loop early, but the last open section is
                    ' still copied below.
                    If mfrmBatchProg Is Nothing OrElse mfrmBatchProg.IsDisposed OrElse frmBatchProgOnly.lBatchProgCancel Then Exit Do
                    ' headingFound records that the first heading has been seen, and so that the
                    ' target document exists.
                    If Not headingFound Then
                        '第一次
                        headingFound = True
                        Dim blankDoc As Word.Document = Globals.ThisAddIn.Application.Documents.Add
                        targetWin = blankDoc.ActiveWindow
                        ' A section starts at its heading; its end is provisional until the next
                        ' heading is found.
                        rangeStartThis = .Start
                        rangeEndThis = .End
                    Else
                        ' The next heading's start ends the previous section, so the section spans
                        ' its own heading and body but not the following heading.
                        rangeEndThis = .Start
                        Dim thisRange As Word.Range = doc.Range(rangeStartThis, rangeEndThis) '标题，复制
                        Threading.Thread.Sleep(50)
                        thisRange.Copy()

                        ' Pasting at the start of the new document every time is what reverses the
                        ' order.
                        targetWin.Selection.HomeKey(Word.WdUnits.wdStory)
                        targetWin.Selection.Paste()
                        rangeStartThis = .Start
                        rangeEndThis = .End
                    End If

                    headingsDone += 1
                    ' DoEvents lets the progress form repaint and handle a close click during the
                    ' long loop.
                    Application.DoEvents()

                    mfrmBatchProg.Value = headingsDone
                Loop

                '尾部
                If headingFound Then
                    ' The last section runs to the end of the document. If the final paragraph is
                    ' not an empty one, a paragraph mark is typed first so the copied tail ends
                    ' with one; it is removed again after copying.
                    markTyped = False
                    win.Selection.EndKey(Word.WdUnits.wdStory)
                    If win.Selection.Characters.Last.Text <> Chr(13) Or win.Selection.Paragraphs(1).Range.Characters.Count > 1 Then
                        '最后一段是空白段就不加回车
                        markTyped = True
                        win.Selection.TypeParagraph()
                        win.Selection.EndKey(Word.WdUnits.wdStory)
                    End If
                    rangeEndThis = win.Selection.End

                    Dim thisRange As Word.Range = doc.Range(rangeStartThis, rangeEndThis)

                    Threading.Thread.Sleep(50)
                    thisRange.Copy()
                    targetWin.Selection.HomeKey(Word.WdUnits.wdStory)
                    If markTyped Then
                        ' The temporary paragraph mark is backspaced out of the source only after
                        ' Copy, so the clipboard keeps it and the source document is left as it
                        ' was.
                        win.Selection.TypeBackspace()
                    End If
                    targetWin.Selection.Paste()

                    ' If the tail still lacks a trailing paragraph mark, one is typed so it does
                    ' not merge into the first paragraph of the sections pasted before it.
                    If thisRange.Characters.Last.Text <> Chr(13) Then
                        '最后一段是空白段就不加回车
                        targetWin.Selection.TypeParagraph()
                    End If

                    mfrmBatchProg.Value = cnt
                End If


            End With


        Catch ex As Exception
            ' TopMost is cleared so the error box is not hidden behind the progress form.
            If mfrmBatchProg IsNot Nothing Then mfrmBatchProg.TopMost = False
            MsgBox(ex.Message, vbCritical, Globals.ThisAddIn.GetAddNameString)

        Finally
            ' Finally always closes the form and restores screen updating, whether the loop ended
            ' normally, was stopped or threw.
            If mfrmBatchProg IsNot Nothing Then mfrmBatchProg.Close()
            mfrmBatchProg = Nothing
            Globals.ThisAddIn.Application.ScreenUpdating = True
        End Try
    End Sub


    ''' <summary>
    ''' Deletes level-1 headings that are directly followed by another level-1 heading, or by the
    ''' document end, with fewer than two characters between them. The whole run is one custom undo
    ''' record named by the control's tag, so a single Undo reverses it.
    ''' </summary>
    Public Sub btnRemoveBlankNav_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        If (CommonFunctions.GetUserAuthLevel() > 0) = False Then Exit Sub
        Globals.ThisAddIn.Application.ScreenUpdating = False
        With Globals.ThisAddIn.Application.UndoRecord
            .StartCustomRecord(control.Tag)
            Try
                Dim headingFound As Boolean = False
                Dim cnt As Integer
                Dim headingsDone As Integer
                Dim rangeStartThis As Integer
                Dim rangeEndThis As Integer
                Dim doc As Word.Document = Globals.ThisAddIn.Application.ActiveDocument
                Dim win As Microsoft.Office.Interop.Word.Window = doc.ActiveWindow
                win.Selection.HomeKey(Word.WdUnits.wdStory)

                With win.Selection
                    .Find.ClearFormatting()
                    .Find.ParagraphFormat.OutlineLevel = Word.WdOutlineLevel.wdOutlineLevel1
                    Do While .Find.Execute
                        cnt += 1
                    Loop
                End With
                cnt += 1

                mfrmBatchProg = New frmBatchProgOnly
                mfrmBatchProg.Max = cnt
                mfrmBatchProg.Show()
                win.Selection.HomeKey(Word.WdUnits.wdStory)

                With win.Selection
                    .Find.ClearFormatting()
                    .Find.ParagraphFormat.OutlineLevel = Word.WdOutlineLevel.wdOutlineLevel1
                    Do While .Find.Execute
                        If mfrmBatchProg Is Nothing OrElse mfrmBatchProg.IsDisposed OrElse frmBatchProgOnly.lBatchProgCancel Then Exit Do
                        If Not headingFound Then
                            '第一次
                            headingFound = True
                            rangeStartThis = .Start
                            rangeEndThis = .End
                        Else
                            Dim rangeStart As Integer = .Start
                            ' For example, a heading at 0–10 followed by the next heading at 10 or
                            ' 11 gives 0 or 1, which is below 2, so the first heading is treated
                            ' as empty.
                            If rangeStart - rangeEndThis < 2 Then
                                rangeEndThis = .End
                                Dim thisRange As Word.Range = doc.Range(rangeStartThis, rangeStart) '标题，复制
                                ' Deleting shifts later text left by the deleted length, so the
                                ' current heading's end is moved back by it. Deleting 0–10 when
                                ' the current heading is 10–20 leaves it at 0–10, with
                                ' rangeEndThis 20 − 10 = 10, while rangeStartThis stays 0.
                                rangeEndThis = rangeEndThis - thisRange.Characters.Count
                                thisRange.Delete()
                            Else
                                ' A heading with content becomes the new candidate, and the
                                ' earlier one is kept.
                                rangeStartThis = .Start
                                rangeEndThis = .End
                            End If
                        End If
                        headingsDone += 1
                        Application.DoEvents()
                        mfrmBatchProg.Value = headingsDone

                    Loop

                    '尾部
                    If headingFound Then
                        win.Selection.EndKey(Word.WdUnits.wdStory)
                        ' After EndKey the selection start is the document end, so a last heading
                        ' followed by fewer than two characters is deleted too.
                        Dim rangeStart As Integer = .Start
                        If rangeStart - rangeEndThis < 2 Then
                            Dim thisRange As Word.Range = doc.Range(rangeStartThis, rangeStart)
                            thisRange.Delete()
                        End If
                        mfrmBatchProg.Value = cnt
                    End If
                End With

            Catch ex As Exception
                If mfrmBatchProg IsNot Nothing Then mfrmBatchProg.TopMost = False
                MsgBox(ex.Message, vbCritical, Globals.ThisAddIn.GetAddNameString)

            Finally
                ' The undo record is closed in Finally so it also ends after an error.
                .EndCustomRecord()
                If mfrmBatchProg IsNot Nothing Then mfrmBatchProg.Close()
                mfrmBatchProg = Nothing
                Globals.ThisAddIn.Application.ScreenUpdating = True
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Opens the style maintenance form modally; control returns only when it closes.
    ''' </summary>
    Public Sub btnMaintanceStyle_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim frm As New frmMaintanceStyle
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' The tag holds a line spacing in points, and it is applied to the selected paragraphs. A tag
    ''' that does not parse changes nothing but still refreshes the buttons, the pressed value is
    ''' ignored, and any error is swallowed.
    ''' </summary>
    Public Sub btnLineSpacing_Click(ByVal control As Microsoft.Office.Core.IRibbonControl, ByVal value As Boolean)
        Try
            Dim newLineSpacing As Single
            If Single.TryParse(control.Tag, newLineSpacing) Then
                Globals.ThisAddIn.Application.Selection.ParagraphFormat.LineSpacing = newLineSpacing
            End If
            ' Refreshing every spacing button makes only the one matching the new spacing show as
            ' pressed.
            btnLineSpacingInvalidate()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' A button shows pressed only when its tag parses to exactly the selection's current spacing.
    ''' A failed read counts as 0, and a tag that does not parse gives False.
    ''' </summary>
    Public Function btnLineSpacing_getPressed(ByVal control As Microsoft.Office.Core.IRibbonControl) As Boolean

        Dim curLineSpace As Single
        Try
            curLineSpace = Globals.ThisAddIn.Application.Selection.ParagraphFormat.LineSpacing
        Catch ex As Exception
            curLineSpace = 0
        End Try

        Dim thisLineSpace As Single
        If Single.TryParse(control.Tag, thisLineSpace) Then
            If thisLineSpace = curLineSpace Then
                Return True
            Else
                Return False
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' ribbon must already hold the ribbon UI, or this throws. Each listed ID is re-queried through
    ''' getPressed.
    ''' </summary>
    Public Shared Sub btnLineSpacingInvalidate()
        ribbon.InvalidateControl("btnlineSpacing_025")
        ribbon.InvalidateControl("btnlineSpacing05")
        ribbon.InvalidateControl("btnlineSpacing10")
        ribbon.InvalidateControl("btnlineSpacing15")
        ribbon.InvalidateControl("btnlineSpacing20")
        ribbon.InvalidateControl("btnlineSpacing30")
    End Sub

    ''' <summary>
    ''' Adds a bookmark at the selection, named with today's date prefix plus a sequence number. The
    ''' guess comes from the last matching name in descending order, falls back to count + 1 if
    ''' parsing fails, and the loop below then makes it unique.
    ''' </summary>
    Public Sub btnAddBookmark_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        If (CommonFunctions.GetUserAuthLevel() > 0) = False Then Exit Sub
        Try
            Dim frm As New frmAddQueryPosBookmark
            Dim doc As Word.Document = Globals.ThisAddIn.Application.ActiveDocument
            Dim index As Integer = 1
            Dim sNameHead As String = "编辑位置书签" & Date.Now.ToString("yyyyMMdd")

            Dim bookmarks = doc.Bookmarks
            Dim query = From ranges As Word.Bookmark In bookmarks
                        Where ranges.Name.StartsWith(sNameHead)
                        Order By ranges.Name Descending Select ranges
            If query.Count = 0 Then
                index = 1

            Else
                Dim name As String = query.FirstOrDefault.Name
                Try
                    name = name.Substring(sNameHead.Length)
                    index = Integer.Parse(name) + 1
                Catch ex As Exception
                    index = query.Count + 1

                End Try
            End If
            ' The number is padded to three digits, so 7 becomes "007".
            frm.txtName.Text = sNameHead & index.ToString("000")

            ' Whatever the earlier guess, this loop increments until no existing bookmark has the
            ' name.
            While (From ranges As Word.Bookmark In bookmarks Where ranges.Name = frm.txtName.Text Select ranges).Count > 0
                index += 1
                frm.txtName.Text = sNameHead & index.ToString("000")

            End While
            doc.Bookmarks.Add(frm.txtName.Text, Globals.ThisAddIn.Application.ActiveWindow.Selection.Range)
            ' An open bookmark browser reloads so the new bookmark appears in it.
            If Not Globals.ThisAddIn.IsFormClosed(frmEditPos) Then
                frmEditPos.LoadBookmark()
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' One browsing form is reused while it is open and recreated once it has been closed.
    ''' </summary>
    Dim frmEditPos As frmEditPos
    Public Sub btnQueryBookmark_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        If Globals.ThisAddIn.IsFormClosed(frmEditPos) Then frmEditPos = New frmEditPos
        ' Show followed by Activate also brings an already open form to the front.
        frmEditPos.Show()
        frmEditPos.Activate()
    End Sub


End Class
