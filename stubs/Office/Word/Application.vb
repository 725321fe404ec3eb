' Stand-in for Word (Microsoft.Office.Interop.Word): the application with its documents, windows,
' selection, options, recent files, undo records, built-in dialogs and print-outs. Nothing is drawn;
' what Word would show or print is recorded so that the host and the tests can read it.
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.Word

    Partial Public Class Application
        Public Sub New()
            Documents = New Documents(Me)
            AddHandler CommandBars.CommandRun, AddressOf RunCommand
        End Sub

        ''' <summary>Word's own commands that need a file chosen: Save As asks for a path and saves there.</summary>
        Private Sub RunCommand(ByVal idMso As String)
            ' Only idMso values starting with FileSaveAs get acted on here, and only with a window
            ' open; Word carries out every command itself, while here the rest are only recorded
            ' by CommandBars.
            If Not idMso.StartsWith("FileSaveAs") OrElse Windows.Active Is Nothing Then Return
            Dim dlg As FileDialog = FileDialog(MsoFileDialogType.msoFileDialogSaveAs)
            dlg.InitialFileName = ActiveDocument.FullName
            If dlg.Show() = -1 Then ActiveDocument.SaveAs2(dlg.SelectedItems(1))
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Version As String = "16.0"
        Public ReadOnly Property Build As String = "16.0.0"
        Public ReadOnly Property Name As String = "Microsoft Word"
        ''' <summary>
        ''' Both give the host's base folder, not Word's install and startup folders.
        ''' </summary>
        Public ReadOnly Property Path As String = AppDomain.CurrentDomain.BaseDirectory
        Public ReadOnly Property StartupPath As String = AppDomain.CurrentDomain.BaseDirectory
        Public Property UserName As String = Environment.UserName
        Public Property ScreenUpdating As Boolean = True
        Public Property DisplayAlerts As WdAlertLevel = WdAlertLevel.wdAlertsAll
        Public Property DisplayStatusBar As Boolean = True
        Public Property StatusBar As String = ""
        Public Property Visible As Boolean = True
        Public Property Caption As String = "Word"
        Public Property ActivePrinter As String = "Microsoft Print to PDF"
        Public Property WindowState As WdWindowState = WdWindowState.wdWindowStateMaximize

        Public ReadOnly Property Documents As Documents
        Public ReadOnly Property Windows As New Windows
        Public ReadOnly Property Options As New Options
        Public ReadOnly Property CommandBars As New CommandBars
        Public ReadOnly Property LanguageSettings As New LanguageSettings
        Public ReadOnly Property RecentFiles As New RecentFiles
        Public ReadOnly Property UndoRecord As New UndoRecord
        Public ReadOnly Property Dialogs As New Dialogs(Me)
        Public ReadOnly Property TaskPanes As New TaskPanes
        Public ReadOnly Property ActiveProtectedViewWindow As Object = Nothing

        ''' <summary>What was printed: one line per print-out, document and what was asked.</summary>
        Public ReadOnly Printed As New List(Of String)

        ''' <summary>True once Quit was called; the host closes.</summary>
        Public ReadOnly Property HasQuit As Boolean
            Get
                Return quitted
            End Get
        End Property

        Private quitted As Boolean

        Public ReadOnly Property ActiveWindow As Window
            Get
                If Windows.Active Is Nothing Then Throw New InvalidOperationException("This command is not available because no document is open.")
                Return Windows.Active
            End Get
        End Property

        Public ReadOnly Property ActiveDocument As Document
            Get
                Return ActiveWindow.Document
            End Get
        End Property

        Public ReadOnly Property Selection As Selection
            Get
                Return ActiveWindow.Selection
            End Get
        End Property

        Public Function FileDialog(ByVal FileDialogType As MsoFileDialogType) As FileDialog
            Return New FileDialog(FileDialogType)
        End Function

        ''' <summary>
        ''' Empty here; Word brings its window to the front.
        ''' </summary>
        Public Sub Activate()
        End Sub

        ''' <summary>
        ''' SaveChanges goes to each document's Close and the other arguments are ignored; unlike
        ''' Word, the process keeps running and only HasQuit turns true.
        ''' </summary>
        Public Sub Quit(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal OriginalFormat As Object = Nothing, Optional ByVal RouteDocument As Object = Nothing)
            For Each d As Document In Documents.ToList()
                d.Close(SaveChanges)
            Next
            quitted = True
        End Sub

        Public Function CentimetersToPoints(ByVal Centimeters As Single) As Single
            Return Centimeters * 72.0! / 2.54!
        End Function

        Public Function PointsToCentimeters(ByVal Points As Single) As Single
            Return Points * 2.54! / 72.0!
        End Function

        Public Function MillimetersToPoints(ByVal Millimeters As Single) As Single
            Return Millimeters * 72.0! / 25.4!
        End Function

        Public Function InchesToPoints(ByVal Inches As Single) As Single
            Return Inches * 72.0!
        End Function

        Public Function LinesToPoints(ByVal Lines As Single) As Single
            Return Lines * 12.0!
        End Function

        ''' <summary>Records a print-out of the active document (what Range and Pages asked for).</summary>
        Public Sub PrintOut(Optional ByVal Background As Object = Nothing, Optional ByVal Append As Object = Nothing, Optional ByVal Range As Object = Nothing, Optional ByVal OutputFileName As Object = Nothing, Optional ByVal From As Object = Nothing, Optional ByVal [To] As Object = Nothing, Optional ByVal Item As Object = Nothing, Optional ByVal Copies As Object = Nothing, Optional ByVal Pages As Object = Nothing, Optional ByVal PageType As Object = Nothing, Optional ByVal PrintToFile As Object = Nothing, Optional ByVal Collate As Object = Nothing, Optional ByVal FileName As Object = Nothing, Optional ByVal ActivePrinterMacGX As Object = Nothing, Optional ByVal ManualDuplexPrint As Object = Nothing)
            ' FileName, ActivePrinterMacGX and ManualDuplexPrint are not passed on.
            ActiveDocument.PrintOut(Background, Append, Range, OutputFileName, From, [To], Item, Copies, Pages, PageType, PrintToFile, Collate)
        End Sub

        ''' <summary>What Copy kept, while the system clipboard still holds its text.</summary>
        Friend Property Clipboard As Story
            Get
                If kept IsNot Nothing AndAlso ClipboardText = kept.Text.ToString() Then Return kept
                Return Nothing
            End Get
            Set(ByVal value As Story)
                kept = value
                ClipboardText = value.Text.ToString()
            End Set
        End Property

        Private kept As Story

        ''' <summary>The system clipboard's text (kept here as well where there is no clipboard).</summary>
        Public Property ClipboardText As String
            Get
                Try
                    If System.Windows.Forms.Clipboard.ContainsText() Then Return System.Windows.Forms.Clipboard.GetText()
                Catch ex As Exception
                End Try
                Return fallbackClip
            End Get
            Set(ByVal value As String)
                fallbackClip = value
                Try
                    System.Windows.Forms.Clipboard.SetText(If(value = "", " ", value))
                Catch ex As Exception
                End Try
            End Set
        End Property

        Private fallbackClip As String = ""

        Friend Function NewWindow(ByVal d As Document) As Window
            Dim w As New Window(Me, d)
            Windows.Add(w)
            Windows.Active = w
            Return w
        End Function

        ''' <summary>The addresses followed from documents, as Word would hand them to the system.</summary>
        Public ReadOnly Followed As New List(Of String)
    End Class

    Partial Public Class Documents
        Inherits WordList(Of Document)
        Private ReadOnly app As Application
        Friend ReadOnly List As New List(Of Document)
        Private untitled As Integer

        Friend Sub New(ByVal a As Application)
            app = a
        End Sub

        Friend Overrides Function Items() As IList(Of Document)
            Return List
        End Function

        Default Public Overrides ReadOnly Property Item(ByVal Index As Object) As Document
            Get
                If TypeOf Index Is String Then
                    Dim d As Document = List.FirstOrDefault(Function(x) String.Equals(x.Name, CStr(Index), StringComparison.OrdinalIgnoreCase) OrElse String.Equals(x.FullName, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If d Is Nothing Then Throw New ArgumentException("Bad file name: " & CStr(Index))
                    Return d
                End If
                Return MyBase.Item(Index)
            End Get
        End Property

        ''' <summary>A new document, from a template file when one is given (its text and formats).</summary>
        Public Function Add(Optional ByVal Template As Object = Nothing, Optional ByVal NewTemplate As Object = Nothing, Optional ByVal DocumentType As Object = Nothing, Optional ByVal Visible As Object = Nothing) As Document
            Dim d As Document
            ' Only Template is read; NewTemplate, DocumentType and Visible are ignored.
            If Template IsNot Nothing AndAlso CStr(Template) <> "" Then
                d = Load(CStr(Template))
                d.SetFile("", "")
            Else
                d = New Document(app)
            End If
            untitled += 1
            d.SetUntitled("文档" & untitled.ToString())
            Attach(d)
            Return d
        End Function

        ''' <summary>Opens a file (the open document when it is open already) and adds it to the recent files.</summary>
        Public Function Open(ByVal FileName As Object, Optional ByVal ConfirmConversions As Object = Nothing, Optional ByVal [ReadOnly] As Object = Nothing, Optional ByVal AddToRecentFiles As Object = Nothing, Optional ByVal PasswordDocument As Object = Nothing, Optional ByVal PasswordTemplate As Object = Nothing, Optional ByVal Revert As Object = Nothing, Optional ByVal WritePasswordDocument As Object = Nothing, Optional ByVal WritePasswordTemplate As Object = Nothing, Optional ByVal Format As Object = Nothing, Optional ByVal Encoding As Object = Nothing, Optional ByVal Visible As Object = Nothing, Optional ByVal OpenAndRepair As Object = Nothing, Optional ByVal DocumentDirection As Object = Nothing, Optional ByVal NoEncodingDialog As Object = Nothing, Optional ByVal XMLTransform As Object = Nothing) As Document
            ' Only FileName, ReadOnly and AddToRecentFiles are read; passwords, format, encoding,
            ' Visible and the other arguments are ignored, where Word would use them.
            Dim full As String = System.IO.Path.GetFullPath(CStr(FileName))
            Dim d As Document = List.FirstOrDefault(Function(x) String.Equals(x.FullName, full, StringComparison.OrdinalIgnoreCase))
            If d Is Nothing Then
                d = Load(full)
                If [ReadOnly] IsNot Nothing AndAlso CBool([ReadOnly]) Then d.SetReadOnly(True)
                Attach(d)
            Else
                d.Activate()
            End If
            If AddToRecentFiles Is Nothing OrElse CBool(AddToRecentFiles) Then app.RecentFiles.Add(full)
            Return d
        End Function

        ''' <summary>Reads a file into a document that has no window.</summary>
        Friend Function Load(ByVal fileName As String) As Document
            Dim full As String = System.IO.Path.GetFullPath(fileName)
            If Not System.IO.File.Exists(full) Then Throw New System.IO.FileNotFoundException("This file could not be found.", full)
            Dim d As New Document(app)
            DocxFile.Read(d, full)
            d.SetFile(full, d.Name)
            d.Saved = True
            Return d
        End Function

        Friend Sub Attach(ByVal d As Document)
            List.Add(d)
            app.NewWindow(d)
        End Sub

        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal OriginalFormat As Object = Nothing, Optional ByVal RouteDocument As Object = Nothing)
            For Each d As Document In List.ToList()
                d.Close(SaveChanges)
            Next
        End Sub

        Public Sub Save(Optional ByVal NoPrompt As Object = Nothing, Optional ByVal OriginalFormat As Object = Nothing)
            ' Untitled documents (no Path) are skipped and NoPrompt is ignored, whereas Word would
            ' ask for their names unless told not to prompt.
            For Each d As Document In List.Where(Function(x) x.Path <> "").ToList()
                d.Save()
            Next
        End Sub
    End Class

    Partial Public Class Windows
        Inherits WordList(Of Window)
        Friend ReadOnly List As New List(Of Window)
        Friend Active As Window

        Friend Overrides Function Items() As IList(Of Window)
            Return List.ToList()
        End Function

        Friend Sub Add(ByVal w As Window)
            List.Add(w)
        End Sub

        Friend Sub Remove(ByVal w As Window)
            List.Remove(w)
            If Active Is w Then Active = List.LastOrDefault()
        End Sub
    End Class

    Partial Public Class Window
        Private ReadOnly app As Application
        Private ReadOnly doc As Document

        Friend Sub New(ByVal a As Application, ByVal d As Document)
            app = a
            doc = d
            Selection = New Selection(d)
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return app
            End Get
        End Property

        Public ReadOnly Property Document As Document
            Get
                Return doc
            End Get
        End Property

        Public ReadOnly Property Selection As Selection
        Public ReadOnly Property View As New View
        Public ReadOnly Property ActivePane As New Pane(Me)
        Public Property DocumentMap As Boolean
        Public Property WindowState As WdWindowState = WdWindowState.wdWindowStateMaximize
        Public Property DisplayRulers As Boolean = True
        Public Property DisplayVerticalRuler As Boolean = True
        Public Property DisplayVerticalScrollBar As Boolean = True
        Public Property Visible As Boolean = True
        Public Property Split As Boolean
        Public Property Left As Integer
        Public Property Top As Integer
        Public Property Width As Integer = 800
        Public Property Height As Integer = 600

        Public ReadOnly Property Caption As String
            Get
                Return doc.Name
            End Get
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return app.Windows.List.IndexOf(Me) + 1
            End Get
        End Property

        Public ReadOnly Property Panes As Panes
            Get
                Return New Panes(ActivePane)
            End Get
        End Property

        Public Sub Activate()
            app.Windows.Active = Me
        End Sub

        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal RouteDocument As Object = Nothing)
            ' Calls the document's Close, so it acts on the document and not on this window alone;
            ' Word closes only the window when the document has other windows open.
            doc.Close(SaveChanges)
        End Sub
    End Class

    Partial Public Class Panes
        Inherits WordList(Of Pane)
        Private ReadOnly only As Pane

        Friend Sub New(ByVal p As Pane)
            only = p
        End Sub

        Friend Overrides Function Items() As IList(Of Pane)
            ' Always exactly one pane: setting Split creates no second pane, as it would in Word.
            Return New List(Of Pane) From {only}
        End Function
    End Class

    Partial Public Class Pane
        Private ReadOnly win As Window

        Friend Sub New(ByVal w As Window)
            win = w
        End Sub

        Public ReadOnly Property View As View
            Get
                Return win.View
            End Get
        End Property

        Public Property DisplayRulers As Boolean
            Get
                Return win.DisplayRulers
            End Get
            Set(ByVal value As Boolean)
                win.DisplayRulers = value
            End Set
        End Property

        Public ReadOnly Property Selection As Selection
            Get
                Return win.Selection
            End Get
        End Property

        ''' <summary>Pages of the document, counted at page breaks.</summary>
        Public ReadOnly Property Pages As List(Of Integer)
            Get
                ' Page numbers 1 to n rather than Word's Page objects.
                Return Enumerable.Range(1, win.Document.Content.Information(WdInformation.wdNumberOfPagesInDocument)).ToList()
            End Get
        End Property
    End Class

    Partial Public Class View
        Public Property Type As WdViewType = WdViewType.wdPrintView
        Public Property ShowAll As Boolean
        Public Property ShowParagraphs As Boolean
        Public Property ShowHiddenText As Boolean
        Public Property ShowTabs As Boolean
        Public Property ShowSpaces As Boolean
        Public Property ShowBookmarks As Boolean
        Public Property ShowFieldCodes As Boolean
        Public Property DisplayPageBoundaries As Boolean = True
        Public Property SplitSpecial As WdSpecialPane = WdSpecialPane.wdPaneNone
        Public Property ReadingLayout As Boolean
        Public Property Draft As Boolean
        Public ReadOnly Property Zoom As New Zoom
        ''' <summary>The section whose header or footer is being edited.</summary>
        Public Property HeaderFooterSection As Integer = 1

        Public Sub NextHeaderFooter()
            ' Only increases the counter, with no check against the document's sections.
            HeaderFooterSection += 1
        End Sub
    End Class

    Partial Public Class Zoom
        Public Property Percentage As Integer = 100
        ''' <summary>
        ''' Setting PageFit leaves Percentage as it is, whereas Word recomputes the zoom percentage
        ''' to fit.
        ''' </summary>
        Public Property PageFit As WdPageFit = WdPageFit.wdPageFitNone
        Public Property PageColumns As Integer = 1
        Public Property PageRows As Integer = 1
    End Class

    Partial Public Class Options
        Public Property DisplayGridLines As Boolean
        Public Property AutoFormatAsYouTypeReplaceHyperlinks As Boolean = True
        Public Property AutoFormatAsYouTypeReplaceQuotes As Boolean = True
        Public Property AutoFormatReplaceHyperlinks As Boolean = True
        Public Property AutoFormatReplaceQuotes As Boolean = True
        Public Property AutoFormatAsYouTypeApplyNumberedLists As Boolean = True
        Public Property AutoFormatAsYouTypeApplyBulletedLists As Boolean = True
        Public Property CheckGrammarAsYouType As Boolean = True
        Public Property CheckSpellingAsYouType As Boolean = True
        Public Property DefaultFilePath(ByVal Path As Object) As String
            Get
                Dim v As String = Nothing
                If paths.TryGetValue(CInt(Path), v) Then Return v
                ' Every folder type not set here gives the Documents folder, whereas Word keeps a
                ' different default per type.
                Return Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            End Get
            Set(ByVal value As String)
                paths(CInt(Path)) = value
            End Set
        End Property

        Private ReadOnly paths As New Dictionary(Of Integer, String)
        Public Property UseCharacterUnit As Boolean = True
    End Class

    Partial Public Class RecentFile
        Private ReadOnly owner As RecentFiles
        Private ReadOnly full As String

        Friend Sub New(ByVal o As RecentFiles, ByVal f As String)
            owner = o
            full = f
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return System.IO.Path.GetFileName(full)
            End Get
        End Property

        Public ReadOnly Property Path As String
            Get
                Return System.IO.Path.GetDirectoryName(full)
            End Get
        End Property

        Friend ReadOnly Property FullName As String
            Get
                Return full
            End Get
        End Property

        Public Sub Delete()
            owner.List.Remove(Me)
        End Sub

        Public Function Open() As Document
            ' Opens nothing and gives Nothing, unlike Word, which opens the file and returns its
            ' document.
            Return Nothing
        End Function
    End Class

    Partial Public Class RecentFiles
        Inherits WordList(Of RecentFile)
        Friend ReadOnly List As New List(Of RecentFile)
        Public Property Maximum As Integer = 50

        Friend Overrides Function Items() As IList(Of RecentFile)
            Return List.ToList()
        End Function

        Public Function Add(ByVal Document As Object, Optional ByVal [ReadOnly] As Object = Nothing) As RecentFile
            Dim full As String = If(TypeOf Document Is Document, CType(Document, Document).FullName, CStr(Document))
            List.RemoveAll(Function(f) String.Equals(f.FullName, full, StringComparison.OrdinalIgnoreCase))
            Dim r As New RecentFile(Me, full)
            ' Maximum is not applied, so the list keeps growing, while Word drops the oldest
            ' entries past it; ReadOnly is ignored.
            List.Insert(0, r)
            Return r
        End Function
    End Class

    ''' <summary>Custom undo records: the names of the records started, in order.</summary>
    Partial Public Class UndoRecord
        Public ReadOnly Records As New List(Of String)
        Private depth As Integer

        Public Sub StartCustomRecord(Optional ByVal Name As Object = Nothing)
            If depth = 0 Then Records.Add(CStr(If(Name, "")))
            depth += 1
        End Sub

        Public Sub EndCustomRecord()
            If depth > 0 Then depth -= 1
        End Sub

        Public ReadOnly Property IsRecordingCustomRecord As Boolean
            Get
                Return depth > 0
            End Get
        End Property

        Public ReadOnly Property CustomRecordName As String
            Get
                Return If(Records.Count > 0, Records.Last(), "")
            End Get
        End Property
    End Class

    ''' <summary>Word's built-in dialogs: each keeps its fields; Show and Display are recorded in Shown.</summary>
    Partial Public Class Dialogs
        Private ReadOnly all As New Dictionary(Of WdWordDialog, Dialog)
        Public ReadOnly Shown As New List(Of WdWordDialog)

        Default Public ReadOnly Property Item(ByVal Index As WdWordDialog) As Dialog
            Get
                If Not all.ContainsKey(Index) Then all(Index) = New Dialog(Me, Index)
                all(Index).Update()
                Return all(Index)
            End Get
        End Property

        Friend ReadOnly App As Application

        Friend Sub New(ByVal a As Application)
            App = a
        End Sub
    End Class

    ''' <summary>
    ''' One built-in dialog. Its fields (Bold, Name, Color...) are read and set late-bound; Show and
    ''' Display record the dialog and answer -1 (OK) with the fields as they stand.
    ''' </summary>
    Partial Public Class Dialog
        Inherits System.Dynamic.DynamicObject
        Private ReadOnly owner As Dialogs
        Private ReadOnly kind As WdWordDialog
        Private ReadOnly fields As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(ByVal o As Dialogs, ByVal k As WdWordDialog)
            owner = o
            kind = k
        End Sub

        Public ReadOnly Property Type As WdWordDialog
            Get
                Return kind
            End Get
        End Property

        ''' <summary>
        ''' Show and Display display nothing and answer -1 (OK) at once, where Word waits for the
        ''' user's button; TimeOut is ignored.
        ''' </summary>
        Public Function Show(Optional ByVal TimeOut As Object = Nothing) As Integer
            owner.Shown.Add(kind)
            Return -1
        End Function

        Public Function Display(Optional ByVal TimeOut As Object = Nothing) As Integer
            owner.Shown.Add(kind)
            Return -1
        End Function

        ''' <summary>
        ''' Empty here; in Word, Execute applies the dialog's settings to the document.
        ''' </summary>
        Public Sub Execute()
        End Sub

        Public Overrides Function TryGetMember(ByVal binder As System.Dynamic.GetMemberBinder, ByRef result As Object) As Boolean
            ' A field never set reads as 0 rather than failing, and TrySetMember accepts any name.
            If Not fields.TryGetValue(binder.Name, result) Then result = 0
            Return True
        End Function

        Public Overrides Function TrySetMember(ByVal binder As System.Dynamic.SetMemberBinder, ByVal value As Object) As Boolean
            fields(binder.Name) = value
            Return True
        End Function

        ''' <summary>The name of Word's command behind the dialog, such as EditLinks.</summary>
        Public ReadOnly Property CommandName As String
            Get
                Return kind.ToString().Replace("wdDialog", "")
            End Get
        End Property

        ''' <summary>The Font dialog takes the fields of the selection's font (Name, Size, Bold, Color as an index...) again.</summary>
        Public Sub Update()
            If kind <> WdWordDialog.wdDialogFormatFont OrElse owner.App.Windows.Count = 0 Then Return
            Dim f As Font = owner.App.Selection.Font
            For Each p As System.Reflection.PropertyInfo In GetType(Font).GetProperties()
                If p.GetIndexParameters().Length = 0 AndAlso (p.PropertyType.IsValueType OrElse p.PropertyType Is GetType(String)) Then fields(p.Name) = p.GetValue(f)
            Next
            ' As in Word, the dialog's Color is the colour index.
            fields("Color") = f.ColorIndex
        End Sub
    End Class

    Partial Public Class TaskPanes
        Private ReadOnly all As New Dictionary(Of WdTaskPanes, TaskPane)

        Default Public ReadOnly Property Item(ByVal Index As WdTaskPanes) As TaskPane
            Get
                If Not all.ContainsKey(Index) Then all(Index) = New TaskPane
                Return all(Index)
            End Get
        End Property
    End Class

    Partial Public Class TaskPane
        Public Property Visible As Boolean
    End Class

End Namespace
