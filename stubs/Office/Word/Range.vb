' Stand-in for Word (Microsoft.Office.Interop.Word): Range, a span [Start, End) of a story that keeps
' its place while text before it changes, with the reading, editing, moving and formatting members the
' add-in calls. No layout: a "line" is a paragraph, a page ends at a page break.

Namespace Microsoft.Office.Interop.Word

    Partial Public Class Range
        Friend ReadOnly Story As Story
        Private st As Integer
        Private en As Integer

        Friend Sub New(ByVal s As Story, ByVal a As Integer, ByVal b As Integer)
            Story = s
            SetRaw(a, b)
            s.Track(Me)
        End Sub

        Friend ReadOnly Property RawStart As Integer
            Get
                Return st
            End Get
        End Property

        Friend ReadOnly Property RawEnd As Integer
            Get
                Return en
            End Get
        End Property

        Friend Sub SetRaw(ByVal a As Integer, ByVal b As Integer)
            a = Math.Max(0, Math.Min(a, Story.Length))
            b = Math.Max(a, Math.Min(b, Story.Length))
            st = a
            en = b
        End Sub

        Public Overridable Property Start As Integer
            Get
                Return st
            End Get
            Set(ByVal value As Integer)
                SetRaw(value, Math.Max(value, en))
            End Set
        End Property

        Public Overridable Property [End] As Integer
            Get
                Return en
            End Get
            Set(ByVal value As Integer)
                SetRaw(Math.Min(st, value), value)
            End Set
        End Property

        Public Sub SetRange(ByVal Start As Integer, ByVal [End] As Integer)
            SetRaw(Start, [End])
        End Sub

        Public ReadOnly Property Document As Document
            Get
                Return Story.Doc
            End Get
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return Story.Doc.Application
            End Get
        End Property

        ''' <summary>
        ''' Setting the text replaces the range and leaves it around the new text. A range ending in a
        ''' table cell's end mark keeps the mark, as Word does.
        ''' </summary>
        Public Overridable Property Text As String
            Get
                Return Story.Part(st, en)
            End Get
            Set(ByVal value As String)
                Dim b As Integer = en
                If b - st >= 2 AndAlso Story.Part(b - 2, b) = vbCr & ChrW(7) Then b -= 2
                ' The story's final paragraph mark stays, as in Word.
                If b = Story.Length AndAlso b > st AndAlso Story.Text(b - 1) = vbCr Then b -= 1
                Dim a As Integer = st
                Story.Replace(a, b, value)
                SetRaw(a, a + If(value, "").Length)
            End Set
        End Property

        Public ReadOnly Property Duplicate As Range
            Get
                Return New Range(Story, st, en)
            End Get
        End Property

        Public ReadOnly Property FormattedText As Range
            Get
                Return Duplicate
            End Get
        End Property

        Public Property Font As Font
            Get
                Return New Font(New CharTarget(Me))
            End Get
            Set(ByVal value As Font)
                value.CopyTo(Font)
            End Set
        End Property

        Public Property ParagraphFormat As ParagraphFormat
            Get
                Return New ParagraphFormat(New ParaTarget(Me))
            End Get
            Set(ByVal value As ParagraphFormat)
                value.CopyTo(ParagraphFormat)
            End Set
        End Property

        Public Property Bold As Integer
            Get
                Return Font.Bold
            End Get
            Set(ByVal value As Integer)
                Font.Bold = value
            End Set
        End Property

        Public Property Italic As Integer
            Get
                Return Font.Italic
            End Get
            Set(ByVal value As Integer)
                Font.Italic = value
            End Set
        End Property

        Public Property HighlightColorIndex As WdColorIndex
            Get
                Return New CharTarget(Me).GetV("F.Highlight", WdColorIndex.wdNoHighlight)
            End Get
            Set(ByVal value As WdColorIndex)
                Story.SetProp(st, en, "F.Highlight", value)
            End Set
        End Property

        ''' <summary>The paragraph style name (a Style object or its name may be given).</summary>
        Public Property Style As Object
            Get
                Return Story.Doc.Styles(CStr(New ParaTarget(Me).GetV("P.Style", Story.Doc.Styles.NormalName)))
            End Get
            Set(ByVal value As Object)
                Dim name As String = If(TypeOf value Is Style, CType(value, Style).NameLocal, Story.Doc.Styles(value).NameLocal)
                With New ParaTarget(Me)
                    .SetV("P.Style", name)
                End With
                With New ParaTarget(Me)
                    .SetV("P.OutlineLevel", Nothing)
                End With
            End Set
        End Property

        Public ReadOnly Property Paragraphs As Paragraphs
            Get
                Return New Paragraphs(Story, st, en)
            End Get
        End Property

        Public ReadOnly Property Characters As Characters
            Get
                Return New Characters(Story, st, en)
            End Get
        End Property

        Public ReadOnly Property Words As Words
            Get
                Return New Words(Story, st, en)
            End Get
        End Property

        Public ReadOnly Property Find As Find
            Get
                If findObj Is Nothing Then findObj = New Find(Me)
                Return findObj
            End Get
        End Property

        Private findObj As Find

        Public ReadOnly Property ListFormat As ListFormat
            Get
                Return New ListFormat(Me)
            End Get
        End Property

        Public ReadOnly Property Tables As Tables
            Get
                Return New Tables(Story.Doc, Me)
            End Get
        End Property

        ''' <summary>The cells the range touches; outside a table Word raises an error, as here.</summary>
        Public ReadOnly Property Cells As Cells
            Get
                Dim found As List(Of Cell) = Story.Doc.Tables.CellsIn(Me)
                If found.Count = 0 Then Throw New InvalidOperationException("This command is not available because the selection is not in a table.")
                Return New Cells(found)
            End Get
        End Property

        Public ReadOnly Property Bookmarks As Bookmarks
            Get
                Return New Bookmarks(Story.Doc, Me)
            End Get
        End Property

        Public ReadOnly Property Hyperlinks As Hyperlinks
            Get
                Return New Hyperlinks(Story.Doc, Me)
            End Get
        End Property

        Public ReadOnly Property InlineShapes As InlineShapes
            Get
                Return New InlineShapes(Story, st, en)
            End Get
        End Property

        Public ReadOnly Property ShapeRange As ShapeRange
            Get
                Return New ShapeRange(Story.Doc.Shapes.AnchoredIn(Me))
            End Get
        End Property

        Public ReadOnly Property Sections As Sections
            Get
                Return New Sections(Story.Doc, Me)
            End Get
        End Property

        Public ReadOnly Property Information(ByVal Type As WdInformation) As Object
            Get
                Select Case Type
                    Case WdInformation.wdActiveEndPageNumber, WdInformation.wdActiveEndAdjustedPageNumber
                        Return Story.PageOf(Math.Max(st, en - 1))
                    Case WdInformation.wdNumberOfPagesInDocument
                        Return Story.PageOf(Story.Length)
                    Case WdInformation.wdActiveEndSectionNumber
                        Return Story.Doc.Sections.IndexOf(en)
                    Case WdInformation.wdWithInTable
                        Return Story.Doc.Tables.TableAt(st) IsNot Nothing
                    Case Else
                        ' Any other information type gives 0 in this stub, where Word computes the
                        ' value asked for.
                        Return 0
                End Select
            End Get
        End Property

        Public Sub Collapse(Optional ByVal Direction As Object = Nothing)
            If Direction IsNot Nothing AndAlso CInt(Direction) = WdCollapseDirection.wdCollapseEnd Then
                SetRaw(en, en)
            Else
                SetRaw(st, st)
            End If
        End Sub

        Public Overridable Sub [Select]()
            ' A range outside the main story is not selected in this stub, while Word selects it.
            If Story Is Story.Doc.MainStory Then Story.Doc.ActiveWindow.Selection.SetRaw(st, en)
        End Sub

        Public Overridable Function Delete(Optional ByVal Unit As Object = Nothing, Optional ByVal Count As Object = Nothing) As Integer
            Dim a As Integer = st, b As Integer = en
            ' Unit is ignored and Count counts characters, and the return is the number of
            ' characters removed, while Word deletes Count of the given unit and returns how many
            ' units it deleted.
            If a = b Then b = Math.Min(a + If(Count Is Nothing, 1, CInt(Count)), Story.Length)
            Dim n As Integer = b - a
            Story.Replace(a, b, "")
            SetRaw(a, a)
            Return n
        End Function

        ''' <summary>Adds text after the range; after the story's final paragraph mark is before it, as in Word.</summary>
        Public Sub InsertAfter(ByVal Text As String)
            Dim a As Integer = st, e As Integer = en, b As Integer = en
            If b = Story.Length AndAlso b > a AndAlso Story.Text(b - 1) = vbCr Then b -= 1
            Story.Replace(b, b, Text)
            SetRaw(a, e + Text.Length)
        End Sub

        Public Sub InsertBefore(ByVal Text As String)
            Dim a As Integer = st, b As Integer = en
            Story.Replace(a, a, Text)
            SetRaw(a, b + Text.Length)
        End Sub

        Public Sub InsertParagraphAfter()
            InsertAfter(vbCr)
        End Sub

        Public Sub InsertParagraphBefore()
            InsertBefore(vbCr)
        End Sub

        Public Sub InsertParagraph()
            Text = vbCr
        End Sub

        ''' <summary>A page break or a section break is a Chr(12) that replaces the range.</summary>
        Public Sub InsertBreak(Optional ByVal Type As Object = Nothing)
            Dim kind As WdBreakType = If(Type Is Nothing, WdBreakType.wdPageBreak, CType(Type, WdBreakType))
            Dim s As String = If(kind = WdBreakType.wdLineBreak, ChrW(11), If(kind = WdBreakType.wdColumnBreak, ChrW(14), ChrW(12)))
            Dim a As Integer = st
            Story.Replace(a, en, s)
            If kind = WdBreakType.wdSectionBreakContinuous OrElse kind = WdBreakType.wdSectionBreakNextPage Then
                Story.SetProp(a, a + 1, "X.Break", kind)
                Story.SetProp(a, a + 1, "X.Section", Story.Doc.Sections.NewSetup(a))
                ' As in Word, the break's kind is how the section after it starts.
                Story.Doc.Sections(Story.Doc.Sections.IndexOf(a + 1)).PageSetup.SectionStart = If(kind = WdBreakType.wdSectionBreakContinuous, WdSectionStart.wdSectionContinuous, WdSectionStart.wdSectionNewPage)
            End If
            SetRaw(a + 1, a + 1)
        End Sub

        Public Sub InsertSymbol(ByVal CharacterNumber As Integer, Optional ByVal Font As Object = Nothing, Optional ByVal Unicode As Object = Nothing, Optional ByVal Bias As Object = Nothing)
            Dim a As Integer = st
            Story.Replace(a, en, ChrW(CharacterNumber And &HFFFF))
            If Font IsNot Nothing AndAlso CStr(Font) <> "" Then Story.SetProp(a, a + 1, "F.Name", CStr(Font))
            SetRaw(a + 1, a + 1)
        End Sub

        Public Sub InsertFile(ByVal FileName As String, Optional ByVal Range As Object = Nothing, Optional ByVal ConfirmConversions As Object = Nothing, Optional ByVal Link As Object = Nothing, Optional ByVal Attachment As Object = Nothing)
            Dim other As Document = Story.Doc.Application.Documents.Load(FileName)
            ' Range, ConfirmConversions, Link and Attachment are ignored, so the whole file comes
            ' in, where Word can insert only the part a bookmark names.
            PasteStory(other.Content.Duplicate.ExcludeFinalMark())
        End Sub

        ''' <summary>The range without the story's final paragraph mark.</summary>
        Friend Function ExcludeFinalMark() As Range
            If en = Story.Length AndAlso en > st Then SetRaw(st, en - 1)
            Return Me
        End Function

        ''' <summary>Puts a copy of another range's text and formats in place of this range.</summary>
        Friend Sub PasteStory(ByVal source As Range)
            Dim text As String = source.Text
            Dim fmts As List(Of Props) = source.Story.Fmt.GetRange(source.Start, source.End - source.Start)
            Dim a As Integer = st
            Story.Replace(a, en, text)
            For i As Integer = 0 To fmts.Count - 1
                Story.Fmt(a + i) = fmts(i)
            Next
            SetRaw(a, a + text.Length)
        End Sub

        ''' <summary>Copy keeps the text with its formats; the system clipboard gets the text.</summary>
        Public Sub Copy()
            Dim kept As New Story(Story.Doc, Text)
            For i As Integer = 0 To en - st - 1
                kept.Fmt(i) = Story.Fmt(st + i)
            Next
            Story.Doc.Application.Clipboard = kept
        End Sub

        Public Sub Cut()
            Copy()
            Delete()
        End Sub

        ''' <summary>Pastes what Copy kept (with its formats), else the system clipboard's text.</summary>
        Public Overridable Sub Paste()
            Dim kept As Story = Story.Doc.Application.Clipboard
            If kept IsNot Nothing Then
                PasteStory(New Range(kept, 0, kept.Length))
            Else
                Me.Text = Story.Doc.Application.ClipboardText.Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)
            End If
        End Sub

        Public Sub PasteAndFormat(ByVal Type As WdRecoveryType)
            If Type = WdRecoveryType.wdFormatPlainText Then
                ' Every recovery type but plain text pastes as Paste does, where Word applies the
                ' chosen recovery formatting.
                Text = Story.Doc.Application.ClipboardText.Replace(vbCrLf, vbCr)
            Else
                Paste()
            End If
        End Sub

        Public Sub PasteSpecial(Optional ByVal IconIndex As Object = Nothing, Optional ByVal Link As Object = Nothing, Optional ByVal Placement As Object = Nothing, Optional ByVal DisplayAsIcon As Object = Nothing, Optional ByVal DataType As Object = Nothing, Optional ByVal IconFileName As Object = Nothing, Optional ByVal IconLabel As Object = Nothing)
            ' As a metafile, what the clipboard holds comes in as one picture.
            If DataType IsNot Nothing AndAlso CInt(DataType) = WdPasteDataType.wdPasteEnhancedMetafile Then
                ' The picture is a fixed 100 by 100 shape with nothing of the clipboard in it,
                ' unlike Word, which pastes the clipboard's content as the metafile.
                InlineShapes.Insert(Me, New InlineShape(Story, WdInlineShapeType.wdInlineShapePicture, 100, 100))
                Return
            End If
            ' Link, Placement, DisplayAsIcon and every other data type are ignored here and plain
            ' text comes in, while Word pastes in the format asked for.
            Text = Story.Doc.Application.ClipboardText.Replace(vbCrLf, vbCr)
        End Sub

        ''' <summary>Moves the start by count units (negative: back); returns how far it moved.</summary>
        Public Function MoveStart(Optional ByVal Unit As Object = Nothing, Optional ByVal Count As Object = Nothing) As Integer
            ' The return is the number of characters moved whatever Unit is, while Word returns
            ' the number of units moved.
            Dim p As Integer = Stepped(st, Unit, Count)
            Dim moved As Integer = p - st
            SetRaw(p, Math.Max(p, en))
            Return moved
        End Function

        Public Function MoveEnd(Optional ByVal Unit As Object = Nothing, Optional ByVal Count As Object = Nothing) As Integer
            ' As with MoveStart, the return counts characters, not the units Word counts.
            Dim p As Integer = Stepped(en, Unit, Count)
            Dim moved As Integer = p - en
            SetRaw(Math.Min(st, p), p)
            Return moved
        End Function

        Public Function Move(Optional ByVal Unit As Object = Nothing, Optional ByVal Count As Object = Nothing) As Integer
            Dim n As Integer = If(Count Is Nothing, 1, CInt(Count))
            Dim p As Integer = Stepped(If(n < 0, st, en), Unit, n)
            SetRaw(p, p)
            ' Returns Count even when the move stops short at an end of the story, while Word
            ' returns how many units it actually moved.
            Return n
        End Function

        Public Function MoveEndUntil(ByVal Cset As String, Optional ByVal Count As Object = Nothing) As Integer
            Dim p As Integer = en
            ' Count is ignored, so the end only moves forward and with no limit, while in Word
            ' Count caps the characters moved and a negative one moves back.
            While p < Story.Length AndAlso Not Cset.Contains(Story.Text(p))
                p += 1
            End While
            Dim moved As Integer = p - en
            SetRaw(st, p)
            Return moved
        End Function

        ''' <summary>The position count units on from p (a unit being a character, word, paragraph...).</summary>
        Friend Function Stepped(ByVal p As Integer, ByVal Unit As Object, ByVal Count As Object) As Integer
            Dim n As Integer = If(Count Is Nothing, 1, CInt(Count))
            Dim u As WdUnits = If(Unit Is Nothing, WdUnits.wdCharacter, CType(Unit, WdUnits))
            Select Case u
                Case WdUnits.wdStory
                    Return If(n < 0, 0, Story.Length - If(Story.Length > 0, 1, 0))
                Case WdUnits.wdParagraph, WdUnits.wdLine
                    For i As Integer = 1 To Math.Abs(n)
                        If n > 0 Then
                            p = Story.ParaEnd(p)
                        Else
                            p = Story.ParaStart(If(p > 0 AndAlso p = Story.ParaStart(p), p - 1, p))
                        End If
                    Next
                    Return p
                Case WdUnits.wdWord
                    Dim bounds As List(Of Integer) = Words.Boundaries(Story)
                    For i As Integer = 1 To Math.Abs(n)
                        If n > 0 Then
                            Dim q As Integer = p
                            p = bounds.Where(Function(x) x > q).DefaultIfEmpty(Story.Length).First()
                        Else
                            Dim q As Integer = p
                            p = bounds.LastOrDefault(Function(x) x < q)
                        End If
                    Next
                    Return p
                Case WdUnits.wdSection
                    Dim sect As Section = Story.Doc.Sections(Math.Max(1, Math.Min(Story.Doc.Sections.Count, Story.Doc.Sections.IndexOf(p) + n)))
                    Return If(n < 0, sect.Range.Start, sect.Range.End)
                Case WdUnits.wdCell
                    Dim cells As List(Of Cell) = Story.Doc.Tables.AllCells()
                    Dim idx As Integer = cells.FindIndex(Function(c) c.Range.Start <= p AndAlso p < c.Range.End)
                    If idx < 0 Then Return p
                    idx = Math.Max(0, Math.Min(cells.Count - 1, idx + n))
                    Return cells(idx).Range.Start
                Case Else
                    Return Math.Max(0, Math.Min(Story.Length, p + n))
            End Select
        End Function

        ''' <summary>Grows the range to whole units (paragraph, story, word, section, table, cell).</summary>
        Public Function Expand(Optional ByVal Unit As Object = Nothing) As Integer
            Dim before As Integer = en - st
            Dim u As WdUnits = If(Unit Is Nothing, WdUnits.wdWord, CType(Unit, WdUnits))
            Select Case u
                Case WdUnits.wdStory
                    SetRaw(0, Story.Length)
                Case WdUnits.wdParagraph, WdUnits.wdLine
                    SetRaw(Story.ParaStart(st), Story.ParaEnd(Math.Max(st, en - 1)))
                Case WdUnits.wdSection
                    Dim sect As Section = Story.Doc.Sections(Story.Doc.Sections.IndexOf(st))
                    SetRaw(sect.Range.Start, sect.Range.End)
                Case WdUnits.wdTable
                    Dim t As Table = Story.Doc.Tables.TableAt(st)
                    If t IsNot Nothing Then SetRaw(t.Range.Start, t.Range.End)
                Case WdUnits.wdCell
                    Dim c As Cell = Story.Doc.Tables.AllCells().FirstOrDefault(Function(x) x.Range.Start <= st AndAlso st < x.Range.End)
                    If c IsNot Nothing Then SetRaw(c.Range.Start, c.Range.End)
                Case WdUnits.wdCharacter
                    If en = st Then SetRaw(st, st + 1)
                Case Else
                    Dim bounds As List(Of Integer) = Words.Boundaries(Story)
                    Dim a As Integer = st, b As Integer = Math.Max(st + 1, en)
                    SetRaw(bounds.LastOrDefault(Function(x) x <= a), bounds.Where(Function(x) x >= b).DefaultIfEmpty(Story.Length).First())
            End Select
            Return (en - st) - before
        End Function

        Public Function StartOf(Optional ByVal Unit As Object = Nothing, Optional ByVal Extend As Object = Nothing) As Integer
            Dim r As Range = Duplicate
            r.Expand(If(Unit, WdUnits.wdWord))
            Dim moved As Integer = r.Start - st
            If Extend IsNot Nothing AndAlso CInt(Extend) = WdMovementType.wdExtend Then SetRaw(r.Start, en) Else SetRaw(r.Start, r.Start)
            Return moved
        End Function

        Public Function EndOf(Optional ByVal Unit As Object = Nothing, Optional ByVal Extend As Object = Nothing) As Integer
            Dim r As Range = Duplicate
            r.Expand(If(Unit, WdUnits.wdWord))
            Dim moved As Integer = r.End - en
            If Extend IsNot Nothing AndAlso CInt(Extend) = WdMovementType.wdExtend Then SetRaw(st, r.End) Else SetRaw(r.End, r.End)
            Return moved
        End Function

        ''' <summary>The unit after (or, with Previous, before) this range.</summary>
        Public Function [Next](Optional ByVal Unit As Object = Nothing, Optional ByVal Count As Object = Nothing) As Range
            Dim r As New Range(Story, en, en)
            Dim n As Integer = If(Count Is Nothing, 1, CInt(Count))
            If n > 1 Then r.Move(Unit, n - 1)
            If r.Start >= Story.Length Then Return Nothing
            r.SetRaw(r.Start, r.Stepped(r.Start, Unit, 1))
            Return r
        End Function

        Public Function Previous(Optional ByVal Unit As Object = Nothing, Optional ByVal Count As Object = Nothing) As Range
            Dim r As New Range(Story, st, st)
            Dim n As Integer = If(Count Is Nothing, 1, CInt(Count))
            If n > 1 Then r.Move(Unit, -(n - 1))
            If r.Start <= 0 Then Return Nothing
            r.SetRaw(r.Stepped(r.Start, Unit, -1), r.Start)
            Return r
        End Function

        ''' <summary>
        ''' Word's GoTo: a page (absolute, or relative to this range's page), a bookmark (with Word's
        ''' predefined \Page, \Para, \Section, \StartOfDoc, \EndOfDoc), a section, a table or a line.
        ''' </summary>
        Public Overridable Function [GoTo](Optional ByVal What As Object = Nothing, Optional ByVal Which As Object = Nothing, Optional ByVal Count As Object = Nothing, Optional ByVal Name As Object = Nothing) As Range
            Dim item As WdGoToItem = If(What Is Nothing, WdGoToItem.wdGoToPage, CType(What, WdGoToItem))
            Dim dir As Integer = If(Which Is Nothing, WdGoToDirection.wdGoToAbsolute, CInt(Which))
            Dim n As Integer = If(Count Is Nothing, 1, CInt(Count))
            Select Case item
                Case WdGoToItem.wdGoToBookmark
                    Return Story.Doc.BookmarkRange(CStr(Name), Me)
                Case WdGoToItem.wdGoToPage, WdGoToItem.wdGoToSection, WdGoToItem.wdGoToTable, WdGoToItem.wdGoToLine
                    Dim total As Integer
                    Dim current As Integer
                    Select Case item
                        Case WdGoToItem.wdGoToPage
                            total = Story.PageOf(Story.Length) : current = Story.PageOf(st)
                        Case WdGoToItem.wdGoToSection
                            total = Story.Doc.Sections.Count : current = Story.Doc.Sections.IndexOf(st)
                        Case WdGoToItem.wdGoToTable
                            ' The current table is always taken as 0, so Next and Previous ignore
                            ' where the range is, unlike Word.
                            total = Story.Doc.Tables.Count : current = 0
                        Case Else
                            total = Story.Paras(0, Story.Length).Count : current = Story.Paras(0, st).Count
                    End Select
                    Dim target As Integer
                    Select Case dir
                        Case WdGoToDirection.wdGoToLast : target = total
                        Case WdGoToDirection.wdGoToNext : target = current + If(Count Is Nothing, 1, n)
                        Case WdGoToDirection.wdGoToPrevious : target = current - If(Count Is Nothing, 1, n)
                        Case Else : target = If(Count Is Nothing, 1, n)
                    End Select
                    If Name IsNot Nothing AndAlso IsNumeric(Name) Then target = CInt(Name)
                    target = Math.Max(1, Math.Min(total, target))
                    Dim p As Integer
                    Select Case item
                        Case WdGoToItem.wdGoToPage : p = Story.PageSpan(target)(0)
                        Case WdGoToItem.wdGoToSection : p = Story.Doc.Sections(target).Range.Start
                        Case WdGoToItem.wdGoToTable : p = If(total = 0, st, Story.Doc.Tables(target).Range.Start)
                        Case Else : p = Story.Paras(0, Story.Length)(target - 1)(0)
                    End Select
                    Return New Range(Story, p, p)
                Case Else
                    ' Other GoTo items give a copy of the range in this stub, where Word goes to
                    ' the field, comment or other item asked for.
                    Return Duplicate
            End Select
        End Function

        Public Function ComputeStatistics(ByVal Statistic As Object) As Integer
            Return Story.Doc.Statistic(CInt(Statistic), Me)
        End Function

        Public Function InRange(ByVal Range As Range) As Boolean
            Return Range.Story Is Story AndAlso st >= Range.Start AndAlso en <= Range.End
        End Function

        Public Function IsEqual(ByVal Range As Range) As Boolean
            Return Range.Story Is Story AndAlso st = Range.Start AndAlso en = Range.End
        End Function

        Public Function ConvertToTable(Optional ByVal Separator As Object = Nothing, Optional ByVal NumRows As Object = Nothing, Optional ByVal NumColumns As Object = Nothing) As Table
            ' NumRows and NumColumns are ignored here, while Word uses them to shape the table.
            Return Story.Doc.Tables.FromText(Me, If(Separator Is Nothing, vbTab, CStr(Separator)))
        End Function

        Public Sub WholeStory()
            SetRaw(0, Story.Length)
        End Sub

        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(Story, Start, [End])
            End Get
        End Property

        Friend Anchored As Boolean
    End Class

    ''' <summary>Word's Paragraph: its range, with the paragraph format read and set directly on it.</summary>
    Partial Public Class Paragraph
        Inherits ParagraphFormat
        Private ReadOnly r As Range

        Friend Sub New(ByVal range As Range)
            MyBase.New(New ParaTarget(range))
            r = range
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return r
            End Get
        End Property

        Public Property Format As ParagraphFormat
            Get
                Return r.ParagraphFormat
            End Get
            Set(ByVal value As ParagraphFormat)
                r.ParagraphFormat = value
            End Set
        End Property

        Public Property Style As Object
            Get
                Return r.Style
            End Get
            Set(ByVal value As Object)
                r.Style = value
            End Set
        End Property

        Public Function [Next](Optional ByVal Count As Object = Nothing) As Paragraph
            ' Count is ignored, so this gives only the next paragraph, while Word returns the
            ' Count-th one.
            Dim e As Integer = r.End
            If e >= r.Story.Length Then Return Nothing
            Return New Paragraph(New Range(r.Story, e, r.Story.ParaEnd(e)))
        End Function

        Public Function Previous(Optional ByVal Count As Object = Nothing) As Paragraph
            ' Count is ignored, so this gives only the paragraph before, while Word returns the
            ' Count-th one back.
            If r.Start <= 0 Then Return Nothing
            Dim s As Integer = r.Story.ParaStart(r.Start - 1)
            Return New Paragraph(New Range(r.Story, s, r.Start))
        End Function

        Public ReadOnly Property Borders2 As Borders
            Get
                Return Borders
            End Get
        End Property
    End Class

    ''' <summary>Base of Word's 1-based collections.</summary>
    Partial Public MustInherit Class WordList(Of T)
        Implements IEnumerable(Of T)

        Friend MustOverride Function Items() As IList(Of T)

        Public ReadOnly Property Count As Integer
            Get
                Return Items().Count
            End Get
        End Property

        Default Public Overridable ReadOnly Property Item(ByVal Index As Object) As T
            Get
                Dim all As IList(Of T) = Items()
                Dim i As Integer = CInt(Index)
                ' Word raises a COMException here, not IndexOutOfRangeException.
                If i < 1 OrElse i > all.Count Then Throw New IndexOutOfRangeException("The requested member of the collection does not exist.")
                Return all(i - 1)
            End Get
        End Property

        Public ReadOnly Property First As T
            Get
                Return Item(1)
            End Get
        End Property

        Public ReadOnly Property Last As T
            Get
                Return Item(Count)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return Items().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items().GetEnumerator()
        End Function
    End Class

    ''' <summary>A collection over the span [a, b) of a story.</summary>
    Public MustInherit Class SpanList(Of T)
        Inherits WordList(Of T)
        Friend ReadOnly s As Story
        Friend ReadOnly a As Integer, b As Integer

        Friend Sub New(ByVal story As Story, ByVal start As Integer, ByVal [end] As Integer)
            s = story : a = start : b = [end]
        End Sub
    End Class

    ''' <summary>A collection of a document's parts: all of them, or those of the range within.</summary>
    Public MustInherit Class DocumentList(Of T)
        Inherits WordList(Of T)
        Friend ReadOnly doc As Document
        Friend ReadOnly within As Range

        Friend Sub New(ByVal d As Document, ByVal r As Range)
            doc = d
            within = r
        End Sub

        ''' <summary>The parts whose range overlaps within; a collapsed within takes the part it stands in.</summary>
        Friend Function Overlapping(ByVal all As IEnumerable(Of T), ByVal span As Func(Of T, Range)) As IList(Of T)
            If within Is Nothing Then Return all.ToList()
            Return all.Where(Function(x) span(x).End > within.Start AndAlso span(x).Start < Math.Max(within.End, within.Start + 1)).ToList()
        End Function
    End Class

    Partial Public Class Paragraphs
        Inherits SpanList(Of Paragraph)
        Friend Sub New(ByVal story As Story, ByVal start As Integer, ByVal [end] As Integer)
            MyBase.New(story, start, [end])
        End Sub

        Friend Overrides Function Items() As IList(Of Paragraph)
            Return s.Paras(a, b).Select(Function(p) New Paragraph(New Range(s, p(0), p(1)))).ToList()
        End Function

        Public Sub Indent()
            For Each p As Paragraph In Items()
                p.LeftIndent += 21
            Next
        End Sub
    End Class

    Partial Public Class Characters
        Inherits SpanList(Of Range)
        Friend Sub New(ByVal story As Story, ByVal start As Integer, ByVal [end] As Integer)
            MyBase.New(story, start, [end])
        End Sub

        Friend Overrides Function Items() As IList(Of Range)
            Dim e As Integer = If(b > a, b, Math.Min(a + 1, s.Length))
            Return Enumerable.Range(a, e - a).Select(Function(i) New Range(s, i, i + 1)).ToList()
        End Function
    End Class

    ''' <summary>Words: runs of letters or digits, each with the spaces after it; other characters alone.</summary>
    Partial Public Class Words
        Inherits SpanList(Of Range)
        Friend Sub New(ByVal story As Story, ByVal start As Integer, ByVal [end] As Integer)
            MyBase.New(story, start, [end])
        End Sub

        Friend Shared Function Boundaries(ByVal s As Story) As List(Of Integer)
            Dim result As New List(Of Integer) From {0}
            Dim i As Integer = 0
            Dim t As String = s.Text.ToString()
            While i < t.Length
                Dim j As Integer = i + 1
                If Char.IsLetterOrDigit(t(i)) AndAlso AscW(t(i)) < &H2E80 Then
                    While j < t.Length AndAlso Char.IsLetterOrDigit(t(j)) AndAlso AscW(t(j)) < &H2E80
                        j += 1
                    End While
                End If
                While j < t.Length AndAlso t(j) = " "c
                    j += 1
                End While
                result.Add(j)
                i = j
            End While
            Return result
        End Function

        Friend Overrides Function Items() As IList(Of Range)
            Dim bounds As List(Of Integer) = Boundaries(s)
            Dim result As New List(Of Range)
            For k As Integer = 0 To bounds.Count - 2
                If bounds(k + 1) > a AndAlso bounds(k) < Math.Max(b, a + 1) Then result.Add(New Range(s, bounds(k), bounds(k + 1)))
            Next
            Return result
        End Function
    End Class

    ''' <summary>List numbering: a paragraph's number is kept as the text "X.ListString".</summary>
    Partial Public Class ListFormat
        Private ReadOnly r As Range

        Friend Sub New(ByVal range As Range)
            r = range
        End Sub

        Public ReadOnly Property ListString As String
            Get
                Return CStr(New ParaTarget(r).GetV("P.ListString", ""))
            End Get
        End Property

        Public ReadOnly Property ListType As Integer
            Get
                ' Any numbered paragraph reports 3 here, whatever the list, while Word reports the
                ' kind of list it is in.
                Return If(ListString = "", 0, 3)
            End Get
        End Property

        ''' <summary>Removes automatic numbers (a given number type, or all) from the paragraphs.</summary>
        Public Sub RemoveNumbers(Optional ByVal NumberType As Object = Nothing)
            With New ParaTarget(r)
                ' NumberType is ignored, so every number goes, while Word can remove only the
                ' given number type.
                .SetV("P.ListString", Nothing)
            End With
        End Sub

        Public Sub ApplyListTemplate(ByVal ListTemplate As Object, Optional ByVal ContinuePreviousList As Object = Nothing, Optional ByVal ApplyTo As Object = Nothing, Optional ByVal DefaultListBehavior As Object = Nothing)
            ' The template and ContinuePreviousList are ignored, so numbering always restarts at 1
            ' with a trailing period, unlike Word, which follows the template.
            Dim n As Integer = 1
            For Each p As Paragraph In r.Paragraphs
                With New ParaTarget(p.Range)
                    .SetV("P.ListString", n.ToString() & ".")
                End With
                n += 1
            Next
        End Sub
    End Class

    ''' <summary>The fields whose result characters lie in a span of a story.</summary>
    Partial Public Class Fields
        Inherits SpanList(Of Field)
        Friend Sub New(ByVal story As Story, ByVal start As Integer, ByVal [end] As Integer)
            MyBase.New(story, start, [end])
        End Sub

        Friend Overrides Function Items() As IList(Of Field)
            Dim result As New List(Of Field)
            For i As Integer = a To Math.Min(Math.Max(b, a + 1), s.Length) - 1
                Dim f As Field = TryCast(s.Fmt(i).GetV("X.Field"), Field)
                If f IsNot Nothing AndAlso Not result.Contains(f) Then result.Add(f)
            Next
            Return result
        End Function
    End Class

    Partial Public Class Field
        Private ReadOnly doc As Document
        Private ReadOnly codeText As String

        Friend Sub New(ByVal d As Document, ByVal code As String)
            doc = d
            codeText = code
        End Sub

        ''' <summary>The field's code, as a range of its own.</summary>
        Public ReadOnly Property Code As Range
            Get
                ' Each call makes a detached story, so setting Code.Text leaves the field
                ' unchanged, while in Word it rewrites the field code.
                Return New Range(New Story(doc, codeText), 0, codeText.Length)
            End Get
        End Property
    End Class

End Namespace
