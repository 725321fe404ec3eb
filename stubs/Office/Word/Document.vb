' Stand-in for Word (Microsoft.Office.Interop.Word): a document, its main story and the parts kept
' beside the text (bookmarks, hyperlinks, floating shapes, styles, properties, sections' setup). Save
' and SaveAs2 write a real .docx (or .docm/.dotx/.dotm) through DocumentFormat.OpenXml, or plain text
' for the text formats; print-outs are recorded in Application.Printed.
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.Word

    Partial Public Class Document
        Implements _Document

        Private ReadOnly app As Application
        Friend ReadOnly MainStory As Story
        Friend ReadOnly BookmarkList As New Dictionary(Of String, Range)(StringComparer.OrdinalIgnoreCase)
        Friend ReadOnly HyperlinkList As New List(Of Hyperlink)
        Friend ReadOnly ShapeList As New List(Of Shape)
        Friend ReadOnly TableList As New List(Of Table)
        Friend ReadOnly LastSetup As SectionSetup
        Private ReadOnly compat As New Dictionary(Of Integer, Boolean)
        Private fullPath As String = ""
        Private shortName As String = ""
        Private readOnlyFlag As Boolean

        Public Sub New(ByVal application As Application)
            app = application
            MainStory = New Story(Me)
            LastSetup = New SectionSetup(Me)
            Styles = New Styles(Me)
            CustomDocumentProperties = New DocumentProperties
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return app
            End Get
        End Property

        Public Property Saved As Boolean = True
        Public Property SaveFormat As WdSaveFormat = WdSaveFormat.wdFormatXMLDocument
        ''' <summary>
        ''' HasVBProject can be set here, while in Word it is read-only and reflects whether the
        ''' document actually carries macros.
        ''' </summary>
        Public Property HasVBProject As Boolean
        Public Property FormattingShowFilter As WdShowFilter = WdShowFilter.wdShowFilterFormattingRecommended
        Public Property ShowGrammaticalErrors As Boolean = True
        Public Property ShowSpellingErrors As Boolean = True
        Public Property TrackRevisions As Boolean
        Public ReadOnly Property Styles As Styles
        Public ReadOnly Property CustomDocumentProperties As DocumentProperties
        ''' <summary>
        ''' CompatibilityMode can be set directly here, while in Word it is read-only and changes
        ''' only through SaveAs2 or SetCompatibilityMode.
        ''' </summary>
        Public Property CompatibilityMode As Integer = 15

        Public ReadOnly Property Name As String
            Get
                Return shortName
            End Get
        End Property

        Public ReadOnly Property FullName As String
            Get
                Return If(fullPath = "", shortName, fullPath)
            End Get
        End Property

        Public ReadOnly Property Path As String
            Get
                Return If(fullPath = "", "", System.IO.Path.GetDirectoryName(fullPath))
            End Get
        End Property

        Public ReadOnly Property [ReadOnly] As Boolean
            Get
                Return readOnlyFlag
            End Get
        End Property

        Friend Sub SetReadOnly(ByVal value As Boolean)
            readOnlyFlag = value
        End Sub

        Friend Sub SetFile(ByVal full As String, ByVal name As String)
            fullPath = full
            shortName = If(full = "", name, System.IO.Path.GetFileName(full))
            If full <> "" Then SaveFormat = DocxFile.FormatOf(full)
        End Sub

        Friend Sub SetUntitled(ByVal name As String)
            fullPath = ""
            shortName = name
        End Sub

        Public ReadOnly Property Content As Range
            Get
                Return New Range(MainStory, 0, MainStory.Length)
            End Get
        End Property

        Public Function Range(Optional ByVal Start As Object = Nothing, Optional ByVal [End] As Object = Nothing) As Range
            Dim a As Integer = If(Start Is Nothing, 0, CInt(Start))
            Dim b As Integer = If([End] Is Nothing, MainStory.Length, CInt([End]))
            Return New Range(MainStory, a, b)
        End Function

        Public ReadOnly Property Paragraphs As Paragraphs
            Get
                Return Content.Paragraphs
            End Get
        End Property

        Public ReadOnly Property Characters As Characters
            Get
                Return Content.Characters
            End Get
        End Property

        Public ReadOnly Property Words As Words
            Get
                Return Content.Words
            End Get
        End Property

        Public ReadOnly Property Sections As Sections
            Get
                Return New Sections(Me, Nothing)
            End Get
        End Property

        Public ReadOnly Property Tables As Tables
            Get
                Return New Tables(Me, Nothing)
            End Get
        End Property

        Public ReadOnly Property Bookmarks As Bookmarks
            Get
                Return New Bookmarks(Me, Nothing)
            End Get
        End Property

        Public ReadOnly Property Hyperlinks As Hyperlinks
            Get
                Return New Hyperlinks(Me, Nothing)
            End Get
        End Property

        Public ReadOnly Property InlineShapes As InlineShapes
            Get
                Return New InlineShapes(MainStory, 0, MainStory.Length)
            End Get
        End Property

        Public ReadOnly Property Shapes As Shapes
            Get
                Return New Shapes(Me)
            End Get
        End Property

        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return Sections(1).PageSetup
            End Get
        End Property

        Public ReadOnly Property Windows As List(Of Window)
            Get
                Return app.Windows.List.Where(Function(w) w.Document Is Me).ToList()
            End Get
        End Property

        Public ReadOnly Property ActiveWindow As Window
            Get
                Dim w As Window = Windows.FirstOrDefault()
                If w Is Nothing Then w = app.NewWindow(Me)
                Return w
            End Get
        End Property

        Public Property Compatibility(ByVal Type As WdCompatibility) As Boolean
            Get
                Return compat.ContainsKey(Type) AndAlso compat(Type)
            End Get
            Set(ByVal value As Boolean)
                compat(Type) = value
            End Set
        End Property

        ''' <summary>Word's built-in properties, counted from the text where they are statistics.</summary>
        Public ReadOnly Property BuiltInDocumentProperties(ByVal Index As Object) As DocumentProperty
            Get
                Dim p As WdBuiltInProperty = CType(Index, WdBuiltInProperty)
                Dim v As Object
                Select Case p
                    Case WdBuiltInProperty.wdPropertyPages : v = Content.Information(WdInformation.wdNumberOfPagesInDocument)
                    ' wdPropertyLines gives the paragraph count here, whereas Word counts laid-out
                    ' lines.
                    Case WdBuiltInProperty.wdPropertyLines, WdBuiltInProperty.wdPropertyParas : v = Paragraphs.Count
                    Case WdBuiltInProperty.wdPropertyWords : v = Statistic(0, Content)
                    Case WdBuiltInProperty.wdPropertyCharacters : v = Statistic(3, Content)
                    Case Else
                        If Not infoProps.ContainsKey(p) Then infoProps(p) = New DocumentProperty With {.Name = p.ToString(), .Value = ""}
                        Return infoProps(p)
                End Select
                Return New DocumentProperty With {.Name = p.ToString(), .Value = v, .Type = MsoDocProperties.msoPropertyTypeNumber}
            End Get
        End Property

        Private ReadOnly infoProps As New Dictionary(Of WdBuiltInProperty, DocumentProperty)

        ''' <summary>Word's statistics: 0 words, 1 lines, 2 pages, 3 characters, 4 paragraphs.</summary>
        Friend Function Statistic(ByVal kind As Integer, ByVal r As Range) As Integer
            Dim t As String = r.Text
            Select Case kind
                ' Word's statistics include lines and characters with spaces, but here lines are
                ' counted as paragraphs. Every kind other than 0, 1, 2 and 4,
                ' wdStatisticCharactersWithSpaces included, counts only non-blank characters.
                Case 0 : Return r.Words.Where(Function(w) w.Text.Trim(" "c, vbCr(0), vbTab(0)) <> "").Count()
                Case 1, 4 : Return r.Paragraphs.Count
                Case 2 : Return MainStory.PageOf(r.End) - MainStory.PageOf(r.Start) + 1
                Case Else : Return t.Count(Function(c) Not Char.IsWhiteSpace(c) AndAlso AscW(c) >= 32)
            End Select
        End Function

        Public Sub Activate()
            ActiveWindow.Activate()
        End Sub

        Public Sub [Select]()
            Content.Select()
        End Sub

        ''' <summary>
        ''' The body is empty, so nothing is cleared, unlike Word, which empties the undo list.
        ''' </summary>
        Public Sub UndoClear()
        End Sub

        Public Function Undo(Optional ByVal Times As Object = Nothing) As Boolean
            ' Nothing is undone and the result is always False, whereas Word undoes the given
            ' number of actions and returns True on success.
            Return False
        End Function

        Public Function [GoTo](Optional ByVal What As Object = Nothing, Optional ByVal Which As Object = Nothing, Optional ByVal Count As Object = Nothing, Optional ByVal Name As Object = Nothing) As Range
            Return Content.GoTo(What, Which, Count, Name)
        End Function

        ''' <summary>
        ''' IncludeFootnotesAndEndnotes is ignored in this stub.
        ''' </summary>
        Public Function ComputeStatistics(ByVal Statistic As Object, Optional ByVal IncludeFootnotesAndEndnotes As Object = Nothing) As Integer
            Return Me.Statistic(CInt(Statistic), Content)
        End Function

        ''' <summary>A bookmark's range, or one of Word's predefined bookmarks seen from a place.</summary>
        Friend Function BookmarkRange(ByVal name As String, ByVal from As Range) As Range
            Select Case If(name, "").ToLowerInvariant()
                Case "\page"
                    Dim span() As Integer = MainStory.PageSpan(MainStory.PageOf(from.Start))
                    Return New Range(MainStory, span(0), span(1))
                Case "\para"
                    Return New Range(MainStory, MainStory.ParaStart(from.Start), MainStory.ParaEnd(from.Start))
                Case "\section"
                    Return Sections(Sections.IndexOf(from.Start)).Range
                Case "\startofdoc"
                    Return New Range(MainStory, 0, 0)
                Case "\endofdoc"
                    Return New Range(MainStory, MainStory.Length - 1, MainStory.Length - 1)
            End Select
            If Not BookmarkList.ContainsKey(name) Then Throw New ArgumentException("The requested member of the collection does not exist.")
            Return BookmarkList(name).Duplicate
        End Function

        Public Sub Save()
            If fullPath = "" Then
                Application.CommandBars.ExecuteMso("FileSaveAs")
                Return
            End If
            DocxFile.Write(Me, fullPath, SaveFormat)
            Saved = True
        End Sub

        ''' <summary>
        ''' LockComments, Password, WritePassword, ReadOnlyRecommended, EmbedTrueTypeFonts and the
        ''' other layout options are accepted but ignored, whereas Word applies them to the saved
        ''' file.
        ''' </summary>
        Public Sub SaveAs2(Optional ByVal FileName As Object = Nothing, Optional ByVal FileFormat As Object = Nothing, Optional ByVal LockComments As Object = Nothing, Optional ByVal Password As Object = Nothing, Optional ByVal AddToRecentFiles As Object = Nothing, Optional ByVal WritePassword As Object = Nothing, Optional ByVal ReadOnlyRecommended As Object = Nothing, Optional ByVal EmbedTrueTypeFonts As Object = Nothing, Optional ByVal SaveNativePictureFormat As Object = Nothing, Optional ByVal SaveFormsData As Object = Nothing, Optional ByVal SaveAsAOCELetter As Object = Nothing, Optional ByVal Encoding As Object = Nothing, Optional ByVal InsertLineBreaks As Object = Nothing, Optional ByVal AllowSubstitutions As Object = Nothing, Optional ByVal LineEnding As Object = Nothing, Optional ByVal AddBiDiMarks As Object = Nothing, Optional ByVal CompatibilityMode As Object = Nothing)
            Dim target As String = System.IO.Path.GetFullPath(CStr(If(FileName, FullName)))
            Dim fmt As WdSaveFormat = If(FileFormat Is Nothing, DocxFile.FormatOf(target), CType(FileFormat, WdSaveFormat))
            If app.Documents.List.Any(Function(d) d IsNot Me AndAlso String.Equals(d.FullName, target, StringComparison.OrdinalIgnoreCase)) Then
                Throw New InvalidOperationException("Word cannot save this file because it is already open elsewhere.")
            End If
            DocxFile.Write(Me, target, fmt, If(Encoding Is Nothing, Nothing, System.Text.Encoding.GetEncoding(CInt(Encoding))))
            fullPath = target
            shortName = System.IO.Path.GetFileName(target)
            SaveFormat = fmt
            If CompatibilityMode IsNot Nothing Then Me.CompatibilityMode = CInt(CompatibilityMode)
            readOnlyFlag = False
            Saved = True
            If AddToRecentFiles Is Nothing OrElse CBool(AddToRecentFiles) Then app.RecentFiles.Add(target)
        End Sub

        Public Sub SaveAs(Optional ByVal FileName As Object = Nothing, Optional ByVal FileFormat As Object = Nothing, Optional ByVal LockComments As Object = Nothing, Optional ByVal Password As Object = Nothing, Optional ByVal AddToRecentFiles As Object = Nothing, Optional ByVal WritePassword As Object = Nothing, Optional ByVal ReadOnlyRecommended As Object = Nothing, Optional ByVal EmbedTrueTypeFonts As Object = Nothing, Optional ByVal SaveNativePictureFormat As Object = Nothing, Optional ByVal SaveFormsData As Object = Nothing, Optional ByVal SaveAsAOCELetter As Object = Nothing, Optional ByVal Encoding As Object = Nothing, Optional ByVal InsertLineBreaks As Object = Nothing, Optional ByVal AllowSubstitutions As Object = Nothing, Optional ByVal LineEnding As Object = Nothing, Optional ByVal AddBiDiMarks As Object = Nothing)
            SaveAs2(FileName, FileFormat, LockComments, Password, AddToRecentFiles, WritePassword, ReadOnlyRecommended, EmbedTrueTypeFonts, SaveNativePictureFormat, SaveFormsData, SaveAsAOCELetter, Encoding, InsertLineBreaks, AllowSubstitutions, LineEnding, AddBiDiMarks)
        End Sub

        ''' <summary>Closes the document's windows; saves first when asked to (wdSaveChanges, True).</summary>
        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal OriginalFormat As Object = Nothing, Optional ByVal RouteDocument As Object = Nothing)
            ' Any nonzero SaveChanges, including wdPromptToSaveChanges, saves without asking, and
            ' an untitled document is closed unsaved. Word instead prompts the user in those
            ' cases.
            If SaveChanges IsNot Nothing AndAlso CInt(SaveChanges) <> 0 AndAlso Not Saved AndAlso fullPath <> "" Then Save()
            For Each w As Window In Windows
                app.Windows.Remove(w)
            Next
            app.Documents.List.Remove(Me)
        End Sub

        ''' <summary>Records the print-out; printing to a file writes the printed pages' text there.</summary>
        Public Sub PrintOut(Optional ByVal Background As Object = Nothing, Optional ByVal Append As Object = Nothing, Optional ByVal Range As Object = Nothing, Optional ByVal OutputFileName As Object = Nothing, Optional ByVal From As Object = Nothing, Optional ByVal [To] As Object = Nothing, Optional ByVal Item As Object = Nothing, Optional ByVal Copies As Object = Nothing, Optional ByVal Pages As Object = Nothing, Optional ByVal PageType As Object = Nothing, Optional ByVal PrintToFile As Object = Nothing, Optional ByVal Collate As Object = Nothing, Optional ByVal FileName As Object = Nothing, Optional ByVal ActivePrinterMacGX As Object = Nothing, Optional ByVal ManualDuplexPrint As Object = Nothing, Optional ByVal PrintZoomColumn As Object = Nothing, Optional ByVal PrintZoomRow As Object = Nothing, Optional ByVal PrintZoomPaperWidth As Object = Nothing, Optional ByVal PrintZoomPaperHeight As Object = Nothing)
            Dim what As WdPrintOutRange = If(Range Is Nothing, WdPrintOutRange.wdPrintAllDocument, CType(Range, WdPrintOutRange))
            Dim text As String
            Select Case what
                Case WdPrintOutRange.wdPrintSelection
                    text = ActiveWindow.Selection.Text
                Case WdPrintOutRange.wdPrintCurrentPage
                    text = BookmarkRange("\page", ActiveWindow.Selection).Text
                Case WdPrintOutRange.wdPrintFromTo, WdPrintOutRange.wdPrintRangeOfPages
                    Dim first As Integer = If(From Is Nothing, 1, CInt(Val(From))), last As Integer = If([To] Is Nothing, first, CInt(Val([To])))
                    ' Val reads only the leading number of Pages, so "1-3,5" prints page 1 alone,
                    ' while Word prints every listed page and range. Copies, Collate and
                    ' Background are ignored.
                    If Pages IsNot Nothing Then first = CInt(Val(Pages)) : last = first
                    text = String.Concat(Enumerable.Range(first, Math.Max(0, last - first + 1)).Select(Function(n) MainStory.PageSpan(n)).Where(Function(s) s IsNot Nothing).Select(Function(s) MainStory.Part(s(0), s(1))))
                Case Else
                    text = Content.Text
            End Select
            app.Printed.Add(Name & ": " & what.ToString() & If(Pages Is Nothing, "", " " & CStr(Pages)) & " on " & app.ActivePrinter & " = " & text)
            ' Plain text is written whenever OutputFileName is given, even when PrintToFile is not
            ' True. Word writes to a file only with PrintToFile True, and it writes printer output
            ' rather than the text.
            If OutputFileName IsNot Nothing AndAlso CStr(OutputFileName) <> "" Then System.IO.File.WriteAllText(CStr(OutputFileName), text.Replace(vbCr, vbCrLf))
        End Sub

        Public Sub FollowHyperlink(ByVal Address As String, Optional ByVal SubAddress As Object = Nothing, Optional ByVal NewWindow As Object = Nothing, Optional ByVal AddHistory As Object = Nothing, Optional ByVal ExtraInfo As Object = Nothing, Optional ByVal Method As Object = Nothing, Optional ByVal HeaderInfo As Object = Nothing)
            ' Only the address is recorded, and nothing is opened, unlike Word, which opens or
            ' navigates to the target.
            Application.Followed.Add(Address)
        End Sub

        Private Sub CloseThroughInterface(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal OriginalFormat As Object = Nothing, Optional ByVal RouteDocument As Object = Nothing) Implements _Document.Close
            Close(SaveChanges, OriginalFormat, RouteDocument)
        End Sub
    End Class

    Public Interface _Document
        Sub Close(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal OriginalFormat As Object = Nothing, Optional ByVal RouteDocument As Object = Nothing)
    End Interface

End Namespace
