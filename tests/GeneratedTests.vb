Imports System.Windows.Forms
Imports melvavan
Imports Word = Microsoft.Office.Interop.Word

''' <summary>Calendars, name cards, six degrees, bookmarks, text and file encryption.</summary>
Public Class GeneratedTests

    Private Shared ReadOnly LocalData As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)

    ''' <summary>The newest open form of that type, after its Shown event has run.</summary>
    Private Shared Function Open(Of T As Form)() As T
        Application.DoEvents()
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    Private Shared Function CellText(ByVal t As Word.Table, ByVal row As Integer, ByVal col As Integer) As String
        Return t.Cell(row, col).Range.Text.TrimEnd(ChrW(7), ChrW(13))
    End Function

    ''' <summary>The calendar form, filled: birth year ("" for no ages), years, Word or printed output.</summary>
    Private Shared Function Calendar(ByVal birth As String, ByVal first As String, ByVal last As String, ByVal print As Boolean) As Action(Of Form)
        Return Sub(f)
                   Ctl(Of CheckBox)(f, "chbAge").Checked = birth <> ""
                   Ctl(Of MaskedTextBox)(f, "mtbAge").Text = birth
                   Ctl(Of MaskedTextBox)(f, "mtbStart").Text = first
                   Ctl(Of MaskedTextBox)(f, "mtbEnd").Text = last
                   Ctl(Of RadioButton)(f, If(print, "rbtnPDF", "rbtnWord")).Checked = True
                   Ctl(Of Button)(f, "btnOK").PerformClick()
               End Sub
    End Function

    ''' <summary>Clicks a text encryption button and confirms its form with this password.</summary>
    Private Shared Function Crypt(ByVal s As Session, ByVal id As String, ByVal pwd As String, ParamArray answers() As Object) As Form
        s.Host.Click(id)
        Dim f As Form = Open(Of frmContentEncrypt)()
        Ctl(Of TextBox)(f, "txtPwd").Text = pwd
        Ctl(Of TextBox)(f, "txtConfirm").Text = pwd
        Using New Answers(answers)
            Ctl(Of Button)(f, "btnOK").PerformClick()
        End Using
        Return f
    End Function

    ''' <summary>A page for each year asked, each with the age in that year (counted from 1 at birth).</summary>
    <Fact>
    Public Sub YearCalendarHasAPageForEachYearWithItsAge()
        Using s As New Session(), a As New Answers(Calendar("1980", "2000", "2002", False))
            s.Host.Click("btnMakeCalendarByYear")
            Dim d As Word.Document = s.App.ActiveDocument
            Dim pages As String() = d.Content.Text.Split(ChrW(12))
            Assert.StartsWith("2000年  (21_60", pages(0))
            Assert.StartsWith("2001年  (22_60", pages(1))
            Assert.StartsWith("2002年  (23_60", pages(2))
            Assert.Contains("十二月", pages(2))
            Assert.DoesNotContain("2003年", d.Content.Text)
            Assert.True(d.Saved)
            IO.File.Delete(d.FullName)
        End Using
    End Sub

    ''' <summary>Printed, the year calendar: the years go to a file, the working copy goes, and the user is asked about the folder.</summary>
    <Fact>
    Public Sub YearCalendarPrintedToAFileRemovesTheWorkingCopy()
        Using s As New Session(), a As New Answers(Calendar("", "2010", "2011", True), "No")
            s.Host.Click("btnMakeCalendarByYear")
            Dim until As Date = Now.AddSeconds(10)
            While a.Shown.Count < 2 AndAlso Now < until
                Application.DoEvents()
            End While
            Dim folder As String = IO.Path.Combine(LocalData, "_49")
            Dim printed As String = IO.File.ReadAllText(IO.Path.Combine(folder, "2010_52_25_53"))
            Assert.Contains("2010年 _25", printed)
            Assert.Contains("2011年 _25", printed)
            Assert.DoesNotContain("2012年", printed)
            Assert.False(IO.File.Exists(IO.Path.Combine(folder, "2010_50_25_51")))
            Assert.Equal(2, a.Shown.Count)
            Assert.Equal({s.Path("doc.docx")}, s.App.Documents.Cast(Of Word.Document)().Select(Function(x) x.FullName))
            IO.File.Delete(IO.Path.Combine(folder, "2010_52_25_53"))
        End Using
    End Sub

    ''' <summary>Years outside what the templates hold are refused before any file is written.</summary>
    <Fact>
    Public Sub CalendarYearsOutsideTheTemplatesAreRefused()
        Using s As New Session(), a As New Answers(Calendar("", "1948", "1950", False), "OK", "1919", "OK", "abc", "OK")
            s.Host.Click("btnMakeCalendarByYear")
            s.Host.Click("btnMakeCalendar")
            s.Host.Click("btnMakeCalendar")
            Assert.Equal(6, a.Shown.Count)
            Assert.Equal(1, s.App.Documents.Count)
            Assert.False(IO.File.Exists(IO.Path.Combine(LocalData, "_49", "1948_50_25_51")))
            Assert.False(IO.File.Exists(IO.Path.Combine(LocalData, "繁體行事曆", "行事曆標題行事曆1919.docx")))
        End Using
    End Sub

    ''' <summary>
    ''' The caption lands in the first table's first cell and its first five characters are italic;
    ''' each month's days go by weekday into its own table, December's leaving no earlier month's behind.
    ''' </summary>
    <Fact>
    Public Sub MonthCalendarCaptionInTheTableAndDaysByWeekday()
        Using s As New Session(), a As New Answers("2024")
            s.Host.Click("btnMakeCalendar")
            Dim d As Word.Document = s.App.ActiveDocument
            Dim t As Word.Table = d.Tables(1)
            Assert.StartsWith("2024年@的113年", CellText(t, 1, 1))
            Assert.Equal("2024年", d.Range(0, 5).Text)
            Assert.Equal(-1, d.Range(0, 5).Font.Italic)
            Assert.Equal("日", CellText(t, 3, 1))
            Assert.Equal({"", "1", "2", "3", "4", "5", "6"}, Enumerable.Range(1, 7).Select(Function(c) CellText(t, 4, c)))
            Dim dec As Word.Table = d.Tables(12)
            Assert.Equal({"1", "2", "3", "4", "5", "6", "7"}, Enumerable.Range(1, 7).Select(Function(c) CellText(dec, 4, c)))
            Assert.Equal({"29", "30", "31", "", "", "", ""}, Enumerable.Range(1, 7).Select(Function(c) CellText(dec, 8, c)))
            Assert.Equal("", CellText(dec, 9, 1))
            Assert.Equal(IO.Path.Combine(LocalData, "繁體行事曆", "行事曆標題行事曆2024.docx"), d.FullName)
            Assert.True(d.Saved)
            IO.File.Delete(d.FullName)
        End Using
    End Sub

    ''' <summary>A folded card per name in a new document, in the order typed, one page each, with the logo on both halves.</summary>
    <Fact>
    Public Sub NameCardsOnePagePerNameInTheOrderTyped()
        Using s As New Session()
            Dim logo As String = s.Path("logo.png")
            Using b As New Drawing.Bitmap(4, 4)
                b.Save(logo)
            End Using
            Dim fill As Action(Of Form) = Sub(f)
                                              CType(f, frmMeetingLabel).LogoPath = logo
                                              Ctl(Of TextBox)(f, "txtNameList").Text = "张三" & vbCrLf & vbCrLf & "李四五"
                                              Ctl(Of TextBox)(f, "txtCompany").Text = " ACME "
                                              Ctl(Of Button)(f, "btnOK").PerformClick()
                                          End Sub
            Using New Answers(fill)
                s.Host.Click("btnMeetingLabel")
            End Using
            Dim d As Word.Document = s.App.ActiveDocument
            Assert.NotEqual(s.Path("doc.docx"), d.FullName)
            Assert.Equal(ChrW(12) & vbCr, d.Content.Text)
            Dim shapes As List(Of Word.Shape) = d.Shapes.Cast(Of Word.Shape)().ToList()
            Dim page As Func(Of Word.Shape, Integer) = Function(x) CInt(x.Anchor.Information(Word.WdInformation.wdActiveEndPageNumber))
            Dim texts As Func(Of Integer, IEnumerable(Of String)) = Function(p) shapes.Where(Function(x) page(x) = p AndAlso x.Type = Microsoft.Office.Core.MsoShapeType.msoTextBox).Select(Function(x) x.TextFrame.TextRange.Text.TrimEnd(ChrW(13)))
            Assert.Equal({"ACME", "张　　三", "张　　三", "ACME"}, texts(1))
            Assert.Equal({"ACME", "李四五", "李四五", "ACME"}, texts(2))
            Assert.Equal({180.0!, 180, 180, 0, 0, 0, 0, 0}, shapes.Where(Function(x) page(x) = 1).Select(Function(x) x.Rotation))
            Assert.Equal(4, shapes.Where(Function(x) x.Type = Microsoft.Office.Core.MsoShapeType.msoPicture).Count())
            Assert.Equal(4, shapes.Where(Function(x) x.Line.DashStyle = Microsoft.Office.Core.MsoLineDashStyle.msoLineSysDash).Count())
            Assert.Equal(96, shapes(1).TextFrame.TextRange.Font.Size)
            Assert.Equal(595.28, CDbl(d.PageSetup.PageWidth), 2)
        End Using
    End Sub

    ''' <summary>The six-degrees workbook is written to the temporary folder and handed to the shell.</summary>
    <Fact>
    Public Sub SixDegreesWorkbookWrittenToTempAndStarted()
        Using s As New Session()
            Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "sixdegrees.xlsm")
            IO.File.Delete(file)
            Try
                s.Host.Click("btnSixGraph")
            Catch ex As System.ComponentModel.Win32Exception
                ' Without a desktop opener (xdg-open), Mono tries to run the workbook itself.
            End Try
            Using book As DocumentFormat.OpenXml.Packaging.SpreadsheetDocument = DocumentFormat.OpenXml.Packaging.SpreadsheetDocument.Open(file, False)
                Assert.Equal(DocumentFormat.OpenXml.SpreadsheetDocumentType.MacroEnabledWorkbook, book.DocumentType)
                Assert.Equal("六度空间", book.WorkbookPart.Workbook.Sheets.FirstChild.GetAttribute("name", "").Value)
            End Using
        End Using
    End Sub

    ''' <summary>Adding stops at its licence check; the list shows the added bookmarks, jumps to one and deletes them.</summary>
    <Fact>
    Public Sub BookmarksListedJumpedToAndDeleted()
        Using s As New Session("first" & vbCr & "second" & vbCr & "third")
            s.Doc.Bookmarks.Add("编辑位置书签20240101001", s.Doc.Paragraphs(2).Range)
            s.Doc.Bookmarks.Add("编辑位置书签20240101002", s.Doc.Paragraphs(3).Range)
            s.Doc.Bookmarks.Add("other", s.Doc.Paragraphs(1).Range)
            s.Host.Click("btnAddBookmark")
            Assert.Equal(3, s.Doc.Bookmarks.Count)
            s.Host.Click("btnQueryBookmark")
            Dim f As Form = Open(Of frmEditPos)()
            Dim list As ListBox = Ctl(Of ListBox)(f, "lstEditPos")
            Assert.Equal({"20240101001", "20240101002"}, list.Items.Cast(Of String)())
            list.SelectedIndex = 1
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list, {EventArgs.Empty})
            Assert.Equal("third", s.App.Selection.Text.TrimEnd(ChrW(13)))
            Ctl(Of Button)(f, "btnClearSelection").PerformClick()
            Assert.Equal({"20240101001"}, list.Items.Cast(Of String)())
            Ctl(Of Button)(f, "btnClearAll").PerformClick()
            Assert.Equal(0, list.Items.Count)
            Assert.Equal({"other"}, s.Doc.Bookmarks.Cast(Of Word.Bookmark)().Select(Function(b) b.Name))
            Assert.Equal("first" & vbCr & "second" & vbCr & "third", s.Text)
            f.Close()
        End Using
    End Sub

    ''' <summary>The caret's paragraph is encrypted and hidden, and decrypting gives the original back.</summary>
    <Fact>
    Public Sub TextEncryptedHiddenAndDecryptedBack()
        Using s As New Session("secret line" & vbCr & "other")
            s.Doc.Range(0, 0).Select()
            s.Host.Click("btnFileContentEncrypt")
            Dim f As Form = Open(Of frmContentEncrypt)()
            Ctl(Of TextBox)(f, "txtPwd").Text = "pw"
            Ctl(Of TextBox)(f, "txtConfirm").Text = "pw"
            Ctl(Of CheckBox)(f, "chbHidden").Checked = True
            Ctl(Of Button)(f, "btnOK").PerformClick()
            Assert.DoesNotContain("secret", s.Text)
            Assert.EndsWith("other", s.Text)
            Assert.Equal(-1, s.Doc.Paragraphs(1).Range.Font.Hidden)
            s.Doc.Range(0, 0).Select()
            Crypt(s, "btnFileContentDecrypt", "pw")
            Assert.Equal("secret line" & vbCr & "other", s.Text)
            Assert.Equal(0, s.Doc.Paragraphs(1).Range.Font.Hidden)
        End Using
    End Sub

    ''' <summary>
    ''' Text encryption rules: a blank password uses the built-in key both ways; encrypted text is not encrypted
    ''' again; a wrong password keeps the form open and the text as it is; over ten lines are refused.
    ''' </summary>
    <Fact>
    Public Sub TextEncryptionRules()
        Using s As New Session("secret" & vbCr & String.Join(vbCr, Enumerable.Range(1, 11)))
            s.Doc.Range(0, 0).Select()
            Crypt(s, "btnFileContentEncrypt", "")
            Dim encrypted As String = s.Text
            Assert.DoesNotContain("secret", encrypted)
            Crypt(s, "btnFileContentEncrypt", "")
            Assert.Equal(encrypted, s.Text)
            Dim f As Form = Crypt(s, "btnFileContentDecrypt", "wrong", "OK")
            Assert.True(f.Visible)
            f.Close()
            Assert.Equal(encrypted, s.Text)
            Crypt(s, "btnFileContentDecrypt", "")
            Assert.StartsWith("secret" & vbCr & "1" & vbCr, s.Text)
            s.Doc.Range(7, s.Doc.Content.End).Select()
            Crypt(s, "btnFileContentEncrypt", "pw", "OK")
            Assert.EndsWith(vbCr & "10" & vbCr & "11", s.Text)
        End Using
    End Sub

    ''' <summary>The ribbon stops at the licence check; behind it, frmFileEncrypt encrypts the closed document and decrypts it back.</summary>
    <Fact>
    Public Sub FilesEncryptedAndDecryptedBackThroughTheForm()
        Using s As New Session("plain text")
            Using a As New Answers()
                For Each id As String In {"btnEncryptActive", "btnEncryptFiles", "btnDecryptFiles"}
                    s.Host.Click(id)
                Next
                Assert.Empty(a.Shown)
            End Using
            Assert.Empty(Application.OpenForms.OfType(Of frmFileEncrypt)())
            ' The new name is the folder's path with hidden strings after it, so the file lies beside its folder.
            IO.Directory.CreateDirectory(s.Path("in"))
            s.Doc.SaveAs2(s.Path("in/doc.docx"))
            Dim original As Byte() = IO.File.ReadAllBytes(s.Path("in/doc.docx"))
            Dim enc As New frmFileEncrypt With {.CloseCurrent = True, .ShowType = 2, .FileName = New List(Of String) From {s.Doc.FullName}}
            enc.Show()
            Ctl(Of TextBox)(enc, "txtPwd").Text = "pw"
            Ctl(Of TextBox)(enc, "txtConfirm").Text = "pw"
            Using New Answers("No")
                Ctl(Of Button)(enc, "btnOK").PerformClick()
            End Using
            Assert.Equal(0, s.App.Documents.Count)
            Dim encrypted As String = s.Path("in" & StringProtection.StringTable.GetString(13554) & StringProtection.StringTable.GetString(13590) & "doc.docx")
            Assert.Equal(1, CommonFunctions.GetBreakFileFormat(encrypted, ""))
            Dim dec As New frmFileEncrypt With {.ShowType = 3, .FileName = New List(Of String) From {encrypted}}
            dec.Show()
            Ctl(Of TextBox)(dec, "txtPwd").Text = "pw"
            Using New Answers("No")
                Ctl(Of Button)(dec, "btnOK").PerformClick()
            End Using
            Assert.Equal(original, IO.File.ReadAllBytes(s.Path("in" & StringProtection.StringTable.GetString(13554) & "doc.docx")))
        End Using
    End Sub

    ''' <summary>
    ''' File encryption rules: a plain file is format 0; an encrypted name is format 2 and comes back on
    ''' decryption; a wrong password writes nothing; a name already taken gets a numbered one when
    ''' the user keeps the old file; encrypting in place keeps each file and removes each original.
    ''' </summary>
    <Fact>
    Public Sub FileEncryptionHiddenNameWrongPasswordAndTakenName()
        Using s As New Session()
            IO.Directory.CreateDirectory(s.Path("in"))
            Dim f As String = s.Path("in/note.txt"), enc As String = "", dec As String = ""
            IO.File.WriteAllText(f, "hello")
            Assert.Equal(0, CommonFunctions.GetBreakFileFormat(f, ""))
            Assert.True(CommonFunctions.FileConverToBreakFormat(f, "pw", True, False, enc))
            Assert.Equal(2, CommonFunctions.GetBreakFileFormat(enc, ""))
            Assert.DoesNotContain("note", enc)
            Assert.Equal(s.Folder, IO.Path.GetDirectoryName(enc))
            Assert.ThrowsAny(Of Exception)(Sub() CommonFunctions.BreakFileConverToNewFormat(enc, "wrong", False, ""))
            Assert.Equal(2, IO.Directory.GetFiles(s.Folder).Length)
            IO.File.WriteAllText(s.Path("note.txt"), "old")
            Using New Answers("No")
                Assert.True(CommonFunctions.BreakFileConverToNewFormat(enc, "pw", False, dec))
            End Using
            Assert.StartsWith("note", IO.Path.GetFileName(dec))
            Assert.NotEqual(s.Path("note.txt"), dec)
            Assert.Equal("hello", IO.File.ReadAllText(dec))
            ' Encrypting in place under hidden names keeps each file of a folder and removes each original.
            IO.Directory.CreateDirectory(s.Path("two"))
            IO.File.WriteAllText(s.Path("two/a.txt"), "a")
            IO.File.WriteAllText(s.Path("two/b.txt"), "b")
            Dim encA As String = "", encB As String = ""
            Assert.True(CommonFunctions.FileConverToBreakFormat(s.Path("two/a.txt"), "pw", True, True, encA))
            Assert.True(CommonFunctions.FileConverToBreakFormat(s.Path("two/b.txt"), "pw", True, True, encB))
            Assert.Equal({encA, encB}.OrderBy(Function(n) n), IO.Directory.GetFiles(s.Path("two")).OrderBy(Function(n) n))
            Assert.True(CommonFunctions.BreakFileConverToNewFormat(encA, "pw", False, dec))
            Assert.Equal("a", IO.File.ReadAllText(dec))
        End Using
    End Sub

End Class
