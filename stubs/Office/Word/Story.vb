' Stand-in for Word (Microsoft.Office.Interop.Word): the text of one story (the main text, a header,
' a footer or a text box) as Word keeps it: paragraphs end in vbCr, Chr(11) is a line break, Chr(12) a
' page or section break, Chr(1) an inline picture, and a table cell ends in Chr(13) & Chr(7). Each
' character carries a property bag (character format; paragraph format on the paragraph mark), and
' every Range over the story moves when text before it changes.
Imports System.Text

Namespace Microsoft.Office.Interop.Word

    ''' <summary>An immutable set of named values shared by the characters that hold it.</summary>
    Partial Friend NotInheritable Class Props
        Friend Shared ReadOnly Empty As New Props(New Dictionary(Of String, Object))
        Private ReadOnly values As Dictionary(Of String, Object)

        Private Sub New(ByVal v As Dictionary(Of String, Object))
            values = v
        End Sub

        Friend Function GetV(ByVal key As String) As Object
            Dim v As Object = Nothing
            values.TryGetValue(key, v)
            Return v
        End Function

        Friend Function Has(ByVal key As String) As Boolean
            Return values.ContainsKey(key)
        End Function

        Friend ReadOnly Property Keys As IEnumerable(Of String)
            Get
                Return values.Keys
            End Get
        End Property

        Friend Function WithV(ByVal key As String, ByVal value As Object) As Props
            If Has(key) AndAlso Object.Equals(values(key), value) Then Return Me
            Dim d As New Dictionary(Of String, Object)(values)
            If value Is Nothing Then d.Remove(key) Else d(key) = value
            Return New Props(d)
        End Function

        ''' <summary>The bag new text inherits: no paragraph ("P.") or object ("X.") keys.</summary>
        Friend Function CharOnly() As Props
            If Not values.Keys.Any(Function(k) k.StartsWith("P.") OrElse k.StartsWith("X.")) Then Return Me
            Return New Props(values.Where(Function(kv) Not kv.Key.StartsWith("P.") AndAlso Not kv.Key.StartsWith("X.")).ToDictionary(Function(kv) kv.Key, Function(kv) kv.Value))
        End Function

        Friend Function WithParaOf(ByVal mark As Props) As Props
            Dim d As New Dictionary(Of String, Object)(values)
            For Each k As String In mark.values.Keys
                If k.StartsWith("P.") Then d(k) = mark.values(k)
            Next
            Return New Props(d)
        End Function
    End Class

    Partial Friend NotInheritable Class Story
        Friend ReadOnly Doc As Document
        Friend ReadOnly Text As New StringBuilder
        Friend ReadOnly Fmt As New List(Of Props)
        Private ReadOnly live As New List(Of WeakReference)

        Friend Sub New(ByVal d As Document, Optional ByVal initial As String = vbCr)
            Doc = d
            Text.Append(initial)
            For i As Integer = 1 To initial.Length
                Fmt.Add(Props.Empty)
            Next
        End Sub

        Friend ReadOnly Property Length As Integer
            Get
                Return Text.Length
            End Get
        End Property

        Friend Function Part(ByVal a As Integer, ByVal b As Integer) As String
            a = Math.Max(0, Math.Min(a, Text.Length))
            b = Math.Max(a, Math.Min(b, Text.Length))
            Return Text.ToString(a, b - a)
        End Function

        Friend Sub Track(ByVal r As Range)
            SyncLock live
                If live.Count > 256 Then live.RemoveAll(Function(w) Not w.IsAlive)
                live.Add(New WeakReference(r))
            End SyncLock
        End Sub

        ''' <summary>
        ''' Replaces [a, b) by s. New characters take the character format of the one before them and
        ''' a new paragraph mark takes the paragraph format of the mark it splits from. Ranges after the
        ''' change move by its length; a range starting at a or ending at b takes in the new text.
        ''' </summary>
        Friend Sub Replace(ByVal a As Integer, ByVal b As Integer, ByVal s As String, Optional ByVal fmtFor As Props = Nothing)
            a = Math.Max(0, Math.Min(a, Text.Length))
            b = Math.Max(a, Math.Min(b, Text.Length))
            If s Is Nothing Then s = ""
            Dim inherit As Props = fmtFor
            If inherit Is Nothing Then
                If a > 0 Then
                    inherit = Fmt(a - 1).CharOnly()
                ElseIf a < Fmt.Count Then
                    inherit = Fmt(a).CharOnly()
                Else
                    inherit = Props.Empty
                End If
            End If
            Dim markAfter As Props = Props.Empty
            For i As Integer = b To Text.Length - 1
                If Text(i) = vbCr Then markAfter = Fmt(i) : Exit For
            Next
            Text.Remove(a, b - a)
            Fmt.RemoveRange(a, b - a)
            Text.Insert(a, s)
            Dim added As New List(Of Props)(s.Length)
            For Each c As Char In s
                added.Add(If(c = vbCr, inherit.WithParaOf(markAfter), inherit))
            Next
            Fmt.InsertRange(a, added)
            Dim n As Integer = s.Length
            Dim delta As Integer = n - (b - a)
            SyncLock live
                For Each w As WeakReference In live
                    Dim r As Range = TryCast(w.Target, Range)
                    If r Is Nothing Then Continue For
                    Dim st As Integer = r.RawStart, en As Integer = r.RawEnd
                    If st >= b AndAlso (st > a OrElse r.Anchored) Then
                        st += delta
                    ElseIf st > a Then
                        st = a
                    End If
                    If en > b OrElse (en = b AndAlso b > a) Then
                        en += delta
                    ElseIf en > a Then
                        en = a + n
                    End If
                    r.SetRaw(st, Math.Max(st, en))
                Next
            End SyncLock
            Doc.Saved = False
        End Sub

        Friend Sub SetProp(ByVal a As Integer, ByVal b As Integer, ByVal key As String, ByVal value As Object)
            For i As Integer = Math.Max(0, a) To Math.Min(b, Text.Length) - 1
                Fmt(i) = Fmt(i).WithV(key, value)
            Next
            Doc.Saved = False
        End Sub

        ''' <summary>Length of the paragraph mark at i: 2 for a cell's or row's end mark (Chr(13) & Chr(7)).</summary>
        Friend Function MarkLength(ByVal i As Integer) As Integer
            Return If(i + 1 < Text.Length AndAlso Text(i + 1) = ChrW(7), 2, 1)
        End Function

        ''' <summary>Start of the paragraph holding position p.</summary>
        Friend Function ParaStart(ByVal p As Integer) As Integer
            Dim i As Integer = Math.Min(p, Text.Length) - 1
            If i >= 0 AndAlso Text(i) = vbCr AndAlso MarkLength(i) = 2 Then i -= 1
            While i >= 0 AndAlso Text(i) <> vbCr
                i -= 1
            End While
            Return If(i < 0, 0, i + MarkLength(i))
        End Function

        ''' <summary>Position just after the paragraph mark (a cell's whole end mark) ending the paragraph holding p.</summary>
        Friend Function ParaEnd(ByVal p As Integer) As Integer
            Dim i As Integer = Math.Max(0, p)
            If i > 0 AndAlso i < Text.Length AndAlso Text(i) = ChrW(7) AndAlso Text(i - 1) = vbCr Then i -= 1
            While i < Text.Length AndAlso Text(i) <> vbCr
                i += 1
            End While
            Return Math.Min(i + MarkLength(i), Text.Length)
        End Function

        ''' <summary>Position of the paragraph mark ending just before e (the Chr(13) of a cell's end mark).</summary>
        Friend Function MarkBefore(ByVal e As Integer) As Integer
            Return e - If(e > 1 AndAlso e <= Text.Length AndAlso Text(e - 1) = ChrW(7), 2, 1)
        End Function

        ''' <summary>The paragraphs [start, end) touched by [a, b).</summary>
        Friend Function Paras(ByVal a As Integer, ByVal b As Integer) As List(Of Integer())
            Dim result As New List(Of Integer())
            Dim p As Integer = ParaStart(a)
            Do
                Dim e As Integer = ParaEnd(p)
                result.Add(New Integer() {p, e})
                If e >= b OrElse e >= Text.Length OrElse e <= p Then Exit Do
                p = e
            Loop
            Return result
        End Function

        ''' <summary>1-based page of position p: page breaks and new-page section breaks before it.</summary>
        Friend Function PageOf(ByVal p As Integer) As Integer
            Dim n As Integer = 1
            For i As Integer = 0 To Math.Min(p, Text.Length) - 1
                If IsPageBreak(i) Then n += 1
            Next
            Return n
        End Function

        Friend Function IsPageBreak(ByVal i As Integer) As Boolean
            Return Text(i) = ChrW(12) AndAlso Not Object.Equals(Fmt(i).GetV("X.Break"), WdBreakType.wdSectionBreakContinuous)
        End Function

        ''' <summary>[start, end) of page n; Nothing past the last page.</summary>
        Friend Function PageSpan(ByVal n As Integer) As Integer()
            Dim page As Integer = 1, start As Integer = 0
            For i As Integer = 0 To Text.Length - 1
                If IsPageBreak(i) Then
                    If page = n Then Return New Integer() {start, i + 1}
                    page += 1
                    start = i + 1
                End If
            Next
            If page = n Then Return New Integer() {start, Text.Length}
            Return Nothing
        End Function
    End Class

End Namespace
