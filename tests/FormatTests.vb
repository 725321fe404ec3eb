Imports System.Windows.Forms
Imports Word = Microsoft.Office.Interop.Word

''' <summary>Formatting and view jobs, run from the ribbon on documents made for them.</summary>
Public Class FormatTests

    ''' <summary>A 200x100 pixel picture (150x75 pt) inserted at position at.</summary>
    Private Shared Function Picture(ByVal s As Session, ByVal at As Integer) As Word.InlineShape
        Dim file As String = s.Path("p.png")
        Using b As New Drawing.Bitmap(200, 100)
            b.SetResolution(96, 96)
            b.Save(file, Drawing.Imaging.ImageFormat.Png)
        End Using
        Return s.Doc.InlineShapes.AddPicture(file, Range:=s.Doc.Range(at, at))
    End Function

    ''' <summary>Fills frmSelectionOption: page scope radio, height and width percent, lock; then OK.</summary>
    Private Shared Function ZoomAnswer(ByVal scope As String, ByVal height As Integer, ByVal width As Integer, ByVal lock As Boolean) As Action(Of Form)
        Return Sub(f)
                   Ctl(Of RadioButton)(f, scope).Checked = True
                   Ctl(Of CheckBox)(f, "chbLock").Checked = lock
                   Ctl(Of NumericUpDown)(f, "nudHeight").Value = height
                   Ctl(Of NumericUpDown)(f, "nudWidth").Value = width
                   Ctl(Of Button)(f, "btnOK").PerformClick()
               End Sub
    End Function

    ''' <summary>Superscript, subscript and the shading label: unregistered, both stop at their licence check.</summary>
    <Fact>
    Public Sub SuperscriptAndShadingLabelStopAtTheLicenceCheck()
        Using s As New Session("H2O")
            s.Doc.Range(1, 2).Select()
            s.Host.Click("btnSuperscript", True)
            s.Host.Click("btnSubscript", True)
            Assert.Equal(0, s.Doc.Range(1, 2).Font.Superscript)
            Assert.Equal(0, s.Doc.Range(1, 2).Font.Subscript)
            Assert.Null(s.Host.Label(s.Host.Find("图片底纹")))
        End Using
    End Sub

    ''' <summary>Automatic shading boxes the selected paragraphs; pressing again removes the box and restores the spacing.</summary>
    <Fact>
    Public Sub CharShadingBoxesTheParagraphsAndRemovesTheBox()
        Using s As New Session("one" & vbCr & "two" & vbCr & "three")
            s.Doc.Range(0, 6).Select()
            s.Host.Click("ShadingAutomatic", True)
            Dim f As Word.ParagraphFormat = s.Doc.Paragraphs(1).Format
            Assert.NotEqual(Word.WdTextureIndex.wdTextureNone, f.Shading.Texture)
            Assert.Equal(Word.WdLineStyle.wdLineStyleSingle, f.Borders(Word.WdBorderType.wdBorderTop).LineStyle)
            Assert.Equal(s.App.CentimetersToPoints(2), s.Doc.Paragraphs(2).LeftIndent)
            Assert.Equal(1.0!, s.Doc.Paragraphs(1).LineUnitBefore)
            Assert.Equal(0.5!, s.Doc.Paragraphs(2).LineUnitAfter)
            Assert.Equal(0.0!, s.Doc.Paragraphs(3).LeftIndent)
            Assert.True(s.Host.Pressed(s.Host.Find("ShadingAutomatic")))

            s.Host.Click("ShadingAutomatic", False)
            f = s.Doc.Paragraphs(1).Format
            Assert.Equal(Word.WdTextureIndex.wdTextureNone, f.Shading.Texture)
            Assert.Equal(Word.WdLineStyle.wdLineStyleNone, f.Borders(Word.WdBorderType.wdBorderTop).LineStyle)
            Assert.Equal(0.0!, f.LeftIndent)
            Assert.Equal(0.0!, s.Doc.Paragraphs(1).LineUnitBefore)
            Assert.False(s.Host.Pressed(s.Host.Find("ShadingAutomatic")))
        End Using
    End Sub

    ''' <summary>The colour button boxes the paragraph in the colour chosen; cancelling the colour changes nothing.</summary>
    <Fact>
    Public Sub ShadingColourBoxesOnlyWhenAColourIsChosen()
        Using s As New Session("one")
            Using New Answers("Cancel")
                s.Host.Click("设置底纹颜色")
            End Using
            Assert.Equal(Word.WdLineStyle.wdLineStyleNone, s.Doc.Paragraphs(1).Borders(Word.WdBorderType.wdBorderLeft).LineStyle)
            Using New Answers("OK")
                s.Host.Click("设置底纹颜色")
            End Using
            Assert.Equal(Word.WdLineStyle.wdLineStyleSingle, s.Doc.Paragraphs(1).Borders(Word.WdBorderType.wdBorderLeft).LineStyle)
            Assert.True(s.Host.Pressed(s.Host.Find("ShadingAutomatic")))
        End Using
    End Sub

    ''' <summary>A picture shading choice only opens Word's format tab and becomes the button's image.</summary>
    <Fact>
    Public Sub ShadingPictureChoiceOnlyOpensTheFormatTab()
        Using s As New Session("one")
            s.Host.Click("字底色", True)
            Assert.Equal({"ShowFormatRibbonTab"}, s.App.CommandBars.Executed)
            Assert.Equal(Word.WdLineStyle.wdLineStyleNone, s.Doc.Paragraphs(1).Borders(Word.WdBorderType.wdBorderLeft).LineStyle)
            Assert.Equal("字底色", s.Host.Ask(s.Host.Find("图片底纹"), "getImage", Nothing))
        End Using
    End Sub

    ''' <summary>The styles pane opens filtered to the styles in use.</summary>
    <Fact>
    Public Sub StylePaneOpensOnTheStylesInUse()
        Using s As New Session("one")
            s.Doc.FormattingShowFilter = Word.WdShowFilter.wdShowFilterStylesAll
            s.Host.Click("btnStylePane")
            Assert.Equal(Word.WdShowFilter.wdShowFilterStylesInUse, s.Doc.FormattingShowFilter)
            Assert.Contains("ApplyStyles", s.App.CommandBars.Executed)
        End Using
    End Sub

    ''' <summary>A gallery item aligns the paragraph and the cell, and becomes the gallery's image.</summary>
    <Fact>
    Public Sub AlignGalleryAlignsParagraphAndCell()
        Using s As New Session("x")
            Dim t As Word.Table = s.Doc.Tables.Add(s.Doc.Range(0, 0), 2, 2)
            t.Cell(1, 1).Range.Select()
            s.Host.Choose("glyAlign", "word_alignment_RightBottom")
            Assert.Equal(Word.WdParagraphAlignment.wdAlignParagraphRight, t.Cell(1, 1).Range.ParagraphFormat.Alignment)
            Assert.Equal(Word.WdCellVerticalAlignment.wdCellAlignVerticalBottom, t.Cell(1, 1).VerticalAlignment)
            Assert.Equal(Word.WdCellVerticalAlignment.wdCellAlignVerticalTop, t.Cell(1, 2).VerticalAlignment)
            Assert.NotEqual(Word.WdParagraphAlignment.wdAlignParagraphRight, t.Cell(1, 2).Range.Paragraphs(1).Alignment)
            Assert.Equal("image_background|RightBottom", s.Host.Ask(s.Host.Find("glyAlign"), "getImage", Nothing))
        End Using
    End Sub

    ''' <summary>The two centring buttons centre the cell vertically and the paragraph horizontally.</summary>
    <Fact>
    Public Sub CentringButtonsCentreCellAndParagraph()
        Using s As New Session("x")
            Dim t As Word.Table = s.Doc.Tables.Add(s.Doc.Range(0, 0), 2, 2)
            t.Rows(1).Range.Select()
            s.Host.Click("btnAlignMiddle")
            s.Host.Click("btnAlignCenter")
            Assert.Equal(Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter, t.Cell(1, 2).VerticalAlignment)
            Assert.Equal(Word.WdParagraphAlignment.wdAlignParagraphCenter, t.Cell(1, 2).Range.ParagraphFormat.Alignment)
            Assert.Equal(Word.WdCellVerticalAlignment.wdCellAlignVerticalTop, t.Cell(2, 1).VerticalAlignment)
            Assert.NotEqual(Word.WdParagraphAlignment.wdAlignParagraphCenter, t.Cell(2, 1).Range.Paragraphs(1).Alignment)
        End Using
    End Sub

    ''' <summary>Paragraph adjusting gives the body layout: no side indents, two characters first line, justified.</summary>
    <Fact>
    Public Sub AdjustParagraphGivesTheBodyLayout()
        Using s As New Session("one" & vbCr & "two")
            s.Doc.Paragraphs(1).LeftIndent = 30
            s.Doc.Paragraphs(1).Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
            s.Doc.Range(0, 1).Select()
            s.Host.Click("btnAdjustParagraph")
            Dim p As Word.Paragraph = s.Doc.Paragraphs(1)
            Assert.Equal(0.0!, p.LeftIndent)
            Assert.Equal(2.0!, p.CharacterUnitFirstLineIndent)
            Assert.Equal(Word.WdParagraphAlignment.wdAlignParagraphJustify, p.Alignment)
            Assert.Equal(0.0!, s.Doc.Paragraphs(2).CharacterUnitFirstLineIndent)
        End Using
    End Sub

    ''' <summary>Tight spacing: at least 12 pt lines, no space between, half a line before the first and after the last.</summary>
    <Fact>
    Public Sub TightBulletSpacing()
        Using s As New Session("one" & vbCr & "two" & vbCr & "three")
            s.Doc.Paragraphs(2).SpaceBefore = 10
            s.Doc.Range(0, 9).Select()
            s.Host.Click("btnMyBullet")
            Assert.Equal(Word.WdLineSpacing.wdLineSpaceAtLeast, s.Doc.Paragraphs(2).LineSpacingRule)
            Assert.Equal(12.0!, s.Doc.Paragraphs(2).LineSpacing)
            Assert.Equal(0.0!, s.Doc.Paragraphs(2).SpaceBefore)
            Assert.Equal(0.5!, s.Doc.Paragraphs(1).LineUnitBefore)
            Assert.Equal(0.0!, s.Doc.Paragraphs(2).LineUnitAfter)
            Assert.Equal(0.5!, s.Doc.Paragraphs(3).LineUnitAfter)
        End Using
    End Sub

    ''' <summary>Picture centring takes the pictures of the selection, or of the whole document.</summary>
    <Fact>
    Public Sub PictureCentringTakesTheSelectionOrTheDocument()
        Using s As New Session("a" & vbCr & "b" & vbCr & "c")
            Dim one As Word.InlineShape = Picture(s, 0)
            Dim two As Word.InlineShape = Picture(s, 5)
            s.Doc.Range(0, 1).Select()
            s.Host.Click("btnAlignPhoto")
            Assert.Equal(Word.WdParagraphAlignment.wdAlignParagraphCenter, one.Range.ParagraphFormat.Alignment)
            Assert.NotEqual(Word.WdParagraphAlignment.wdAlignParagraphCenter, two.Range.ParagraphFormat.Alignment)
            s.Host.Click("btnAlignPhotoAll")
            Assert.Equal(Word.WdParagraphAlignment.wdAlignParagraphCenter, two.Range.ParagraphFormat.Alignment)
            Assert.NotEqual(Word.WdParagraphAlignment.wdAlignParagraphCenter, s.Doc.Paragraphs(2).Alignment)
        End Using
    End Sub

    ''' <summary>Pictures of the whole document are scaled by the height percent, keeping their aspect.</summary>
    <Fact>
    Public Sub ZoomPhotoScalesEveryPictureKeepingItsAspect()
        Using s As New Session("a" & ChrW(12) & "b")
            Dim one As Word.InlineShape = Picture(s, 0)
            Dim two As Word.InlineShape = Picture(s, 3)
            Using New Answers(ZoomAnswer("rbtnAllPage", 50, 50, True))
                s.Host.Click("btnZoomPhoto")
            End Using
            Assert.Equal({75.0!, 37.5!, 75.0!, 37.5!}, {one.Width, one.Height, two.Width, two.Height})
        End Using
    End Sub

    ''' <summary>On the current page only, with the aspect unlocked, each side takes its own percent once.</summary>
    <Fact>
    Public Sub ZoomPhotoOnTheCurrentPageScalesEachSideOnce()
        Using s As New Session("a" & ChrW(12) & "b")
            Dim one As Word.InlineShape = Picture(s, 0)
            Dim two As Word.InlineShape = Picture(s, 3)
            s.Doc.Range(3, 3).Select()
            Using New Answers(ZoomAnswer("rbtnCurPage", 50, 200, False))
                s.Host.Click("btnZoomPhoto")
            End Using
            Assert.Equal({150.0!, 75.0!}, {one.Width, one.Height})
            Assert.Equal({300.0!, 37.5!}, {two.Width, two.Height})
        End Using
    End Sub

    ''' <summary>Chosen pages through the last one take the last page's pictures too, and none before them.</summary>
    <Fact>
    Public Sub ZoomPhotoOnChosenPagesTakesTheLastPage()
        Using s As New Session("a" & ChrW(12) & "b" & ChrW(12) & "c")
            Dim one As Word.InlineShape = Picture(s, 0)
            Dim two As Word.InlineShape = Picture(s, 3)
            Dim three As Word.InlineShape = Picture(s, 6)
            Using New Answers(New Action(Of Form)(Sub(f)
                                                      Ctl(Of RadioButton)(f, "rbtnSetPage").Checked = True
                                                      Ctl(Of NumericUpDown)(f, "nudStart").Value = 2
                                                      ZoomAnswer("rbtnSetPage", 50, 50, True)(f)
                                                  End Sub))
                s.Host.Click("btnZoomPhoto")
            End Using
            Assert.Equal({150.0!, 75.0!, 75.0!}, {one.Width, two.Width, three.Width})
        End Using
    End Sub

    ''' <summary>A spacing button sets the selection's line spacing and alone shows pressed.</summary>
    <Fact>
    Public Sub LineSpacingButtonSetsTheSpacing()
        Using s As New Session("one" & vbCr & "two")
            s.Doc.Range(0, 1).Select()
            s.Host.Click("btnlineSpacing15")
            Assert.Equal(18.0!, s.Doc.Paragraphs(1).LineSpacing)
            Assert.NotEqual(18.0!, s.Doc.Paragraphs(2).LineSpacing)
            Assert.True(s.Host.Pressed(s.Host.Find("btnlineSpacing15")))
            Assert.False(s.Host.Pressed(s.Host.Find("btnlineSpacing10")))
        End Using
    End Sub

    ''' <summary>
    ''' Six pages, first page unnumbered, sections ending at pages 2 and 4: four sections, the last
    ''' three numbered from 1 in their chosen styles, in the footer font kept when the font dialog is cancelled;
    ''' clearing removes the breaks again.
    ''' </summary>
    <Fact>
    Public Sub PageNumbersBySectionAndClearing()
        Using s As New Session(String.Join(ChrW(12), {"p1", "p2", "p3", "p4", "p5", "p6"}))
            s.Doc.Sections(1).Footers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Font.Name = "Courier New"
            s.Host.Click("btnPageNums")
            Dim f As Form = Application.OpenForms.OfType(Of frmAutoPageNums)().Single()
            Using New Answers("Cancel")
                Ctl(Of Button)(f, "btnFont").PerformClick()
            End Using
            Ctl(Of CheckBox)(f, "chbNotNumsFirst").Checked = True
            Ctl(Of NumericUpDown)(f, "nudEnd1").Value = 2
            Ctl(Of NumericUpDown)(f, "nudEnd2").Value = 4
            Ctl(Of ComboBox)(f, "cobStyle2").SelectedIndex = 1
            Ctl(Of Button)(f, "btnSet").PerformClick()
            Assert.True(f.IsDisposed)
            Assert.Equal(4, s.Doc.Sections.Count)
            Assert.Equal(6, s.Doc.ActiveWindow.Panes(1).Pages.Count)
            Assert.Equal({"p1", "p2", "p3" & ChrW(12) & "p4", "p5" & ChrW(12) & "p6"}, s.Doc.Sections.Cast(Of Word.Section)().Select(Function(x) x.Range.Text.Trim(ChrW(12), ChrW(13))))
            Dim numbers = s.Doc.Sections.Cast(Of Word.Section)().Select(Function(x) x.Footers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).PageNumbers).ToList()
            Assert.Equal({0, 1, 1, 1}, numbers.Select(Function(n) n.Count))
            Assert.Equal({"wdPageNumberStyleArabic", "wdPageNumberStyleUppercaseRoman", "wdPageNumberStyleArabic"}, numbers.Skip(1).Select(Function(n) n.NumberStyle.ToString()))
            Assert.All(numbers.Skip(1), Sub(n) Assert.True(n.RestartNumberingAtSection AndAlso n.StartingNumber = 1))
            Assert.Equal(Word.WdSectionStart.wdSectionContinuous, s.Doc.Sections(2).PageSetup.SectionStart)
            Assert.Equal("Courier New", s.Doc.Sections(2).Footers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Font.Name)

            s.Host.Click("btnPageNums")
            f = Application.OpenForms.OfType(Of frmAutoPageNums)().Single()
            Assert.Equal(1, Ctl(Of ComboBox)(f, "cobStyle2").SelectedIndex)
            Ctl(Of Button)(f, "btnClearAll").PerformClick()
            f.Close()
            Assert.Equal(1, s.Doc.Sections.Count)
            Assert.Equal(String.Join(ChrW(12), {"p1", "p2", "p3", "p4", "p5", "p6"}), s.Text)
        End Using
    End Sub

    ''' <summary>The zoom presets ask Word for page width, then one or two pages; text width fits the text.</summary>
    <Fact>
    Public Sub ZoomPresetsAskWordForTheirViews()
        Using s As New Session("x")
            s.Host.Click("btnZoomOnePage")
            s.Host.Click("btnZoomTwoPages")
            s.Host.Click("btnZoomOptimalHeight")
            Assert.Equal({"ZoomPageWidth", "ZoomOnePage", "ZoomPageWidth", "ZoomTwoPages", "ZoomPageWidth", "ZoomOnePage"}, s.App.CommandBars.Executed)
            s.Host.Click("btnZoomOptimalText")
            Assert.Equal(Word.WdPageFit.wdPageFitTextFit, s.App.ActiveWindow.View.Zoom.PageFit)
        End Using
    End Sub

    ''' <summary>The display menu's boxes set Word's view flags and read them back.</summary>
    <Fact>
    Public Sub DisplayMenuSetsViewFlags()
        Using s As New Session("x")
            s.Host.Click("mnuDisplayRuler", False)
            s.Host.Click("mnuDisplayHiddenText", True)
            s.Host.Click("mnuDisplayErrors", False)
            s.Host.Click("mnuDisplayBalanceSBCS", True)
            Assert.False(s.App.ActiveWindow.DisplayRulers)
            Assert.True(s.App.ActiveWindow.View.ShowHiddenText AndAlso s.App.ActiveWindow.View.ShowAll)
            Assert.False(s.Doc.ShowSpellingErrors OrElse s.Doc.ShowGrammaticalErrors)
            Assert.False(s.Doc.Compatibility(Word.WdCompatibility.wdDisableOTKerning))
            Assert.Equal({False, True, False, True}, {"mnuDisplayRuler", "mnuDisplayHiddenText", "mnuDisplayErrors", "mnuDisplayBalanceSBCS"}.Select(Function(id) s.Host.Pressed(s.Host.Find(id))))
        End Using
    End Sub

    ''' <summary>The language chosen is stored for the user and still pressed after Word restarts.</summary>
    <Fact>
    Public Sub LanguageChoiceIsKeptAcrossARestart()
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentUICulture
        Try
            Using s As New Session("x")
                s.Host.Click("btnLanguageENU", True)
                Assert.Equal("en-US", Threading.Thread.CurrentThread.CurrentUICulture.Name)
                Assert.Contains("*", s.Host.UI.Invalidated)
                Dim again As New WordHost.RibbonHost(s.App)
                Assert.True(again.Pressed(again.Find("btnLanguageENU")))
                Assert.False(again.Pressed(again.Find("btnLanguageCHS")))
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentUICulture = culture
        End Try
    End Sub

    ''' <summary>The edit-links button is enabled and opens Word's Links dialog.</summary>
    <Fact>
    Public Sub EditLinksOpensWordsLinksDialog()
        Using s As New Session("x")
            Assert.True(s.Host.Enabled(s.Host.Find("btnEditLinks")))
            s.Host.Click("btnEditLinks")
            Assert.Equal(Word.WdWordDialog.wdDialogEditLinks, s.App.Dialogs.Shown.Single())
        End Using
    End Sub

    ''' <summary>The date chosen in the list is typed at the selection.</summary>
    <Fact>
    Public Sub InsertDateTypesTheChosenFormat()
        Using s As New Session("Date: ")
            s.Doc.Range(6, 6).Select()
            Using New Answers(New Action(Of Form)(Sub(f)
                                                      Ctl(Of ListBox)(f, "lstFormats").SelectedIndex = 2
                                                      Ctl(Of Button)(f, "btnOK").PerformClick()
                                                  End Sub))
                s.Host.Click("btnInsertDateOption")
            End Using
            Assert.Equal("Date: " & Now.ToString("yyyy-MM-dd"), s.Text)
        End Using
    End Sub

    ''' <summary>The AutoCorrect button opens Word's AutoCorrect dialog.</summary>
    <Fact>
    Public Sub AutoCorrectOpensWordsDialog()
        Using s As New Session("x")
            s.Host.Click("btnShowAutoCorrect")
            Assert.Equal(Word.WdWordDialog.wdDialogToolsAutoCorrect, s.App.Dialogs.Shown.Single())
        End Using
    End Sub

    ''' <summary>Select-shapes toggles Word's object selection; the selection pane opens with its gridlines once.</summary>
    <Fact>
    Public Sub SelectShapesAndSelectionPaneRunWordsCommands()
        Using s As New Session("x")
            s.Host.Click("btnSelectShapes", True)
            Assert.True(s.Host.Pressed(s.Host.Find("btnSelectShapes")))
            s.Host.Click("btnSelectionPane")
            s.Host.Click("btnSelectionPane")
            Assert.Equal({"ObjectSelect", "SelectionPane", "TogglePaneViewGridlines", "SelectionPane"}, s.App.CommandBars.Executed)
        End Using
    End Sub

    ''' <summary>Page optimisation hides the page gaps and fits the page; unchecked, it shows them again.</summary>
    <Fact>
    Public Sub PageOptimisationHidesPageGapsAndUndoesIt()
        Using s As New Session("x")
            s.Host.Click("ckbOptimization", True)
            Assert.False(s.App.ActiveWindow.View.DisplayPageBoundaries)
            Assert.Equal(Word.WdPageFit.wdPageFitBestFit, s.App.ActiveWindow.View.Zoom.PageFit)
            Assert.True(s.Host.Pressed(s.Host.Find("ckbOptimization")))
            s.Host.Click("ckbOptimization", False)
            Assert.True(s.App.ActiveWindow.View.DisplayPageBoundaries)
            Assert.False(s.Host.Pressed(s.Host.Find("ckbOptimization")))
        End Using
    End Sub

    ''' <summary>
    ''' The title format is taken in Word's Font dialog (which shows the font at the document's
    ''' start); OK applies it with the indent to the selected paragraph; run again there, it takes the
    ''' indent off and takes the restore format, set in the same dialog. The dialog gives the colour as
    ''' Word's colour index.
    ''' </summary>
    <Fact>
    Public Sub TitleParagraphTakesTheFormatSetInTheSettings()
        Using s As New Session("Title" & vbCr & "Body")
            With s.Doc.Paragraphs(1).Range.Font
                .Name = "黑体" : .Size = 16 : .Bold = -1 : .Color = Word.WdColor.wdColorRed
            End With
            s.Doc.Range(7, 7).Select()
            Using New Answers(New Action(Of Form)(Sub(f)
                                                      Ctl(Of Button)(f, "btnFindFont").PerformClick()
                                                      Ctl(Of Button)(f, "btnRepFont").PerformClick()
                                                      Ctl(Of NumericUpDown)(f, "nudIndent").Value = 2
                                                      Ctl(Of Button)(f, "btnOK").PerformClick()
                                                  End Sub))
                s.Host.Click("btnVoaSetting")
            End Using
            Dim body As Word.Range = s.Doc.Paragraphs(2).Range
            Assert.Equal({"黑体", "16", "-1"}, {body.Font.Name, CStr(body.Font.Size), CStr(body.Font.Bold)})
            Assert.Equal(Word.WdColor.wdColorRed, body.Font.Color)
            Assert.Equal(2.0!, body.ParagraphFormat.CharacterUnitLeftIndent)
            Assert.Equal(7, s.App.Selection.Start)
            s.Host.Click("btnVOA")
            Assert.Equal(0.0!, body.ParagraphFormat.CharacterUnitLeftIndent)
            Assert.Equal(Word.WdColor.wdColorRed, body.Font.Color)
        End Using
    End Sub

    ''' <summary>The magnifier's program is not in the system folder here, so the user is warned.</summary>
    <Fact>
    Public Sub MagnifierWarnsWhenItsProgramIsMissing()
        Using s As New Session("x")
            Using a As New Answers("OK")
                s.Host.Click("btnMagnifyer")
                Assert.Single(a.Shown)
            End Using
        End Using
    End Sub

End Class
