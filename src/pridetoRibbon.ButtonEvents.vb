Imports Office = Microsoft.Office.Core
Imports Word = Microsoft.Office.Interop.Word

Partial Public Class pridetoRibbon

    ''' <summary>
    ''' Holds the image name that glyAlign_getImage hands back to the ribbon, in the form
    ''' "image_background|" followed by the alignment suffix of the last gallery item clicked.
    ''' </summary>
    Private alignGalleryImage As String
#Region " 段落设置 "

#End Region
#Region " 文字 "
    ''' <summary>
    ''' Removes a fixed set of quote, bracket and punctuation characters from the selected text and
    ''' writes the result back over the selection, all inside one custom undo record.
    ''' </summary>
    Public Sub btnClearSymbo_Click(ByVal control As Office.IRibbonControl)
        If StringProtection.StringTable.IsEnabled(252) = False Then Exit Sub
        Dim strData As String = ""
        ' A collapsed selection (Start equal to End) has no text to strip, so nothing happens and
        ' no undo record is opened.
        If Globals.ThisAddIn.Application.Selection.Start = Globals.ThisAddIn.Application.Selection.End Then
        Else
            With Globals.ThisAddIn.Application.UndoRecord
                .StartCustomRecord(AddinCommon.CommonModule.GetLocalizedResource(""))
                strData = Globals.ThisAddIn.Application.Selection.Text
                strData = Replace(strData, "（", "")
                strData = Replace(strData, "）", "")
                ' Some characters are given by numeric code and others as literals; both forms go
                ' through the same Replace.
                strData = Replace(strData, Convert.ToChar(8220), "")
                strData = Replace(strData, Convert.ToChar(8216), "")
                strData = Replace(strData, Convert.ToChar(8217), "")
                ' Trim runs only at this point, so leading or trailing spaces exposed by the later
                ' replacements are kept.
                strData = Trim(Replace(strData, Convert.ToChar(8221), ""))
                strData = Replace(strData, "　", "")
                strData = Replace(strData, "~", "")
                strData = Replace(strData, "！", "")
                strData = Replace(strData, "“", "")
                strData = Replace(strData, "”", "")
                strData = Replace(strData, "‘", "")
                strData = Replace(strData, "’", "")
                strData = Replace(strData, "＝", "")
                strData = Replace(strData, ".", "")
                strData = Replace(strData, ",", "")
                strData = Replace(strData, "；", "")
                strData = Replace(strData, Convert.ToChar(8220), "")
                strData = Replace(strData, Convert.ToChar(8221), "")
                ' Setting Selection.Text replaces the whole selected range with the stripped
                ' string, so character formatting inside the selection is not kept per character.
                Globals.ThisAddIn.Application.Selection.Text = strData
                .EndCustomRecord()
            End With
        End If
    End Sub
#End Region


#Region " 段落设置 "

    ''' <summary>
    ''' Sets horizontal paragraph alignment and vertical cell alignment in one step, based on the
    ''' gallery item id, then refreshes the gallery image. For example, id
    ''' "word_alignment_RightBottom" gives the suffix "RightBottom", which sets right paragraph
    ''' alignment, bottom cell alignment, and the image "image_background|RightBottom".
    ''' </summary>
    Public Sub glyAlign_Click(ByVal control As Office.IRibbonControl, ByVal id As String, ByVal index As Integer)
        If StringProtection.StringTable.IsEnabled(260) = False Then Exit Sub
        With Globals.ThisAddIn.Application.UndoRecord
            .StartCustomRecord(AddinCommon.CommonModule.GetLocalizedResource(""))
            ' Any error from either assignment is swallowed. Paragraph alignment is set before
            ' cell alignment, so it stays applied if the Cells assignment fails, and Finally
            ' always closes the undo record.
            Try
                With Globals.ThisAddIn.Application.Selection
                    alignGalleryImage = "image_background|" & id.Replace("word_alignment_", "")
                    Select Case id.Replace("word_alignment_", "")
                        Case "LeftTop"
                            .ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                            .Cells.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalTop
                        Case "MiddleTop"
                            .ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                            .Cells.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalTop
                        Case "RightTop"
                            .ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphRight
                            .Cells.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalTop
                        Case "LeftCenter"
                            .ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                            .Cells.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter
                        Case "MiddleCenter"
                            .ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                            .Cells.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter
                        Case "RightCenter"
                            .ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphRight
                            .Cells.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter
                        Case "LeftBottom"
                            .ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
                            .Cells.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalBottom
                        Case "MiddleBottom"
                            .ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                            .Cells.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalBottom
                        Case "RightBottom"
                            .ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphRight
                            .Cells.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalBottom
                    End Select
                End With
            Catch ex As Exception
            Finally
                .EndCustomRecord()
            End Try
        End With
        ' Invalidating the control makes the ribbon call glyAlign_getImage again, so the gallery
        ' shows the image for the choice just made.
        ribbon.InvalidateControl("glyAlign")
    End Sub
    ''' <summary>
    ''' Ribbon callback for the gallery image. It returns Nothing until a gallery item has been
    ''' clicked.
    ''' </summary>
    Public Function glyAlign_getImage(ByVal control As Office.IRibbonControl) As String
        Return alignGalleryImage
    End Function

#End Region

#Region " 内容一"
    ''' <summary>
    ''' Shows Word's Enclose Characters dialog for the first selected character, then walks the
    ''' remaining characters one by one and applies the same dialog settings to each.
    ''' </summary>
    Public Sub btnAddSymbolText_Click(ByVal control As Office.IRibbonControl)
        If StringProtection.StringTable.IsEnabled(264) = False Then Exit Sub
        Call Application.DoEvents()
        ' Errors are skipped from here on, so the undo record is still ended and screen updating
        ' is still restored when any step fails.
        On Error Resume Next
        With Globals.ThisAddIn.Application
            .ScreenUpdating = False

            With Globals.ThisAddIn.Application.UndoRecord
                ' The undo record is named with the UI language ID instead of a resource text.
                .StartCustomRecord(Globals.ThisAddIn.Application.LanguageSettings.LanguageID(Office.MsoAppLanguageID.msoLanguageIDUI))
                ' The original range is saved before the selection is narrowed to one character,
                ' because its character count sets how many steps the loop takes.
                Dim rngSel As Word.Range = Globals.ThisAddIn.Application.Selection.Range
                Dim encloseDialog As Object
                encloseDialog = Globals.ThisAddIn.Application.Dialogs(Word.WdWordDialog.wdDialogFormatEncloseCharacters)
                Globals.ThisAddIn.Application.Selection.Characters(1).Select()
                ' Show applies the dialog to the first character only; when the user cancels it, the
                ' loop below takes no step. Option and Option2 are then read back so the same
                ' settings can be reused for the rest.
                Dim iLast As Integer = If(encloseDialog.Show() = -1, rngSel.Characters.Count, 1)
                Dim iOpt1 As Integer = encloseDialog.Option
                Dim iOpt2 As Integer = encloseDialog.Option2
                Dim iStart As Integer
                Dim strName As String
                Globals.ThisAddIn.Application.Selection.Characters(1).Next(Word.WdUnits.wdCharacter, 1).Select()
                ' The upper bound is read once before the loop starts, so characters the loop
                ' changes do not alter the number of steps.
                For i As Integer = 2 To iLast
                    If Globals.ThisAddIn.Application.Selection.Range.Characters(1).Fields.Count > 0 Then
                        ' When a character already carries a field, its field code text is cut
                        ' down to the part after the first double quote. With a code 10 characters
                        ' long and a quote at position 3, iStart is 4 and Mid takes 6 characters
                        ' (positions 4 to 9), so the last character is left out.
                        strName = Globals.ThisAddIn.Application.Selection.Range.Characters(1).Fields(1).Code.Text
                        iStart = InStr(strName, Chr(34)) + 1
                        strName = Mid$(strName, _
                        InStr(strName, Chr(34)) + 1, Len(strName) - iStart)
                        Globals.ThisAddIn.Application.Selection.Range.Characters(1).Text = strName
                        Globals.ThisAddIn.Application.Selection.Range.Characters(1).Select()
                    End If
                    ' Execute applies the stored settings to the current character only when
                    ' Option2 is nonzero.
                    If iOpt2 Then encloseDialog.Execute()
                    ' The selection does not move past the last character of the original range.
                    If i < rngSel.Characters.Count Then Globals.ThisAddIn.Application.Selection.Characters(1).Next(Word.WdUnits.wdCharacter, 1).Select()
                Next
                Globals.ThisAddIn.Application.ScreenUpdating = True
                .EndCustomRecord()
            End With
        End With
    End Sub
#End Region

#Region "带圈文字处理"
    Public Sub btnAdjustParagraph_Click(ByVal control As Office.IRibbonControl)
        AdjustParagraph()
    End Sub

    ''' <summary>
    ''' Adjusts the selected paragraphs to the usual body layout in one undo record: no left or right
    ''' indent, a first-line indent of two characters and justified alignment.
    ''' </summary>
    Private Sub AdjustParagraph()
        With Globals.ThisAddIn.Application
            .UndoRecord.StartCustomRecord(AddinCommon.CommonModule.GetLocalizedResource("段落调整"))
            With .Selection.ParagraphFormat
                .LeftIndent = 0
                .RightIndent = 0
                .CharacterUnitLeftIndent = 0
                .CharacterUnitRightIndent = 0
                .CharacterUnitFirstLineIndent = 2
                .Alignment = Word.WdParagraphAlignment.wdAlignParagraphJustify
            End With
            .UndoRecord.EndCustomRecord()
        End With
    End Sub

#End Region


#Region "我的正文"
    ''' <summary>
    ''' Resets spacing on the selected paragraphs for a tight list layout, then adds half a line
    ''' before the first paragraph and half a line after the last.
    ''' </summary>
    Public Sub btnMyBullet_Click(ByVal control As Office.IRibbonControl)
        If StringProtection.StringTable.IsEnabled(268) = False Then Exit Sub
        On Error Resume Next
        Application.DoEvents()
        With Globals.ThisAddIn.Application
            Dim myUndo As Microsoft.Office.Interop.Word.UndoRecord = Globals.ThisAddIn.Application.UndoRecord
            myUndo.StartCustomRecord(Globals.ThisAddIn.Application.LanguageSettings.LanguageID(Office.MsoAppLanguageID.msoLanguageIDUI))
            ' An empty selection skips all formatting, but the undo record is still opened and
            ' closed.
            If Len(.Selection.Range.Text) > 0 Then
                .Selection.ParagraphFormat.TabStops.ClearAll()
                With .Selection.ParagraphFormat
                    .LineUnitBefore = 0
                    .LineUnitAfter = 0
                    .AutoAdjustRightIndent = 0
                    ' -1 is the COM value for True.
                    .DisableLineHeightGrid = -1
                    .SpaceBefore = 0
                    .SpaceBeforeAuto = 0
                    .SpaceAfter = 0
                    .SpaceAfterAuto = 0
                    ' "At least 12 pt" lets lines with larger text grow while keeping normal lines
                    ' compact.
                    .LineSpacingRule = Word.WdLineSpacing.wdLineSpaceAtLeast
                    .LineSpacing = 12
                End With
                ' These two overrides come after the block above so they are not reset to zero.
                ' With a single paragraph, it gets both the 0.5 before and the 0.5 after.
                With .Selection.Paragraphs(1).Range.ParagraphFormat
                    .LineUnitBefore = 0.5
                End With
                With .Selection.Paragraphs(.Selection.Paragraphs.Count).Range.ParagraphFormat
                    .LineUnitAfter = 0.5
                End With
            End If
            myUndo.EndCustomRecord()
        End With
    End Sub

#End Region

#Region "照片--对齐选项"
    ''' <summary>
    ''' The control's Tag, set in the ribbon definition, is passed to AlignPhotoCenter unchanged.
    ''' Screen updating is off while it runs.
    ''' </summary>
    Public Sub btnAlignPhoto_Click(ByVal control As Office.IRibbonControl)
        System.Windows.Forms.Application.DoEvents()
        With Globals.ThisAddIn.Application
            .ScreenUpdating = False
            Call AlignPhotoCenter(control.Tag)
            .ScreenUpdating = True
        End With
    End Sub

    ''' <summary>
    ''' Centres the paragraphs that hold inline pictures, in one undo record: those in the selection
    ''' when the Tag is "Selection", otherwise those of the whole document.
    ''' </summary>
    Private Sub AlignPhotoCenter(ByVal scope As String)
        With Globals.ThisAddIn.Application
            .UndoRecord.StartCustomRecord(AddinCommon.CommonModule.GetLocalizedResource("图片居中"))
            For Each shp As Word.InlineShape In If(scope = "Selection", .Selection.InlineShapes, .ActiveDocument.InlineShapes)
                shp.Range.ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
            Next
            .UndoRecord.EndCustomRecord()
        End With
    End Sub
    ''' <summary>
    ''' Asks for a page scope and zoom percentages, then resizes every inline picture in that scope
    ''' inside one undo record.
    ''' </summary>
    Public Sub btnZoomPhoto_Click(ByVal control As Office.IRibbonControl)
        If StringProtection.StringTable.IsEnabled(272) = False Then Exit Sub

        System.Windows.Forms.Application.DoEvents()
        On Error Resume Next
        Dim intStartPage As Integer
        Dim intEndPage As Integer
        Dim intZoomHeight As Integer
        Dim intZoomWidth As Integer
        Dim zoomDialog As New frmSelectionOption
        zoomDialog.ShowType = 1
        zoomDialog.StartPage = 1
        ' The dialog's default page range runs from 1 to the page count of the first pane in the
        ' active window.
        zoomDialog.EndPage = Globals.ThisAddIn.Application.ActiveDocument.ActiveWindow.Panes(1).Pages.Count
        If zoomDialog.ShowDialog = DialogResult.OK Then
            With Globals.ThisAddIn.Application.UndoRecord
                .StartCustomRecord(Globals.ThisAddIn.Application.LanguageSettings.LanguageID(Office.MsoAppLanguageID.msoLanguageIDUI))
                With Globals.ThisAddIn.Application
                    .ScreenUpdating = False
                    Dim oImgShapes As Word.InlineShapes

                    Dim oImgShape As Word.InlineShape
                    oImgShapes = Nothing
                    intStartPage = zoomDialog.StartPage
                    intEndPage = zoomDialog.EndPage
                    intZoomHeight = zoomDialog.ZoomHeight
                    intZoomWidth = zoomDialog.ZoomWidth
                    'PageType 0：活动文档 
                    'PageType 1：当前页（书签 \Page）
                    'PageType 2:指定页 
                    Select Case zoomDialog.PageType
                        Case 0
                            oImgShapes = .ActiveDocument.InlineShapes
                        Case 1
                            ' Scope 1 takes only the pictures on the current page (Word's \Page bookmark).
                            .Selection.GoTo(What:=Word.WdGoToItem.wdGoToBookmark, Name:="\Page")
                            oImgShapes = .Selection.InlineShapes
                        Case 2
                            Dim lngStart As Integer
                            Dim lngEnd As Integer
                            lngStart = .Selection.GoTo(What:=Word.WdGoToItem.wdGoToPage, Which:=Word.WdGoToDirection.wdGoToFirst, Count:=intStartPage).Start
                            ' The end position is the start of the page after the chosen last
                            ' page. For pages 2 to 3, the range runs from the start of page 2 to
                            ' the start of page 4; a range ending at the last page runs to the end of the document.
                            lngEnd = .Selection.GoTo(What:=Word.WdGoToItem.wdGoToPage, Which:=Word.WdGoToDirection.wdGoToFirst, Count:=intEndPage + 1).Start
                            If intEndPage >= .ActiveDocument.ActiveWindow.Panes(1).Pages.Count Then lngEnd = .ActiveDocument.Content.End
                            .ActiveDocument.Range(Start:=lngStart, End:=lngEnd).Select()
                            oImgShapes = .Selection.InlineShapes
                    End Select
                    ' For any other PageType, oImgShapes stays Nothing, and On Error Resume Next
                    ' skips past the failing loop.
                    For Each oImgShape In oImgShapes
                        ' LockAspectRatio is set from the checkbox before the height and width are
                        ' assigned.
                        oImgShape.LockAspectRatio = zoomDialog.chbLock.Checked
                        ' The / operator does floating-point division, so 50 gives a factor of
                        ' 0.5: a 200 pt high picture becomes 100 pt high. With the aspect ratio
                        ' locked, the new height already scales the width.
                        oImgShape.Height = oImgShape.Height * (intZoomHeight / 100)
                        If Not oImgShape.LockAspectRatio Then oImgShape.Width = oImgShape.Width * (intZoomWidth / 100)
                    Next
                End With
                .EndCustomRecord()
                Globals.ThisAddIn.Application.ScreenUpdating = True
            End With
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Centers the selected table cells vertically. Any error, such as a selection outside a table,
    ''' is ignored.
    ''' </summary>
    Public Sub btnAlignMiddle_Click(ByVal control As Office.IRibbonControl)
        Try
            With Globals.ThisAddIn.Application.Selection
                .Cells.VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter
            End With
        Catch ex As Exception
        End Try
        ' The invalidate call makes the ribbon query this button's state again.
        ribbon.InvalidateControl("btnAlignMiddle")
    End Sub

    ''' <summary>
    ''' Centers the selected paragraphs horizontally and ignores any error.
    ''' </summary>
    Public Sub btnAlignCenter_Click(ByVal control As Office.IRibbonControl)
        Try
            With Globals.ThisAddIn.Application.Selection
                .ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
            End With
        Catch ex As Exception
        End Try
        ribbon.InvalidateControl("btnAlignCenter")
    End Sub

    ''' <summary>
    ''' Opens the date options form modally and does not check its result.
    ''' </summary>
    Public Sub btnInsertDateOption_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim frm As New frmInsertDateOption
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' DoEvents lets pending ribbon messages finish before Word's built-in AutoCorrect dialog
    ''' opens.
    ''' </summary>
    Public Sub btnShowAutoCorrect_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Call Application.DoEvents()
        Dim oDialog As Word.Dialog = Globals.ThisAddIn.Application.Dialogs(Word.WdWordDialog.wdDialogToolsAutoCorrect)
        oDialog.Show()
    End Sub

End Class
