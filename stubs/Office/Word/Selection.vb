' Stand-in for Word (Microsoft.Office.Interop.Word): the selection of a window, a range of the main
' story that the keyboard-like members (MoveLeft, HomeKey, TypeText...) move and edit.

Namespace Microsoft.Office.Interop.Word

    Public Enum WdSelectionType
        wdNoSelection = 0
        wdSelectionIP = 1
        wdSelectionNormal = 2
        wdSelectionFrame = 3
        wdSelectionColumn = 4
        wdSelectionRow = 5
        wdSelectionBlock = 6
        wdSelectionInlineShape = 7
        wdSelectionShape = 8
    End Enum

    Partial Public Class Selection
        Inherits Range

        Friend Sub New(ByVal d As Document)
            MyBase.New(d.MainStory, 0, 0)
        End Sub

        ''' <summary>A new range over the selection; moving it leaves the selection where it is.</summary>
        Public ReadOnly Property Range As Range
            Get
                Return New Range(Story, Start, [End])
            End Get
        End Property

        Public ReadOnly Property Type As WdSelectionType
            Get
                ' Only insertion point, inline shape and normal are reported here. A table column
                ' or row, or a floating shape, gives wdSelectionNormal, though Word reports each
                ' as its own kind.
                If Start = [End] Then Return WdSelectionType.wdSelectionIP
                If [End] - Start = 1 AndAlso Story.Text(Start) = ChrW(1) Then Return WdSelectionType.wdSelectionInlineShape
                Return WdSelectionType.wdSelectionNormal
            End Get
        End Property

        Public Property StartIsActive As Boolean

        Public Overrides Sub [Select]()
        End Sub

        Private Function Moved(ByVal unit As Object, ByVal count As Object, ByVal extend As Object, ByVal sign As Integer) As Integer
            Dim n As Integer = If(count Is Nothing, 1, CInt(count))
            Dim ext As Boolean = extend IsNot Nothing AndAlso CInt(extend) <> WdMovementType.wdMove
            Dim from As Integer
            If ext Then
                from = If(StartIsActive, Start, [End])
            ElseIf Start <> [End] AndAlso (unit Is Nothing OrElse CInt(unit) = WdUnits.wdCharacter) Then
                ' A collapse to the chosen side counts as the first step, as in Word.
                Dim p As Integer = If(sign < 0, Start, [End])
                SetRaw(p, p)
                n -= 1
                from = p
            Else
                from = If(sign < 0, Start, [End])
            End If
            Dim p2 As Integer = Stepped(from, unit, sign * n)
            If ext Then
                Dim anchor As Integer = If(StartIsActive, [End], Start)
                SetRaw(Math.Min(anchor, p2), Math.Max(anchor, p2))
                StartIsActive = p2 < anchor
            Else
                SetRaw(p2, p2)
            End If
            ' Returns the requested count (one less after a collapse) even when the move stops at
            ' the story's edge, unlike Word, which returns the units actually moved.
            Return n
        End Function

        Public Function MoveRight(Optional ByVal Unit As Object = Nothing, Optional ByVal Count As Object = Nothing, Optional ByVal Extend As Object = Nothing) As Integer
            Return Moved(Unit, Count, Extend, 1)
        End Function

        Public Function MoveLeft(Optional ByVal Unit As Object = Nothing, Optional ByVal Count As Object = Nothing, Optional ByVal Extend As Object = Nothing) As Integer
            Return Moved(Unit, Count, Extend, -1)
        End Function

        Public Function MoveDown(Optional ByVal Unit As Object = Nothing, Optional ByVal Count As Object = Nothing, Optional ByVal Extend As Object = Nothing) As Integer
            Return Moved(If(Unit, WdUnits.wdLine), Count, Extend, 1)
        End Function

        Public Function MoveUp(Optional ByVal Unit As Object = Nothing, Optional ByVal Count As Object = Nothing, Optional ByVal Extend As Object = Nothing) As Integer
            Return Moved(If(Unit, WdUnits.wdLine), Count, Extend, -1)
        End Function

        Public Function HomeKey(Optional ByVal Unit As Object = Nothing, Optional ByVal Extend As Object = Nothing) As Integer
            Dim u As WdUnits = If(Unit Is Nothing, WdUnits.wdLine, CType(Unit, WdUnits))
            ' wdLine goes to the paragraph's start, not the display line's as in Word. The result
            ' is always 1, where Word returns the characters moved, or 0.
            Dim p As Integer = If(u = WdUnits.wdStory, 0, Story.ParaStart(Start))
            If Extend IsNot Nothing AndAlso CInt(Extend) = WdMovementType.wdExtend Then SetRaw(p, [End]) Else SetRaw(p, p)
            Return 1
        End Function

        Public Function EndKey(Optional ByVal Unit As Object = Nothing, Optional ByVal Extend As Object = Nothing) As Integer
            Dim u As WdUnits = If(Unit Is Nothing, WdUnits.wdLine, CType(Unit, WdUnits))
            ' wdLine goes to the paragraph mark rather than the display line's end. The result is
            ' again always 1, unlike Word.
            Dim p As Integer = If(u = WdUnits.wdStory, Story.Length - 1, Story.MarkBefore(Story.ParaEnd([End])))
            p = Math.Max(0, p)
            If Extend IsNot Nothing AndAlso CInt(Extend) = WdMovementType.wdExtend Then SetRaw(Start, p) Else SetRaw(p, p)
            Return 1
        End Function

        ''' <summary>Replaces the selection by the text and leaves the insertion point after it.</summary>
        Public Sub TypeText(ByVal Text As String)
            Dim a As Integer = Start
            Story.Replace(a, [End], Text)
            SetRaw(a + Text.Length, a + Text.Length)
        End Sub

        Public Sub TypeParagraph()
            TypeText(vbCr)
        End Sub

        Public Sub TypeBackspace()
            If Start = [End] AndAlso Start > 0 Then SetRaw(Start - 1, Start)
            Delete()
        End Sub

        Public Sub InsertAfterSelection(ByVal Text As String)
            InsertAfter(Text)
        End Sub

        Public Sub EscapeKey()
            Collapse()
        End Sub

        Public Sub ClearFormatting()
            Font.Reset()
            ParagraphFormat.Reset()
        End Sub

        Public Sub SelectCell()
            Expand(WdUnits.wdCell)
        End Sub

        Public Sub SelectRow()
            Dim c As Cell = Story.Doc.Tables.AllCells().FirstOrDefault(Function(x) x.Range.Start <= Start AndAlso Start < x.Range.End)
            If c IsNot Nothing Then
                Dim row As Row = c.Row
                SetRaw(row.Range.Start, row.Range.End)
            End If
        End Sub

        ''' <summary>GoTo moves the selection (collapsed at the place, or onto the bookmark).</summary>
        Public Overrides Function [GoTo](Optional ByVal What As Object = Nothing, Optional ByVal Which As Object = Nothing, Optional ByVal Count As Object = Nothing, Optional ByVal Name As Object = Nothing) As Range
            Dim r As Range = MyBase.GoTo(What, Which, Count, Name)
            If r IsNot Nothing AndAlso r.Story Is Story Then SetRaw(r.Start, r.End)
            Return r
        End Function

        Public ReadOnly Property Rows As Rows
            Get
                Dim t As Table = Story.Doc.Tables.TableAt(Start)
                Return If(t Is Nothing, Nothing, t.Rows)
            End Get
        End Property
    End Class

End Namespace
