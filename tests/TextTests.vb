Imports System.Windows.Forms
Imports Word = Microsoft.Office.Interop.Word

''' <summary>Text clean-up and conversion, run from the ribbon on documents holding the text.</summary>
Public Class TextTests

    ''' <summary>The add-in's open modeless window of that type.</summary>
    Private Shared Function Open(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Last(Function(f) f.Visible)
    End Function

    Private Shared Sub Press(ByVal f As Form, ByVal name As String)
        Ctl(Of Button)(f, name).PerformClick()
    End Sub

    ''' <summary>Fills a dialog with the action, then clicks its buttons of those names, in order, once the answer is over.</summary>
    Private Shared Function Fill(ByVal setUp As Action(Of Form), ParamArray buttons() As String) As Action(Of Form)
        Return Sub(f)
                   setUp(f)
                   f.BeginInvoke(New Action(Sub() Array.ForEach(buttons, Sub(b) Press(f, b))))
               End Sub
    End Function

    Private Shared Sub SelectText(ByVal s As Session, ByVal start As Integer, ByVal [end] As Integer)
        s.Doc.Range(start, [end]).Select()
    End Sub

    ''' <summary>The text button opens the trim form, which removes the spaces at both ends of each line and joins runs of tabs; it opens again after OK.</summary>
    <Fact>
    Public Sub TrimSpaceRemovesSpacesAndJoinsTabs()
        Using s As New Session("  a b  " & vbCr & "   " & vbCr & "c" & vbTab & vbTab & vbTab & "d ")
            s.Host.Click("btnTrimSpace")
            Press(Open(Of frmTrimSpace)(), "btnOK")
            Assert.Equal("a b" & vbCr & vbCr & "c" & vbTab & "d", s.Text)
            s.Doc.Content.InsertAfter(vbCr & "  e")
            s.Host.Click("btnTrimSpace")
            Press(Open(Of frmTrimSpace)(), "btnOK")
            Assert.EndsWith("d" & vbCr & "e", s.Text)
        End Using
    End Sub

    ''' <summary>Trimming a selection keeps its formatting, and the other option makes full-width spaces half-width.</summary>
    <Fact>
    Public Sub TrimSpaceKeepsFormatsAndHalvesFullWidthSpaces()
        Using s As New Session("a" & vbCr & "b" & ChrW(&H3000) & "c")
            s.Doc.Paragraphs(2).Range.Font.Bold = -1
            SelectText(s, 0, 5)
            s.Host.Click("btnTrimSpace")
            Press(Open(Of frmTrimSpace)(), "btnOK")
            Assert.Equal(-1, CInt(s.Doc.Range(2, 3).Font.Bold))
            s.Host.Click("btnTrimSpace")
            Dim f As frmTrimSpace = Open(Of frmTrimSpace)()
            Ctl(Of RadioButton)(f, "rbtnAll").Checked = True
            Press(f, "btnOK")
            Assert.Equal("a" & vbCr & "b c", s.Text)
        End Using
    End Sub

    ''' <summary>Soft returns become paragraphs, an empty paragraph follows each, and empty ones go again.</summary>
    <Fact>
    Public Sub ParagraphMarksAreFixedAddedAndRemoved()
        Using s As New Session("a" & ChrW(11) & "b")
            s.Host.Click("btnFixedReturn")
            Assert.Equal("a" & vbCr & "b", s.Text)
            s.Host.Click("btnAddReturn")
            Assert.Equal("a" & vbCr & vbCr & "b", s.Text)
            s.Host.Click("btnRemoveReturn")
            Assert.Equal("a" & vbCr & "b", s.Text)
        End Using
    End Sub

    ''' <summary>Half-width text becomes full-width, commas become enumeration commas, and the text button repeats the last.</summary>
    <Fact>
    Public Sub WidthAndCommaConversionAndTheTextButtonRepeatsTheLast()
        Using s As New Session("a,1 b")
            s.Host.Click("_45608")
            Assert.Equal("ａ，１　ｂ", s.Text)
            Assert.Equal("半角转全角", s.Host.Label(s.Host.Find("btnTrimSpace")))
            s.Host.Click("_45636")
            Assert.Equal("ａ、１　ｂ", s.Text)
            s.Doc.Content.Text = "x,y"
            s.Host.Click("btnTrimSpace")
            Assert.Equal("x、y", s.Text)
        End Using
    End Sub

    ''' <summary>Automatic numbering is taken off the selected paragraphs.</summary>
    <Fact>
    Public Sub ListNumbersAreRemoved()
        Using s As New Session("one" & vbCr & "two")
            s.Doc.Content.ListFormat.ApplyListTemplate(Nothing)
            s.Doc.Content.Select()
            s.Host.Click("btnRemoveList")
            Assert.All(s.Doc.Paragraphs.Cast(Of Word.Paragraph)(), Sub(p) Assert.Equal("", p.Range.ListFormat.ListString))
            Assert.Equal("one" & vbCr & "two", s.Text)
        End Using
    End Sub

    ''' <summary>Line breaks followed by at least the given number of digits go with the digits.</summary>
    <Fact>
    Public Sub LineNumberRunsAreRemoved()
        Using s As New Session("a" & ChrW(11) & "1234b" & ChrW(11) & "12c")
            Using New Answers("3")
                s.Host.Click("btnRemoveNumsLine")
            End Using
            Assert.Equal("ab" & ChrW(11) & "12c", s.Text)
        End Using
    End Sub

    ''' <summary>The marked text becomes italic, the rest stays upright.</summary>
    <Fact>
    Public Sub MarkedTextBecomesItalic()
        Using s As New Session("x (<<*>>) y")
            s.Host.Click("btnSetFontItalic")
            Assert.Equal(-1, CInt(s.Doc.Range(2, 9).Font.Italic))
            Assert.Equal("Times New Roman", s.Doc.Range(2, 9).Font.NameAscii)
            Assert.Equal(0, CInt(s.Doc.Range(0, 1).Font.Italic))
            Assert.Equal("x (<<*>>) y", s.Text)
        End Using
    End Sub

    ''' <summary>The selection goes through the ANSI code page: what it cannot hold becomes "?".</summary>
    <Fact>
    Public Sub UnicodeToAnsiReplacesWhatTheCodePageLacks()
        Dim was As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("zh-CN")
        Try
            Using s As New Session("中文" & ChrW(&HD83D) & ChrW(&HDE00))
                s.Doc.Content.Select()
                s.Host.Click("btnUnicodeToANSI")
                Assert.Equal("中文??", s.Text)
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = was
        End Try
    End Sub

    ''' <summary>Quotes, brackets and punctuation are stripped from the selection.</summary>
    <Fact>
    Public Sub QuotesAndPunctuationAreCleared()
        Using s As New Session(ChrW(8220) & "甲" & ChrW(8221) & "（乙）！丙.丁,戊；")
            SelectText(s, 0, s.Text.Length)
            s.Host.Click("btnClearSymbo")
            Assert.Equal("甲乙丙丁戊", s.Text)
        End Using
    End Sub

    ''' <summary>The years are found and rewritten through the conversion tables, which are hidden, so they stay.</summary>
    <Fact>
    Public Sub YearNumbersAreRewrittenThroughTheHiddenTables()
        Using s As New Session("2023年和1999年")
            s.Host.Click("btnYearNumChange")
            Dim f As frmYearNumChange = Open(Of frmYearNumChange)()
            Press(f, "btnOK")
            Assert.True(f.IsDisposed)
            Assert.Equal("2023年和1999年", s.Text)
            Assert.Contains("给文档前添加空格", s.App.UndoRecord.Records)
        End Using
    End Sub

    ''' <summary>GBK text written as UTF-8 and read back as GBK is written back in place of the selection.</summary>
    <Fact>
    Public Sub TranscodingReplacesTheSelection()
        Using s As New Session("你好")
            SelectText(s, 0, 2)
            s.Host.Click("btnCopyAsBig5")
            Dim f As frmTransCode = Open(Of frmTransCode)()
            Ctl(Of RadioButton)(f, "rbtnGBKToUTF").Checked = True
            Press(f, "btnOK")
            Assert.Equal("浣犲ソ", s.Text)
        End Using
    End Sub

    ''' <summary>Unregistered, the currency format stops at its licence check.</summary>
    <Fact>
    Public Sub CurrencySymbolStopsAtTheLicenceCheck()
        Using s As New Session("1234.5"), a As New Answers()
            SelectText(s, 0, 6)
            s.Host.Click("btnAddCurrencySymbol")
            Assert.Empty(a.Shown)
            Assert.Equal("1234.5", s.Text)
        End Using
    End Sub

    ''' <summary>Unregistered, the symbol gallery stops at its licence check.</summary>
    <Fact>
    Public Sub SymbolGalleryStopsAtTheLicenceCheck()
        Using s As New Session("ab")
            s.Host.Choose("glyAddSymbol", "sym_SimSun_9733")
            Assert.Equal("ab", s.Text)
            Assert.Equal("", s.Host.Label(s.Host.Find("btnAddSymbo")))
        End Using
    End Sub

    ''' <summary>Word's Enclose Characters dialog is shown for the selection; the text stays.</summary>
    <Fact>
    Public Sub EnclosedCharactersShowWordsDialog()
        Using s As New Session("甲乙")
            SelectText(s, 0, 2)
            s.Host.Click("btnAddSymbolText")
            Assert.Contains(Word.WdWordDialog.wdDialogFormatEncloseCharacters, s.App.Dialogs.Shown)
            Assert.Equal("甲乙", s.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Link addresses holding the find text get the new text, a display text that is the address
    ''' too; with no selection in every link, with text selected only in the links in it.
    ''' </summary>
    <Theory>
    <InlineData(0, 0, "C:\new\a.doc")>
    <InlineData(13, 19, "C:\old\a.doc")>
    Public Sub HyperlinkAddressesAreReplaced(ByVal start As Integer, ByVal [end] As Integer, ByVal first As String)
        Using s As New Session("C:\old\a.doc Report")
            s.Doc.Hyperlinks.Add(s.Doc.Range(0, 12), "C:\old\a.doc")
            s.Doc.Hyperlinks.Add(s.Doc.Range(13, 19), "C:\old\b.doc")
            SelectText(s, start, [end])
            Using New Answers(Fill(Sub(f)
                                       Ctl(Of TextBox)(f, "txtFind").Text = "old"
                                       Ctl(Of TextBox)(f, "txtReplace").Text = "new"
                                   End Sub, "btnOK"), "OK")
                s.Host.Click("btnRepHyperlink")
            End Using
            Assert.Equal(first & " Report", s.Text)
            Assert.Equal({first, "C:\new\b.doc"}, s.Doc.Hyperlinks.Cast(Of Word.Hyperlink)().Select(Function(h) h.Address))
        End Using
    End Sub

    ''' <summary>The ticked kinds of object go from the document, the others stay.</summary>
    <Fact>
    Public Sub TickedObjectsAreRemoved()
        Using s As New Session("ab")
            s.Doc.Shapes.AddTextbox(Microsoft.Office.Core.MsoTextOrientation.msoTextOrientationHorizontal, 0, 0, 50, 50, s.Doc.Range(0, 0))
            s.Doc.Shapes.AddShape(1, 0, 0, 50, 50, s.Doc.Range(0, 0))
            s.Doc.Shapes.AddOLEControl("Forms.CommandButton.1", 0, 0, 50, 50, s.Doc.Range(0, 0))
            s.Doc.Hyperlinks.Add(s.Doc.Range(0, 1), "http://a")
            s.Host.Click("btnRemoveObjectDialog")
            Dim f As frmRemove = Open(Of frmRemove)()
            Ctl(Of CheckBox)(f, "ckbHyperLink").Checked = True
            Ctl(Of CheckBox)(f, "ckbControl").Checked = True
            Press(f, "btnOK")
            Assert.Equal(Microsoft.Office.Core.MsoShapeType.msoAutoShape, s.Doc.Shapes.Cast(Of Word.Shape)().Single().Type)
            Assert.Equal(0, s.Doc.Hyperlinks.Count)
            Assert.Equal("ab", s.Text)
            f.Close()
        End Using
    End Sub

    ''' <summary>The document goes to the clipboard as text, one line a paragraph.</summary>
    <Fact>
    Public Sub DocumentIsCopiedAsLineBrokenText()
        Using s As New Session("一" & vbCr & "二" & vbCr), a As New Answers("OK")
            s.Host.Click("btnReturnOnRow")
            Assert.Equal("一" & vbCrLf & "二", Clipboard.GetText().TrimEnd())
            Assert.Equal("一" & vbCr & "二", s.Text)
        End Using
    End Sub

    ''' <summary>The current page, or the pages typed, are deleted.</summary>
    <Fact>
    Public Sub PagesAreDeleted()
        Dim page As String = vbCr & ChrW(12)
        Using s As New Session("p1" & page & "p2" & page & "p3" & page & "p4" & vbCr)
            SelectText(s, 5, 5)
            s.Host.Click("btnRemoveCurrentPage")
            Assert.Equal("p1" & page & "p3" & page & "p4", s.Text)
            Using New Answers("3")
                s.Host.Click("_51556")
            End Using
            Assert.Equal("p1" & page & "p3", s.Text)
        End Using
    End Sub

    ''' <summary>Typed pages go whatever their order, the last pages too, and an empty item is skipped.</summary>
    <Fact>
    Public Sub TypedPagesAreDeletedInAnyOrder()
        Dim page As String = vbCr & ChrW(12)
        Using s As New Session("p1" & page & "p2" & page & "p3" & page & "p4" & page & "p5" & page & "p6" & vbCr), a As New Answers("4,2", "3,4", ",2")
            s.Host.Click("_51556")
            Assert.Equal("p1" & page & "p3" & page & "p5" & page & "p6", s.Text)
            s.Host.Click("_51556")
            Assert.Equal("p1" & page & "p3", s.Text)
            s.Host.Click("_51556")
            Assert.Equal("p1", s.Text)
            Assert.False(s.App.UndoRecord.IsRecordingCustomRecord)
        End Using
    End Sub

    ''' <summary>Unregistered, the outline sort and the removal of empty headings stop at their licence checks.</summary>
    <Fact>
    Public Sub OutlineSortAndEmptyHeadingsStopAtTheLicenceCheck()
        Using s As New Session("A" & vbCr & "B" & vbCr & "body")
            s.Doc.Paragraphs(1).Style = "Heading 1"
            s.Doc.Paragraphs(2).Style = "Heading 1"
            s.Host.Click("btnOutlineSort")
            s.Host.Click("btnRemoveBlankNav")
            Assert.Equal(1, s.App.Documents.Count)
            Assert.Equal("A" & vbCr & "B" & vbCr & "body", s.Text)
        End Using
    End Sub

    ''' <summary>The clipboard is pasted with the ticked clean-ups (empty lines and extra spaces go), or as a picture.</summary>
    <Fact>
    Public Sub SuperPasteCleansThePastedText()
        Using s As New Session("x")
            s.App.ClipboardText = "a   b" & vbCr & vbCr & vbCr & " c" & vbCr
            SelectText(s, 1, 1)
            Using New Answers(Fill(Sub(f)
                                       Ctl(Of CheckBox)(f, "ckb2").Checked = True
                                       Ctl(Of CheckBox)(f, "ckb3").Checked = True
                                   End Sub, "btnOK"))
                s.Host.Click("btnSuperPaste")
            End Using
            Assert.Equal("xa b" & vbCr & "c", s.Text)
            SelectText(s, 0, 0)
            Using New Answers(Fill(Sub(f) Ctl(Of RadioButton)(f, "optGraph").Checked = True, "btnOK"))
                s.Host.Click("btnSuperPaste")
            End Using
            Assert.Equal(Word.WdInlineShapeType.wdInlineShapePicture, s.Doc.InlineShapes(1).Type)
            Assert.Equal(ChrW(1) & "xa b" & vbCr & "c", s.Text)
        End Using
    End Sub

    ''' <summary>The paragraphs of one style get another.</summary>
    <Fact>
    Public Sub StylesAreReplaced()
        Using s As New Session("A" & vbCr & "b" & vbCr & "C")
            s.Doc.Paragraphs(1).Style = "Heading 1"
            s.Doc.Paragraphs(3).Style = "Heading 1"
            Using New Answers(Fill(Sub(f)
                                       Ctl(Of ComboBox)(f, "cobFindStyle").Text = "标题 1"
                                       Ctl(Of ComboBox)(f, "cobRepStyle").Text = "标题 2"
                                   End Sub, "btnOK"))
                s.Host.Click("btnMaintanceStyle")
            End Using
            Assert.Equal({"标题 2", "正文", "标题 2"}, s.Doc.Paragraphs.Cast(Of Word.Paragraph)().Select(Function(p) CType(p.Style, Word.Style).NameLocal))
        End Using
    End Sub

    ''' <summary>The paragraph-mark jobs keep to a selection; with none they take the whole document.</summary>
    <Fact>
    Public Sub ParagraphMarkJobsKeepToTheSelection()
        Using s As New Session("a" & ChrW(11) & "b" & ChrW(11) & "c")
            SelectText(s, 0, 3)
            s.Host.Click("btnFixedReturn")
            Assert.Equal("a" & vbCr & "b" & ChrW(11) & "c", s.Text)
        End Using
    End Sub

    ''' <summary>The transcoding form copies the chosen preview to the clipboard and leaves the document.</summary>
    <Fact>
    Public Sub TranscodingCopiesThePreview()
        Using s As New Session("你好"), a As New Answers("OK")
            SelectText(s, 0, 2)
            s.Host.Click("btnCopyAsBig5")
            Dim f As frmTransCode = Open(Of frmTransCode)()
            Ctl(Of RadioButton)(f, "rbtnGBKToUTF").Checked = True
            Press(f, "btnCopy")
            Assert.Equal("浣犲ソ", Clipboard.GetText())
            Assert.Equal("你好", s.Text)
            f.Close()
        End Using
    End Sub

    ''' <summary>By font: the characters in the find fonts get the fonts chosen in the font dialog.</summary>
    <Fact>
    Public Sub StyleFormReplacesTheChosenFonts()
        Using s As New Session("ab")
            s.Doc.Range(0, 1).Font.Name = "Courier New"
            Using New Answers(Fill(Sub(f) Ctl(Of RadioButton)(f, "rbtnFont").Checked = True, "btnRepFont", "btnOK"),
                              Fill(Sub(f)
                                       CType(f, frmChooseFont).FontEastfar = "黑体"
                                       CType(f, frmChooseFont).FontName = "Arial"
                                   End Sub, "btnOK"))
                s.Host.Click("btnMaintanceStyle")
            End Using
            Assert.Equal("Courier New", s.Doc.Range(0, 1).Font.Name)
            Assert.Equal({"黑体", "Arial"}, {s.Doc.Range(1, 2).Font.NameFarEast, s.Doc.Range(1, 2).Font.Name})
        End Using
    End Sub

End Class
