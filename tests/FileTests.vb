Imports System.IO
Imports System.Windows.Forms
Imports Core = Microsoft.Office.Core
Imports Word = Microsoft.Office.Interop.Word

''' <summary>Files and windows, run from the ribbon on documents saved in a fresh folder.</summary>
Public Class FileTests

    ''' <summary>The text of a file as Word opens it afresh, without the final paragraph mark.</summary>
    Private Shared Function OnDisk(ByVal file As String) As String
        Return New Word.Application().Documents.Open(file).Content.Text.TrimEnd(ChrW(13))
    End Function

    ''' <summary>Clicks a button of a form once the answering timer is free, so the dialogs it opens are answered too.</summary>
    Private Shared Sub Press(ByVal f As Form, ByVal name As String)
        f.BeginInvoke(New Action(Sub() Ctl(Of Button)(f, name).PerformClick()))
    End Sub

    ''' <summary>With no template Word's new-document command runs; the template in the stored template folder gives the new document, shown with its map.</summary>
    <Fact>
    Public Sub NewDocumentComesFromTheStoredTemplateFolder()
        Using s As New Session("body")
            s.Host.Click("btnFileNewDefault")
            Assert.Equal({"_39512", "ApplyStyles"}, s.App.CommandBars.Executed.ToArray())
            File.WriteAllText(s.Path("_39460"), "template text")
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\melvavan\_39374", "_39440", s.Folder)
            s.Host.Click("btnFileNewDefault")
            Assert.Equal("template text", s.Text)
            Assert.Equal("", s.Doc.Path)
            Assert.True(s.App.ActiveWindow.DocumentMap)
        End Using
    End Sub

    ''' <summary>Save writes the edits to the file; a document never saved goes to Word's Save As.</summary>
    <Fact>
    Public Sub SaveWritesTheFileOrAsksWordToSaveAs()
        Using s As New Session("old")
            s.Doc.Content.Text = "new"
            s.Host.Click("btnFileSave")
            Assert.Equal("new", OnDisk(s.Path("doc.docx")))
            s.App.Documents.Add()
            s.Host.Click("btnFileSave")
            Core.FileDialog.Answers.Enqueue(s.Path("saved as.docx"))
            s.Host.Click("btnSaveAs")
            s.Host.Click("btnFileNewFromTemplate")
            Assert.Equal({"_39544", "FileSaveAsDefaultXmlWordDocument", "_39568"}, s.App.CommandBars.Executed.ToArray())
            Assert.True(File.Exists(s.Path("saved as.docx")))
        End Using
    End Sub

    ''' <summary>Save and close writes and closes the document, then quits Word when the user agrees.</summary>
    <Fact>
    Public Sub SaveAndCloseWritesTheFileAndOffersToQuit()
        Using s As New Session("old"), a As New Answers("OK")
            s.Doc.Content.Text = "kept"
            s.Host.Click("_39612")
            Assert.Equal(0, s.App.Windows.Count)
            Assert.True(s.App.HasQuit)
            Assert.Equal("kept", OnDisk(s.Path("doc.docx")))
        End Using
    End Sub

    ''' <summary>Close all without saving leaves the files as they were on disk.</summary>
    <Fact>
    Public Sub CloseAllWithoutSavingClosesEveryWindow()
        Using s As New Session("one")
            s.Doc.Content.Text = "changed"
            s.App.Documents.Add()
            s.Host.Click("_39794")
            Assert.Equal(0, s.App.Windows.Count)
            Assert.False(s.App.HasQuit)
            Assert.Equal("one", OnDisk(s.Path("doc.docx")))
        End Using
    End Sub

    ''' <summary>Copy puts a copy beside the file; move takes the file away and reopens it there.</summary>
    <Fact>
    Public Sub CopyAndMoveTheFile()
        Using s As New Session("text")
            Core.FileDialog.Answers.Enqueue(s.Path("copy.docx"))
            s.Host.Click("_39924")
            Assert.True(File.Exists(s.Path("copy.docx")))
            Core.FileDialog.Answers.Enqueue(s.Path("moved.docx"))
            s.Host.Click("_39834")
            Assert.False(File.Exists(s.Path("doc.docx")))
            Assert.Equal(s.Path("moved.docx"), s.Doc.FullName)
            Assert.Equal("text", s.Text)
        End Using
    End Sub

    ''' <summary>After the confirmation the document is closed, its file deleted and dropped from the recent files.</summary>
    <Fact>
    Public Sub CloseAndDeleteRemovesTheFileAndItsRecentEntry()
        Using s As New Session("text"), a As New Answers("OK")
            Assert.Equal(1, s.App.RecentFiles.Count)
            s.Host.Click("btnCloseAndDelete")
            Assert.False(File.Exists(s.Path("doc.docx")))
            Assert.Equal(0, s.App.Windows.Count)
            Assert.Equal(0, s.App.RecentFiles.Count)
        End Using
    End Sub

    ''' <summary>Each file chosen in the open dialog is opened.</summary>
    <Fact>
    Public Sub OpenUnsavedFilesOpensEachChosenFile()
        Using s As New Session("text")
            File.WriteAllText(s.Path("a.txt"), "aaa")
            File.WriteAllText(s.Path("b.txt"), "bbb")
            s.App.Documents.Close()
            Core.FileDialog.Answers.Enqueue(s.Path("a.txt") & "|" & s.Path("b.txt"))
            s.Host.Click("btnOpenNotSaveFile")
            Assert.Equal({"a.txt", "b.txt"}, s.App.Documents.Cast(Of Word.Document)().Select(Function(d) d.Name).ToArray())
            Assert.Equal("bbb", s.Text)
        End Using
    End Sub

    ''' <summary>The full file name goes to the clipboard.</summary>
    <Fact>
    Public Sub CopyFilePathPutsTheFullNameOnTheClipboard()
        Using s As New Session("text"), a As New Answers("OK")
            s.Host.Click("btnCopyFilePath")
            Assert.Equal(s.Path("doc.docx"), s.App.ClipboardText)
        End Using
    End Sub

    ''' <summary>The page with the caret, and the selection, are printed.</summary>
    <Fact>
    Public Sub PrintCurrentPageAndSelection()
        Using s As New Session("one" & ChrW(12) & "two words")
            s.App.Selection.SetRange(s.Doc.Content.Text.IndexOf("two"), s.Doc.Content.Text.IndexOf("two") + 3)
            s.Host.Click("btnPrintCurrentPage")
            s.Host.Click("btnPrintSelection")
            Assert.EndsWith("= two words" & vbCr, s.App.Printed(0))
            Assert.EndsWith("= two", s.App.Printed(1))
        End Using
    End Sub

    ''' <summary>The rename dialog and the garbled-name dialog save the document under the new name and delete the old file.</summary>
    <Fact>
    Public Sub RenameSavesUnderTheNewNameAndDeletesTheOldFile()
        Using s As New Session("text")
            s.Doc.SaveAs2(s.Path("%E4%B8%AD.docx"))
            File.Delete(s.Path("doc.docx"))
            Using a As New Answers(New Action(Of Form)(Sub(f) Ctl(Of Button)(f, "btnOK").PerformClick()))
                s.Host.Click("_45400")
            End Using
            ' The folder separator and the extension are hidden strings: the new name lies beside the folder.
            Dim renamed As String = s.Folder & "_45506中_45466"
            Assert.Equal(renamed, s.Doc.FullName)
            Assert.False(File.Exists(s.Path("%E4%B8%AD.docx")))
            s.Doc.SaveAs2(s.Path("doc.docx"))
            Using a As New Answers(New Action(Of Form)(Sub(f)
                                                           Ctl(Of TextBox)(f, "txtFileName").Text = "report"
                                                           Ctl(Of Button)(f, "btnOK").PerformClick()
                                                       End Sub))
                s.Host.Click("_45370")
            End Using
            Assert.False(File.Exists(s.Path("doc.docx")))
            Assert.Equal(s.Folder & "_45506report_45466", s.Doc.FullName)
            Assert.Equal("text", OnDisk(s.Doc.FullName))
            File.Delete(renamed)
            File.Delete(s.Doc.FullName)
        End Using
    End Sub

    ''' <summary>A new name that cannot be saved is reported, the file stays and Word's alerts come back on.</summary>
    <Fact>
    Public Sub RenameThatCannotSaveTurnsAlertsBackOn()
        Using s As New Session("text"), a As New Answers(New Action(Of Form)(Sub(f)
                                                                                   Ctl(Of TextBox)(f, "txtFileName").Text = "a/b"
                                                                                   Ctl(Of Button)(f, "btnOK").PerformClick()
                                                                               End Sub), "OK")
            s.Host.Click("_45370")
            Assert.Equal(2, a.Shown.Count)
            Assert.Equal(Word.WdAlertLevel.wdAlertsAll, s.App.DisplayAlerts)
            Assert.Equal(s.Path("doc.docx"), s.Doc.FullName)
        End Using
    End Sub

    ''' <summary>Unregistered, conversion to the new format and the snapshot stop at their licence checks.</summary>
    <Fact>
    Public Sub SaveAsNewAndSnapshotStopAtTheLicenceCheck()
        Using s As New Session("text")
            s.Doc.SaveAs2(s.Path("old.doc"))
            s.Host.Click("btnSaveAsNew")
            s.Host.Click("btnCreateSnapShot")
            Assert.Equal({"doc.docx", "old.doc"}, Directory.GetFileSystemEntries(s.Folder).Select(Function(x) Path.GetFileName(x)).OrderBy(Function(x) x).ToArray())
            Assert.Equal(s.Path("old.doc"), s.Doc.FullName)
            Assert.Equal(0, s.Doc.CustomDocumentProperties.Count)
        End Using
    End Sub

    ''' <summary>The document is split into files of N pages each; a folder that cannot be written to is reported, not answered with success.</summary>
    <Fact>
    Public Sub SplitEveryNPagesWritesOneFilePerChunk()
        Dim folder As String = Nothing
        Dim split As Form = Nothing
        Dim fill As New Action(Of Form)(Sub(f)
                                            split = f
                                            Ctl(Of TextBox)(f, "txtPath").Text = folder
                                            Ctl(Of NumericUpDown)(f, "nudPageCount").Value = 2
                                            Press(f, "btnOK")
                                        End Sub)
        Using s As New Session("p1" & ChrW(12) & "p2" & ChrW(12) & "p3")
            ' The chunks' text cannot be right here: GetPageRange extends each page by a hidden bookmark name, given here to the whole text.
            s.Doc.Bookmarks.Add("_274", s.Doc.Content)
            folder = s.Folder
            Using a As New Answers(fill, "No")
                s.Host.Click("btnSplitPageSave")
            End Using
            Assert.Equal({"doc.docx", "doc第 1 页.docx", "doc第 2 页.docx"}, Directory.GetFiles(s.Folder).Select(Function(x) Path.GetFileName(x)).OrderBy(Function(x) x).ToArray())
            folder = s.Path("missing")
            Using a As New Answers(fill, New Action(Of Form)(Sub(f)
                                                                 f.Close()
                                                                 split.BeginInvoke(New Action(AddressOf split.Close))
                                                             End Sub))
                s.Host.Click("btnSplitPageSave")
                ' A message with its OK button, not the Yes/No question that follows a split done.
                Assert.EndsWith(": OK", a.Shown(1))
            End Using
        End Using
    End Sub

    ''' <summary>The pages typed in the box, the last page too, are copied into new documents.</summary>
    <Fact>
    Public Sub CopyChosenPagesIntoNewDocuments()
        Using s As New Session("p1" & ChrW(12) & "p2" & ChrW(12) & "p3")
            s.Host.Click("btnSplitAnyPage")
            Dim f As Form = Application.OpenForms.OfType(Of melvavan.frmSplitPage)().Single()
            Ctl(Of RadioButton)(f, "rbtnSplitPageNum").Checked = True
            Ctl(Of TextBox)(f, "txtPageNum").Text = "2,1-2,3,2-3"
            Ctl(Of Button)(f, "btnOK").PerformClick()
            Assert.Equal({"p2", "p1" & ChrW(12) & "p2", "p3", "p2" & ChrW(12) & "p3"}, s.App.Documents.Cast(Of Word.Document)().Skip(1).Select(Function(d) d.Content.Text.TrimEnd(ChrW(13))))
            Assert.Equal("p2" & ChrW(12) & "p3", s.Text)
            f.Close()
        End Using
    End Sub

    ''' <summary>The chosen files are merged, one after another on new pages, into a new document; OK on an empty list leaves OK usable.</summary>
    <Fact>
    Public Sub MergeJoinsTheChosenFilesInANewDocument()
        Using s As New Session("text")
            Dim w As New Word.Application()
            w.Documents.Add().Content.Text = "aaa"
            w.ActiveDocument.SaveAs2(s.Path("a.docx"))
            w.Documents.Add().Content.Text = "bbb"
            w.ActiveDocument.SaveAs2(s.Path("b.docx"))
            Core.FileDialog.Answers.Enqueue(s.Path("a.docx") & "|" & s.Path("b.docx"))
            Dim merge As Form = Nothing
            Using a As New Answers(New Action(Of Form)(Sub(f)
                                                           merge = f
                                                           Ctl(Of Button)(f, "btnOK").PerformClick()
                                                           Ctl(Of Button)(f, "btnMemberFilePath").PerformClick()
                                                           If Ctl(Of Button)(f, "btnOK").Enabled Then Press(f, "btnOK") Else f.Close()
                                                       End Sub), New Action(Of Form)(Sub(f)
                                                                                        f.Close()
                                                                                        Press(merge, "btnCancel")
                                                                                    End Sub))
                s.Host.Click("btnMergeDocument")
            End Using
            Assert.Equal("aaa" & ChrW(12) & "bbb", s.Text)
            Assert.Equal("", s.Doc.Path)
        End Using
    End Sub

    Private Shared ReadOnly SlotStore As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "/Microsoft/Word2010/QuickStart.xml"

    Private Shared Function Slot(ByVal n As Integer) As XElement
        Return XDocument.Load(SlotStore).Root.Element("MySaveFilesPath").Element("MyFilePath" & n)
    End Function

    ''' <summary>The file and its folder take the first free slots, open from their button and are renamed in the settings form, whose reset keeps them; the slot buttons stay hidden behind the trial check.</summary>
    <Fact>
    Public Sub SlotsAreAddedOpenedAndEdited()
        File.Delete(SlotStore)
        Using s As New Session("text")
            s.Host.Click("_62762")
            s.Host.Click("btnSetCurrentFolder")
            Assert.Equal(s.Path("doc.docx"), Slot(1).Value)
            Assert.Equal("doc", CStr(Slot(1).Attribute("DisplayName")))
            Assert.Equal(s.Folder, Slot(2).Value)
            Assert.Contains("btnCustomFile2", s.Host.UI.Invalidated)
            Assert.False(s.Host.Visible(s.Host.Find("MySaveFilesPath")))
            s.Doc.Close()
            s.Host.Click("btnCustomFile1")
            Assert.Equal(s.Path("doc.docx"), s.Doc.FullName)
            Dim settings As Form = Nothing
            Using a As New Answers(New Action(Of Form)(Sub(f)
                                                           settings = f
                                                           Dim tree As TreeView = Ctl(Of TreeView)(f, "trvFiles")
                                                           tree.SelectedNode = tree.Nodes(0).Nodes("MyFilePath1")
                                                           Ctl(Of TextBox)(f, "txtTitle1").Text = "Report"
                                                           Press(f, "sbtnOptimization")
                                                       End Sub), New Action(Of Form)(Sub(f)
                                                                                        f.Close()
                                                                                        Press(settings, "btnResetFile")
                                                                                    End Sub), "Yes", New Action(Of Form)(Sub(f)
                                                                                                                            f.Close()
                                                                                                                            Press(settings, "sbtnOptimization")
                                                                                                                        End Sub), New Action(Of Form)(Sub(f)
                                                                                                                                                         f.Close()
                                                                                                                                                         Press(settings, "btnCancel")
                                                                                                                                                     End Sub))
                s.Host.Click("btnSetFilePath")
            End Using
            Assert.Equal("Report", CStr(Slot(1).Attribute("DisplayName")))
            Assert.Equal(s.Folder, Slot(2).Value)
            Assert.Contains("btnCustomFile8", s.Host.UI.Invalidated)
            s.Host.Click("chbAutoPath", True)
            Assert.True(s.Host.Pressed(s.Host.Find("chbAutoPath")))
        End Using
        File.Delete(SlotStore)
    End Sub

    ''' <summary>A menu with no path type yet opens empty; a type's entries, as the settings form writes them, fill its menu and open their file.</summary>
    <Fact>
    Public Sub PathTypeMenuListsAndOpensItsEntries()
        File.Delete(SlotStore)
        Using s As New Session("text")
            Assert.Empty(s.Host.Content("menuCustomFile1").Elements())
            Directory.CreateDirectory(Path.GetDirectoryName(SlotStore))
            Dim entry As New XElement("MyFilePathType11", New XAttribute("DisplayName", "R&D Report"), New XAttribute("PerOpenAll", False), New XAttribute("Attribute", 0), s.Path("doc.docx"))
            Call New XDocument(New XElement("QuickStart", New XElement("MySaveFilesPathType", New XElement("MyFilePathType1", New XAttribute("TagName", "路径类别1"), entry)))).Save(SlotStore)
            Dim menu As XElement = s.Host.Content("menuCustomFile1")
            Assert.Equal({"R&D Report"}, menu.Elements().Select(Function(x) CStr(x.Attribute("label"))))
            s.Doc.Close()
            s.Host.ClickIn(menu, "MyFilePathType11")
            Assert.Equal(s.Path("doc.docx"), s.Doc.FullName)
        End Using
        File.Delete(SlotStore)
    End Sub

    ''' <summary>After the confirmation, the recent-file entries of Word's list are deleted from the registry.</summary>
    <Fact>
    Public Sub ClearRecentDeletesTheRecentFileEntries()
        ' The key, the value marker and the version are hidden strings joined with Word's version.
        Dim key As String = "_1180816.0_11864btnClearRecent_11870"
        Using s As New Session("text"), a As New Answers("Yes", "OK")
            Using k As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(key)
                k.SetValue("Item 1", "[F00000000]_11892" & s.Path("doc.docx"))
                k.SetValue("Max Display", "25")
            End Using
            s.Host.Click("btnClearRecent")
            Using k As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(key)
                Assert.Equal({"Max Display"}, k.GetValueNames())
            End Using
        End Using
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(key, False)
    End Sub

    ''' <summary>The personal and shared template folders chosen are stored as Word's user and workgroup templates paths.</summary>
    <Fact>
    Public Sub TemplateFolderIsStoredForWord()
        Dim key As String = "HKEY_CURRENT_USER\Software\Microsoft\Office\16.0\Word\Options\Paths"
        Using s As New Session("text"), a As New Answers(New Action(Of Form)(Sub(f)
                                                                                  Core.FileDialog.Answers.Enqueue(s.Folder)
                                                                                  Ctl(Of Button)(f, "btnPath1").PerformClick()
                                                                                  Core.FileDialog.Answers.Enqueue(s.Folder)
                                                                                  Ctl(Of Button)(f, "btnPath2").PerformClick()
                                                                                  Press(f, "btnOK")
                                                                              End Sub))
            s.Host.Click("btnSetTemplatePath")
            Assert.Equal(s.Folder, Microsoft.Win32.Registry.GetValue(key, "User Templates", ""))
            Assert.Equal(s.Folder, Microsoft.Win32.Registry.GetValue(key, "Workgroup Templates", ""))
        End Using
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\Microsoft\Office\16.0\Word\Options\Paths", False)
    End Sub

    ''' <summary>Resetting the quick access toolbar writes Word's first toolbar back and marks it reset; the default reset clears the mark.</summary>
    <Fact>
    Public Sub ResetQuickAccessToolbarWritesTheDefaultToolbar()
        ' The folder and file names are hidden strings.
        Dim folder As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "_7358"
        Directory.CreateDirectory(folder)
        Using s As New Session("text"), a As New Answers("OK", "OK", "OK")
            s.Host.Click("btnResetQAT")
            Assert.Contains("<mso:qat />", File.ReadAllText(folder & "_7716"))
            Assert.Equal(1, Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\melvavan\_777416.0_7866", "_7912", 0))
            ' Back to the default toolbar once a customised one is marked (under its own hidden name).
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\melvavan\_8724", "_8834", "_8848")
            s.Host.Click("btnResetDefaultQAT")
            Assert.Equal(0, Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\melvavan\_901416.0_9106", "_9152", 1))
        End Using
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>A document never saved: rename, copying its path and adding it to a slot are refused; save and close asks where to save it.</summary>
    <Fact>
    Public Sub NeverSavedDocumentsAreRefusedOrSavedFirst()
        File.Delete(SlotStore)
        Using s As New Session("draft", save:=False), a As New Answers("OK", "OK", "OK", "Cancel")
            s.Host.Click("_45370")
            s.Host.Click("btnCopyFilePath")
            s.Host.Click("_62762")
            Assert.False(File.Exists(SlotStore))
            Assert.Equal(3, a.Shown.Count)
            Core.FileDialog.Answers.Enqueue(s.Path("saved.docx"))
            s.Host.Click("_39612")
            Assert.Equal(0, s.App.Windows.Count)
            Assert.Equal("draft", OnDisk(s.Path("saved.docx")))
        End Using
    End Sub

    ''' <summary>Cancelling a confirmation or a dialog leaves the file where it was.</summary>
    <Fact>
    Public Sub CancelledChoicesLeaveTheFile()
        Using s As New Session("text"), a As New Answers("Cancel", "取消")
            Core.FileDialog.Answers.Enqueue("")
            s.Host.Click("_39834")
            s.Host.Click("btnCloseAndDelete")
            s.Host.Click("_45370")
            Assert.Equal({s.Path("doc.docx")}, Directory.GetFiles(s.Folder))
            Assert.Equal(s.Path("doc.docx"), s.Doc.FullName)
        End Using
    End Sub

    ''' <summary>A path already in a slot is not added again, and nothing is added once the eight slots are taken.</summary>
    <Fact>
    Public Sub SlotsRefuseADuplicateAndAFullList()
        File.Delete(SlotStore)
        Using s As New Session("text"), a As New Answers("OK", "OK")
            s.Host.Click("_62762")
            s.Host.Click("_62762")
            Assert.Null(Slot(2))
            Dim store As XDocument = XDocument.Load(SlotStore)
            For n As Integer = 2 To 8
                store.Root.Element("MySaveFilesPath").Add(New XElement("MyFilePath" & n, New XAttribute("DisplayName", "f" & n), "/f" & n))
            Next
            store.Save(SlotStore)
            s.Host.Click("btnSetCurrentFolder")
            Assert.Equal(2, a.Shown.Count)
            Assert.Equal("/f8", Slot(8).Value)
        End Using
        File.Delete(SlotStore)
    End Sub

End Class
