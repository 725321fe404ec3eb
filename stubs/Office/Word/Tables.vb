' Stand-in for Word (Microsoft.Office.Interop.Word): tables kept in the text as Word keeps them, each
' cell ending in Chr(13) & Chr(7) and each row in one more end mark; a table is a range over them.

Namespace Microsoft.Office.Interop.Word

    Partial Public Class Tables
        Inherits DocumentList(Of Table)
        Friend Sub New(ByVal d As Document, ByVal r As Range)
            MyBase.New(d, r)
        End Sub

        Friend Overrides Function Items() As IList(Of Table)
            doc.TableList.RemoveAll(Function(t) t.Range.End <= t.Range.Start)
            Return Overlapping(doc.TableList.OrderBy(Function(t) t.Range.Start), Function(t) t.Range)
        End Function

        Friend Function TableAt(ByVal p As Integer) As Table
            Return doc.Tables.Items().FirstOrDefault(Function(t) t.Range.Start <= p AndAlso p < t.Range.End)
        End Function

        Friend Function AllCells() As List(Of Cell)
            Return doc.Tables.Items().SelectMany(Function(t) t.AllCells()).ToList()
        End Function

        Friend Function CellsIn(ByVal r As Range) As List(Of Cell)
            Return AllCells().Where(Function(c) c.Range.End > r.Start AndAlso c.Range.Start < Math.Max(r.End, r.Start + 1)).ToList()
        End Function

        ''' <summary>A new table of empty cells in place of the range, followed by a paragraph mark.</summary>
        Public Function Add(ByVal Range As Range, ByVal NumRows As Integer, ByVal NumColumns As Integer, Optional ByVal DefaultTableBehavior As Object = Nothing, Optional ByVal AutoFitBehavior As Object = Nothing) As Table
            ' DefaultTableBehavior and AutoFitBehavior are ignored in this stub, whereas Word uses
            ' them to choose the new table's default borders and how its columns fit.
            Dim rows As New List(Of String())
            For i As Integer = 1 To NumRows
                rows.Add(Enumerable.Repeat("", NumColumns).ToArray())
            Next
            Return Build(Range, rows)
        End Function

        Friend Function FromText(ByVal r As Range, ByVal separator As String) As Table
            Dim rows As List(Of String()) = r.Text.TrimEnd(vbCr(0)).Split(vbCr(0)).Select(Function(line) line.Split(New String() {separator}, StringSplitOptions.None)).ToList()
            Dim width As Integer = rows.Max(Function(x) x.Length)
            Return Build(r, rows.Select(Function(x) x.Concat(Enumerable.Repeat("", width - x.Length)).ToArray()).ToList())
        End Function

        Friend Function Build(ByVal r As Range, ByVal rows As List(Of String())) As Table
            Dim s As Story = r.Story
            Dim a As Integer = r.Start
            Dim text As New System.Text.StringBuilder
            Dim rowEnds As New List(Of Integer)
            For Each row As String() In rows
                For Each cellText As String In row
                    text.Append(cellText).Append(vbCr).Append(ChrW(7))
                Next
                text.Append(vbCr).Append(ChrW(7))
                rowEnds.Add(text.Length - 1)
            Next
            Dim needMark As Boolean = r.End >= s.Length OrElse s.Text(r.End) <> vbCr OrElse (r.End > r.Start AndAlso s.Text(r.End - 1) <> vbCr)
            s.Replace(a, r.End, text.ToString() & If(a + text.Length >= s.Length - 1 OrElse needMark, vbCr, ""))
            For Each e As Integer In rowEnds
                s.SetProp(a + e, a + e + 1, "X.RowEnd", True)
            Next
            Dim t As New Table(doc, New Range(s, a, a + text.Length))
            doc.TableList.Add(t)
            Return t
        End Function
    End Class

    Partial Public Class Table
        Private ReadOnly doc As Document
        Private ReadOnly r As Range

        Friend Sub New(ByVal d As Document, ByVal range As Range)
            doc = d
            r = range
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return r
            End Get
        End Property

        ''' <summary>The cells row by row, read from the end marks in the text.</summary>
        Friend Function Grid() As List(Of List(Of Cell))
            Dim s As Story = r.Story
            Dim result As New List(Of List(Of Cell))
            Dim current As New List(Of Cell)
            Dim start As Integer = r.Start
            For i As Integer = r.Start + 1 To r.End - 1
                If s.Text(i) = ChrW(7) AndAlso s.Text(i - 1) = vbCr Then
                    If Object.Equals(s.Fmt(i).GetV("X.RowEnd"), True) Then
                        result.Add(current)
                        current = New List(Of Cell)
                    Else
                        current.Add(New Cell(Me, New Range(s, start, i + 1), result.Count + 1, current.Count + 1))
                    End If
                    start = i + 1
                End If
            Next
            Return result
        End Function

        Friend Function AllCells() As List(Of Cell)
            Return Grid().SelectMany(Function(x) x).ToList()
        End Function

        Public Function Cell(ByVal Row As Integer, ByVal Column As Integer) As Cell
            Dim g As List(Of List(Of Cell)) = Grid()
            ' A bad row or column raises ArgumentException in this stub, while Word reports the
            ' same message through a COMException.
            If Row < 1 OrElse Row > g.Count OrElse Column < 1 OrElse Column > g(Row - 1).Count Then Throw New ArgumentException("The requested member of the collection does not exist.")
            Return g(Row - 1)(Column - 1)
        End Function

        Public ReadOnly Property Rows As Rows
            Get
                Return New Rows(Me)
            End Get
        End Property

        Public ReadOnly Property Columns As Columns
            Get
                Return New Columns(Me)
            End Get
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(New CharTarget(r), "T.Border")
            End Get
        End Property

        ''' <summary>
        ''' Style, PreferredWidth and AllowAutoFit are only stored here and change no cell, and any
        ''' style name is accepted; Word applies them and rejects a style name it does not know.
        ''' </summary>
        Public Property Style As Object = ""
        Public Property PreferredWidth As Single
        Public Property AllowAutoFit As Boolean

        Public Sub Delete()
            r.Story.Replace(r.Start, r.End, "")
            doc.TableList.Remove(Me)
        End Sub

        Public Sub [Select]()
            r.Select()
        End Sub
    End Class

    Partial Public Class Rows
        Inherits WordList(Of Row)
        Private ReadOnly t As Table

        Friend Sub New(ByVal table As Table)
            t = table
        End Sub

        Friend Overrides Function Items() As IList(Of Row)
            Return Enumerable.Range(1, t.Grid().Count).Select(Function(i) New Row(t, i)).ToList()
        End Function

        ''' <summary>
        ''' Alignment and HeightRule are only stored and touch no row here, unlike Word, which
        ''' applies them to every row of the table.
        ''' </summary>
        Public Property Alignment As Integer
        Public Property HeightRule As Integer

        Public Property Height As Single
            Get
                ' With rows of different heights this stub returns the first row's height, and 0
                ' when there are no rows, whereas Word answers wdUndefined when the heights
                ' differ.
                Return Items().Select(Function(x) x.Height).DefaultIfEmpty(0).First()
            End Get
            Set(ByVal value As Single)
                For Each x As Row In Items()
                    x.Height = value
                Next
            End Set
        End Property
    End Class

    Partial Public Class Row
        Private ReadOnly t As Table
        Private ReadOnly idx As Integer

        Friend Sub New(ByVal table As Table, ByVal i As Integer)
            t = table
            idx = i
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                Return idx
            End Get
        End Property

        Public ReadOnly Property Cells As Cells
            Get
                Return New Cells(t.Grid()(idx - 1))
            End Get
        End Property

        ''' <summary>The row's cells and its end mark.</summary>
        Public ReadOnly Property Range As Range
            Get
                Dim cs As List(Of Cell) = t.Grid()(idx - 1)
                Return New Range(t.Range.Story, cs(0).Range.Start, cs.Last().Range.End + 2)
            End Get
        End Property

        Public Property Height As Single
            Get
                Return CSng(New CharTarget(Range).GetV("R.Height", 0!))
            End Get
            Set(ByVal value As Single)
                With New CharTarget(Range)
                    .SetV("R.Height", value)
                End With
            End Set
        End Property

        Public Sub Delete()
            Dim r As Range = Range
            r.Story.Replace(r.Start, r.End, "")
        End Sub

        Public Sub [Select]()
            Range.Select()
        End Sub
    End Class

    Partial Public Class Columns
        Inherits WordList(Of Column)
        Private ReadOnly t As Table

        Friend Sub New(ByVal table As Table)
            t = table
        End Sub

        Friend Overrides Function Items() As IList(Of Column)
            Dim g As List(Of List(Of Cell)) = t.Grid()
            Dim n As Integer = If(g.Count = 0, 0, g.Max(Function(x) x.Count))
            Return Enumerable.Range(1, n).Select(Function(i) New Column(t, i)).ToList()
        End Function
    End Class

    Partial Public Class Column
        Private ReadOnly t As Table
        Private ReadOnly idx As Integer

        Friend Sub New(ByVal table As Table, ByVal i As Integer)
            t = table
            idx = i
        End Sub

        Public ReadOnly Property Cells As Cells
            Get
                Return New Cells(t.Grid().Where(Function(x) x.Count >= idx).Select(Function(x) x(idx - 1)).ToList())
            End Get
        End Property

        Public Property Width As Single
            Get
                Return Cells.Select(Function(c) c.Width).DefaultIfEmpty(0).First()
            End Get
            Set(ByVal value As Single)
                For Each c As Cell In Cells
                    c.Width = value
                Next
            End Set
        End Property
    End Class

    Partial Public Class Cells
        Inherits WordList(Of Cell)
        Private ReadOnly list As List(Of Cell)

        Friend Sub New(ByVal cells As List(Of Cell))
            list = cells
        End Sub

        Friend Overrides Function Items() As IList(Of Cell)
            Return list
        End Function

        Public Property VerticalAlignment As WdCellVerticalAlignment
            Get
                Return If(list.Count = 0, WdCellVerticalAlignment.wdCellAlignVerticalTop, list(0).VerticalAlignment)
            End Get
            Set(ByVal value As WdCellVerticalAlignment)
                For Each c As Cell In list
                    c.VerticalAlignment = value
                Next
            End Set
        End Property
    End Class

    ''' <summary>A cell: its range ends with its end mark; its own values sit on that mark.</summary>
    Partial Public Class Cell
        Private ReadOnly t As Table
        Private ReadOnly r As Range
        Private ReadOnly rowIdx As Integer
        Private ReadOnly colIdx As Integer

        Friend Sub New(ByVal table As Table, ByVal range As Range, ByVal row As Integer, ByVal col As Integer)
            t = table
            r = range
            rowIdx = row
            colIdx = col
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return r
            End Get
        End Property

        Public ReadOnly Property RowIndex As Integer
            Get
                Return rowIdx
            End Get
        End Property

        Public ReadOnly Property ColumnIndex As Integer
            Get
                Return colIdx
            End Get
        End Property

        Public ReadOnly Property Row As Row
            Get
                Return New Row(t, rowIdx)
            End Get
        End Property

        Private ReadOnly Property Mark As Range
            Get
                Return New Range(r.Story, r.End - 1, r.End)
            End Get
        End Property

        Public Property VerticalAlignment As WdCellVerticalAlignment
            Get
                Return New CharTarget(Mark).GetV("C.VerticalAlignment", WdCellVerticalAlignment.wdCellAlignVerticalTop)
            End Get
            Set(ByVal value As WdCellVerticalAlignment)
                With New CharTarget(Mark)
                    .SetV("C.VerticalAlignment", value)
                End With
            End Set
        End Property

        Public Property Width As Single
            Get
                ' Each cell reads 60 points until its width is set, whereas Word divides the
                ' available width among a new table's columns.
                Return New CharTarget(Mark).GetV("C.Width", 60.0!)
            End Get
            Set(ByVal value As Single)
                With New CharTarget(Mark)
                    .SetV("C.Width", value)
                End With
            End Set
        End Property

        Public ReadOnly Property Shading As Shading
            Get
                Return New Shading(New CharTarget(Mark), "C.Shading.")
            End Get
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(New CharTarget(Mark), "C.Border")
            End Get
        End Property

        Public Sub [Select]()
            r.Select()
        End Sub

        Public Function [Next]() As Cell
            Dim all As List(Of Cell) = t.AllCells()
            Dim i As Integer = all.FindIndex(Function(c) c.Range.Start = r.Start)
            Return If(i >= 0 AndAlso i + 1 < all.Count, all(i + 1), Nothing)
        End Function
    End Class

End Namespace
