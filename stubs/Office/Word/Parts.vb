' Stand-in for Word (Microsoft.Office.Interop.Word): sections with their page setup, headers, footers
' and page numbers; bookmarks; hyperlinks; styles. Each is kept beside the text and follows it.

Namespace Microsoft.Office.Interop.Word

    ''' <summary>What a section holds beside its text: page setup, headers and footers.</summary>
    Partial Friend Class SectionSetup
        Friend ReadOnly Doc As Document
        Friend ReadOnly PageSetup As New PageSetup
        Friend ReadOnly Headers As New Dictionary(Of WdHeaderFooterIndex, HeaderFooter)
        Friend ReadOnly Footers As New Dictionary(Of WdHeaderFooterIndex, HeaderFooter)

        Friend Sub New(ByVal d As Document)
            Doc = d
        End Sub

        Friend Function Part(ByVal list As Dictionary(Of WdHeaderFooterIndex, HeaderFooter), ByVal index As WdHeaderFooterIndex, ByVal header As Boolean) As HeaderFooter
            If Not list.ContainsKey(index) Then list(index) = New HeaderFooter(Doc, index, header)
            Return list(index)
        End Function
    End Class

    Partial Public Class Sections
        Inherits DocumentList(Of Section)
        Friend Sub New(ByVal d As Document, ByVal r As Range)
            MyBase.New(d, r)
        End Sub

        ''' <summary>Sections end at section breaks (Chr(12) marked as one) and at the end of the text.</summary>
        Friend Overrides Function Items() As IList(Of Section)
            Dim s As Story = doc.MainStory
            Dim result As New List(Of Section)
            Dim start As Integer = 0
            For i As Integer = 0 To s.Length - 1
                Dim setup As SectionSetup = TryCast(s.Fmt(i).GetV("X.Section"), SectionSetup)
                If s.Text(i) = ChrW(12) AndAlso setup IsNot Nothing Then
                    result.Add(New Section(New Range(s, start, i + 1), setup, result.Count + 1))
                    start = i + 1
                End If
            Next
            result.Add(New Section(New Range(s, start, s.Length), doc.LastSetup, result.Count + 1))
            If within Is Nothing Then Return result
            Return result.Where(Function(x) x.Range.End > within.Start AndAlso x.Range.Start <= within.End).ToList()
        End Function

        Friend Function IndexOf(ByVal p As Integer) As Integer
            Dim all As IList(Of Section) = Items()
            For Each x As Section In all
                If p < x.Range.End Then Return x.Index
            Next
            Return all.Count
        End Function

        ''' <summary>The setup a new break at p gives the section before it: a copy of the one it splits.</summary>
        Friend Function NewSetup(ByVal p As Integer) As SectionSetup
            Dim current As Section = Item(IndexOf(p + 1))
            Dim setup As New SectionSetup(doc)
            current.PageSetup.CopyTo(setup.PageSetup)
            Return setup
        End Function

        Public Function Add(Optional ByVal Range As Object = Nothing, Optional ByVal Start As Object = Nothing) As Section
            Dim r As Range = If(Range, doc.Content)
            r.Collapse(WdCollapseDirection.wdCollapseEnd)
            ' Start is ignored: every call inserts a next-page section break at the end of the
            ' given range. In Word, Start chooses the kind of break.
            r.InsertBreak(WdBreakType.wdSectionBreakNextPage)
            Return Last
        End Function
    End Class

    Partial Public Class Section
        Private ReadOnly r As Range
        Private ReadOnly setup As SectionSetup
        Private ReadOnly idx As Integer

        Friend Sub New(ByVal range As Range, ByVal s As SectionSetup, ByVal i As Integer)
            r = range
            setup = s
            idx = i
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return r
            End Get
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return idx
            End Get
        End Property

        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return setup.PageSetup
            End Get
        End Property

        Public ReadOnly Property Headers As HeadersFooters
            Get
                Return New HeadersFooters(setup, True)
            End Get
        End Property

        Public ReadOnly Property Footers As HeadersFooters
            Get
                Return New HeadersFooters(setup, False)
            End Get
        End Property
    End Class

    Partial Public Class HeadersFooters
        Private ReadOnly setup As SectionSetup
        Private ReadOnly header As Boolean

        Friend Sub New(ByVal s As SectionSetup, ByVal h As Boolean)
            setup = s
            header = h
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As WdHeaderFooterIndex) As HeaderFooter
            Get
                Return setup.Part(If(header, setup.Headers, setup.Footers), Index, header)
            End Get
        End Property
    End Class

    Partial Public Class HeaderFooter
        Private ReadOnly story As Story
        Private ReadOnly idx As WdHeaderFooterIndex
        Private ReadOnly hdr As Boolean

        Friend Sub New(ByVal d As Document, ByVal i As WdHeaderFooterIndex, ByVal h As Boolean)
            story = New Story(d)
            idx = i
            hdr = h
            PageNumbers = New PageNumbers(Me)
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return New Range(story, 0, story.Length)
            End Get
        End Property

        Public ReadOnly Property Index As WdHeaderFooterIndex
            Get
                Return idx
            End Get
        End Property

        Public ReadOnly Property IsHeader As Boolean
            Get
                Return hdr
            End Get
        End Property

        Public Property LinkToPrevious As Boolean = True
        ''' <summary>
        ''' Exists is a plain stored flag that starts True for every header and footer, whatever the
        ''' page setup. In Word, a first-page or even-page header or footer exists only when
        ''' PageSetup calls for it.
        ''' </summary>
        Public Property Exists As Boolean = True
        Public ReadOnly Property PageNumbers As PageNumbers
    End Class

    ''' <summary>Page numbers of a header or footer: their format and where each was added.</summary>
    Partial Public Class PageNumbers
        Inherits WordList(Of PageNumber)
        Private ReadOnly owner As HeaderFooter
        Private ReadOnly list As New List(Of PageNumber)

        Friend Sub New(ByVal o As HeaderFooter)
            owner = o
        End Sub

        Friend Overrides Function Items() As IList(Of PageNumber)
            Return list
        End Function

        Public Property NumberStyle As WdPageNumberStyle = WdPageNumberStyle.wdPageNumberStyleArabic
        Public Property RestartNumberingAtSection As Boolean
        Public Property StartingNumber As Integer = 1
        Public Property ShowFirstPageNumber As Boolean = True
        Public Property IncludeChapterNumber As Boolean
        Public Property ChapterPageSeparator As WdSeparatorType = WdSeparatorType.wdSeparatorHyphen
        Public Property HeadingLevelForChapter As Integer

        Public Function Add(Optional ByVal PageNumberAlignment As Object = Nothing, Optional ByVal FirstPage As Object = Nothing) As PageNumber
            Dim p As New PageNumber With {.Alignment = If(PageNumberAlignment Is Nothing, WdPageNumberAlignment.wdAlignPageNumberRight, CType(PageNumberAlignment, WdPageNumberAlignment))}
            list.Add(p)
            If FirstPage IsNot Nothing Then ShowFirstPageNumber = CBool(FirstPage)
            Return p
        End Function
    End Class

    Partial Public Class PageNumber
        Public Property Alignment As WdPageNumberAlignment

        ''' <summary>
        ''' Deleting a page number does nothing in this stub: the number stays in its PageNumbers
        ''' list. In Word, Delete removes the page number.
        ''' </summary>
        Public Sub Delete()
        End Sub
    End Class

    Partial Public Class PageSetup
        Public Property TopMargin As Single = 72
        Public Property BottomMargin As Single = 72
        Public Property LeftMargin As Single = 90
        Public Property RightMargin As Single = 90
        Public Property HeaderDistance As Single = 42.55!
        Public Property FooterDistance As Single = 49.6!
        Public Property PageWidth As Single = 595.3!
        Public Property PageHeight As Single = 841.9!
        Public Property Gutter As Single
        Public Property GutterPos As WdGutterStyle = WdGutterStyle.wdGutterPosLeft
        Public Property Orientation As WdOrientation = WdOrientation.wdOrientPortrait
        Public Property SectionStart As WdSectionStart = WdSectionStart.wdSectionNewPage
        Public Property VerticalAlignment As WdVerticalAlignment = WdVerticalAlignment.wdAlignVerticalTop
        Public Property DifferentFirstPageHeaderFooter As Integer
        Public Property OddAndEvenPagesHeaderFooter As Integer
        Public Property LayoutMode As WdLayoutMode = WdLayoutMode.wdLayoutModeDefault
        Public Property CharsLine As Single = 39
        Public Property LinesPage As Single = 43
        Public Property MirrorMargins As Integer

        Friend Sub CopyTo(ByVal other As PageSetup)
            For Each p As System.Reflection.PropertyInfo In GetType(PageSetup).GetProperties()
                If p.CanWrite Then p.SetValue(other, p.GetValue(Me))
            Next
        End Sub

        Public ReadOnly Property LineNumbering As New LineNumbering
        Public Property FirstPageTray As WdPaperTray = WdPaperTray.wdPrinterDefaultBin
        Public Property OtherPagesTray As WdPaperTray = WdPaperTray.wdPrinterDefaultBin
        Public Property SuppressEndnotes As Integer
        Public Property TwoPagesOnOne As Boolean
        Public Property BookFoldPrinting As Boolean
        Public Property BookFoldRevPrinting As Boolean
        Public Property BookFoldPrintingSheets As Integer = 1
    End Class

    Partial Public Class Bookmarks
        Inherits DocumentList(Of Bookmark)
        Friend Sub New(ByVal d As Document, ByVal r As Range)
            MyBase.New(d, r)
        End Sub

        Public Property DefaultSorting As Integer
        Public Property ShowHidden As Boolean

        ''' <summary>The document's bookmarks by name; a range's by place.</summary>
        Friend Overrides Function Items() As IList(Of Bookmark)
            Dim all As IEnumerable(Of Bookmark) = doc.BookmarkList.Select(Function(kv) New Bookmark(doc, kv.Key))
            If within Is Nothing Then Return all.OrderBy(Function(b) b.Name, StringComparer.OrdinalIgnoreCase).ToList()
            Return all.Where(Function(b) b.Start >= within.Start AndAlso b.End <= within.End).OrderBy(Function(b) b.Start).ToList()
        End Function

        Default Public Overrides ReadOnly Property Item(ByVal Index As Object) As Bookmark
            Get
                If TypeOf Index Is String Then
                    If Not doc.BookmarkList.ContainsKey(CStr(Index)) Then Throw New ArgumentException("The requested member of the collection does not exist.")
                    Return New Bookmark(doc, doc.BookmarkList.Keys.First(Function(k) String.Equals(k, CStr(Index), StringComparison.OrdinalIgnoreCase)))
                End If
                Return MyBase.Item(Index)
            End Get
        End Property

        Public Function Exists(ByVal Name As String) As Boolean
            Return doc.BookmarkList.ContainsKey(Name)
        End Function

        Public Function Add(ByVal Name As String, Optional ByVal Range As Object = Nothing) As Bookmark
            Dim r As Range = If(TypeOf Range Is Range, CType(Range, Range), doc.ActiveWindow.Selection)
            ' Any name is accepted, including names with spaces or names that don't start with a
            ' letter. Word raises an error for an invalid bookmark name.
            If doc.BookmarkList.ContainsKey(Name) Then doc.BookmarkList.Remove(Name)
            doc.BookmarkList(Name) = New Range(doc.MainStory, r.Start, r.End)
            doc.Saved = False
            Return New Bookmark(doc, Name)
        End Function
    End Class

    Partial Public Class Bookmark
        Private ReadOnly doc As Document
        Private ReadOnly key As String

        Friend Sub New(ByVal d As Document, ByVal name As String)
            doc = d
            key = name
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return key
            End Get
        End Property

        Public ReadOnly Property Range As Range
            Get
                Return doc.BookmarkList(key).Duplicate
            End Get
        End Property

        Public ReadOnly Property Start As Integer
            Get
                Return doc.BookmarkList(key).Start
            End Get
        End Property

        Public ReadOnly Property [End] As Integer
            Get
                Return doc.BookmarkList(key).End
            End Get
        End Property

        Public ReadOnly Property Empty As Boolean
            Get
                Return Start = [End]
            End Get
        End Property

        Public Sub Delete()
            doc.BookmarkList.Remove(key)
            doc.Saved = False
        End Sub

        Public Sub [Select]()
            Range.Select()
        End Sub
    End Class

    Partial Public Class Hyperlinks
        Inherits DocumentList(Of Hyperlink)
        Friend Sub New(ByVal d As Document, ByVal r As Range)
            MyBase.New(d, r)
        End Sub

        Friend Overrides Function Items() As IList(Of Hyperlink)
            Return Overlapping(doc.HyperlinkList.OrderBy(Function(h) h.Range.Start), Function(h) h.Range)
        End Function

        Public Function Add(ByVal Anchor As Object, Optional ByVal Address As Object = Nothing, Optional ByVal SubAddress As Object = Nothing, Optional ByVal ScreenTip As Object = Nothing, Optional ByVal TextToDisplay As Object = Nothing, Optional ByVal Target As Object = Nothing) As Hyperlink
            Dim r As Range = CType(Anchor, Range).Duplicate
            If TextToDisplay IsNot Nothing AndAlso CStr(TextToDisplay) <> "" Then r.Text = CStr(TextToDisplay)
            If r.Start = r.End Then r.Text = CStr(If(Address, ""))
            ' The Target argument is dropped, so the new link's Target stays an empty string. In
            ' Word, Add sets Target to the given frame or window. Anchor must be a Range here; in
            ' Word it may also be a shape.
            Dim h As New Hyperlink(doc, r) With {.Address = CStr(If(Address, "")), .SubAddress = CStr(If(SubAddress, "")), .ScreenTip = CStr(If(ScreenTip, ""))}
            doc.HyperlinkList.Add(h)
            doc.Saved = False
            Return h
        End Function
    End Class

    Partial Public Class Hyperlink
        Private ReadOnly doc As Document
        Private ReadOnly r As Range

        Friend Sub New(ByVal d As Document, ByVal range As Range)
            doc = d
            r = range
        End Sub

        Public Property Address As String = ""
        Public Property SubAddress As String = ""
        Public Property ScreenTip As String = ""
        Public Property Target As String = ""

        Public ReadOnly Property Range As Range
            Get
                Return r
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return Address & If(SubAddress = "", "", "#" & SubAddress)
            End Get
        End Property

        Public Property TextToDisplay As String
            Get
                Return r.Text
            End Get
            Set(ByVal value As String)
                r.Text = value
            End Set
        End Property

        ''' <summary>Removes the link and keeps its text.</summary>
        Public Sub Delete()
            doc.HyperlinkList.Remove(Me)
            doc.Saved = False
        End Sub

        Public Sub Follow(Optional ByVal NewWindow As Object = Nothing, Optional ByVal AddHistory As Object = Nothing, Optional ByVal ExtraInfo As Object = Nothing, Optional ByVal Method As Object = Nothing, Optional ByVal HeaderInfo As Object = Nothing)
            ' Following a link here only adds "Follow " and the address to the application's
            ' CommandBars.Executed list. NewWindow, AddHistory, ExtraInfo, Method and HeaderInfo
            ' are ignored. In Word, Follow opens the link's target.
            doc.Application.CommandBars.Executed.Add("Follow " & Address)
        End Sub
    End Class

    Public Enum WdBuiltinStyle
        wdStyleNormal = -1
        wdStyleHeading1 = -2
        wdStyleHeading2 = -3
        wdStyleHeading3 = -4
        wdStyleHeading4 = -5
        wdStyleHeading5 = -6
        wdStyleHeading6 = -7
        wdStyleHeading7 = -8
        wdStyleHeading8 = -9
        wdStyleHeading9 = -10
        wdStyleTitle = -63
    End Enum

    Public Enum WdStyleType
        wdStyleTypeParagraph = 1
        wdStyleTypeCharacter = 2
        wdStyleTypeTable = 3
        wdStyleTypeList = 4
    End Enum

    ''' <summary>A document's styles: Word's Normal (正文), Heading 1-9 (标题 1-9) and Title, and those added.</summary>
    Partial Public Class Styles
        Inherits WordList(Of Style)
        Private ReadOnly doc As Document
        Private ReadOnly list As New List(Of Style)
        Friend ReadOnly NormalName As String = "正文"

        Friend Sub New(ByVal d As Document)
            doc = d
            list.Add(New Style(d, NormalName, WdStyleType.wdStyleTypeParagraph, True))
            For i As Integer = 1 To 9
                list.Add(New Style(d, "标题 " & i.ToString(), WdStyleType.wdStyleTypeParagraph, True))
            Next
            list.Add(New Style(d, "标题", WdStyleType.wdStyleTypeParagraph, True))
        End Sub

        Friend Overrides Function Items() As IList(Of Style)
            Return list
        End Function

        ''' <summary>By local or English name (Normal, Heading n, Title), or by WdBuiltinStyle.</summary>
        Default Public Overrides ReadOnly Property Item(ByVal Index As Object) As Style
            Get
                Dim name As String
                If TypeOf Index Is String Then
                    name = Style.LocalName(CStr(Index))
                Else
                    Dim n As Integer = CInt(Index)
                    If n > 0 Then Return MyBase.Item(n)
                    name = If(n = WdBuiltinStyle.wdStyleNormal, NormalName, If(n = WdBuiltinStyle.wdStyleTitle, "标题", "标题 " & (-1 - n).ToString()))
                End If
                Dim s As Style = list.FirstOrDefault(Function(x) String.Equals(x.NameLocal, name, StringComparison.OrdinalIgnoreCase))
                If s Is Nothing Then Throw New ArgumentException("The requested member of the collection does not exist: " & name)
                Return s
            End Get
        End Property

        Public Function Add(ByVal Name As String, Optional ByVal Type As Object = Nothing) As Style
            If list.Any(Function(x) String.Equals(x.NameLocal, Name, StringComparison.OrdinalIgnoreCase)) Then Throw New ArgumentException("This style name already exists.")
            Dim s As New Style(doc, Name, If(Type Is Nothing, WdStyleType.wdStyleTypeParagraph, CType(Type, WdStyleType)), False)
            list.Add(s)
            Return s
        End Function

        Friend Sub Remove(ByVal s As Style)
            list.Remove(s)
        End Sub
    End Class

    Partial Public Class Style
        Private ReadOnly doc As Document
        Private ReadOnly own As New OwnTarget

        Friend Sub New(ByVal d As Document, ByVal name As String, ByVal t As WdStyleType, ByVal builtin As Boolean)
            doc = d
            NameLocal = name
            Type = t
            Me.BuiltIn = builtin
        End Sub

        Public Property NameLocal As String
        Public ReadOnly Property Type As WdStyleType
        Public ReadOnly Property BuiltIn As Boolean
        Public Property BaseStyle As Object = ""
        Public Property NextParagraphStyle As Object = ""
        Public Property Description As String = ""
        Public Property Visibility As Boolean
        Public Property QuickStyle As Boolean

        Public ReadOnly Property Font As Font
            Get
                Return New Font(own)
            End Get
        End Property

        Public ReadOnly Property ParagraphFormat As ParagraphFormat
            Get
                Return New ParagraphFormat(own)
            End Get
        End Property

        ''' <summary>Used by some paragraph of the document.</summary>
        Public ReadOnly Property InUse As Boolean
            Get
                Return BuiltIn OrElse doc.Paragraphs.Any(Function(p) String.Equals(CStr(New ParaTarget(p.Range).GetV("P.Style", "")), NameLocal))
            End Get
        End Property

        Public Sub Delete()
            If BuiltIn Then Throw New InvalidOperationException("A built-in style cannot be deleted.")
            For Each p As Paragraph In doc.Paragraphs
                If String.Equals(CStr(New ParaTarget(p.Range).GetV("P.Style", "")), NameLocal) Then Call New ParaTarget(p.Range).SetV("P.Style", Nothing)
            Next
            doc.Styles.Remove(Me)
        End Sub

        Public Overrides Function ToString() As String
            Return NameLocal
        End Function

        Friend Shared Function LocalName(ByVal name As String) As String
            If String.Equals(name, "Normal", StringComparison.OrdinalIgnoreCase) Then Return "正文"
            If String.Equals(name, "Title", StringComparison.OrdinalIgnoreCase) Then Return "标题"
            If name.StartsWith("Heading ", StringComparison.OrdinalIgnoreCase) Then Return "标题 " & name.Substring(8)
            Return name
        End Function

        ''' <summary>The outline level a style gives its paragraphs: Heading n gives n, others body text.</summary>
        Friend Shared Function LevelOf(ByVal name As String) As WdOutlineLevel
            Dim local As String = LocalName(If(name, ""))
            Dim n As Integer
            If local.StartsWith("标题 ") AndAlso Integer.TryParse(local.Substring(3), n) AndAlso n >= 1 AndAlso n <= 9 Then Return CType(n, WdOutlineLevel)
            Return WdOutlineLevel.wdOutlineLevelBodyText
        End Function

        Private prio As Integer?

        ''' <summary>The order of the style lists: Normal 1, the other built-in styles 10, the rest 100.</summary>
        Public Property Priority As Integer
            Get
                If prio.HasValue Then Return prio.Value
                Return If(Not BuiltIn, 100, If(NameLocal = doc.Styles.NormalName, 1, 10))
            End Get
            Set(ByVal value As Integer)
                prio = value
            End Set
        End Property
    End Class

    Partial Public Class LineNumbering
        Public Property Active As Integer
    End Class

End Namespace
