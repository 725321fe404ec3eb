' Stand-in for Word (Microsoft.Office.Interop.Word): Find and Replace over a story. Plain search
' understands Word's ^ codes (^p ^t ^l ^m ^s ^? ^# ^$ ^w ^nnn ...); MatchWildcards turns Word's wildcard
' syntax (? * @ {n,m} [!...] < > ( ) \n) into a regular expression. A Find found through a range moves
' that range (or the selection) onto the match, as Word does.
Imports System.Text
Imports System.Text.RegularExpressions

Namespace Microsoft.Office.Interop.Word

    Partial Public Class Find
        ''' <summary>
        ''' Runs Word-style searches over the owner range's story text. Execute folds its arguments
        ''' into the properties and gets a regular expression from Pattern, with Caret handling ^
        ''' codes. It then chooses which stretches to scan from the owner's position, Forward and
        ''' Wrap, and either moves the owner onto the first hit or rewrites hits through ReplaceOne
        ''' and Expand. lastHit lets a repeated Execute step past its last match.
        ''' </summary>
        Private ReadOnly owner As Range

        Friend Sub New(ByVal r As Range)
            owner = r
        End Sub

        Public Property Text As String = ""
        Public Property Forward As Boolean = True
        Public Property Wrap As WdFindWrap = WdFindWrap.wdFindStop
        Public Property Format As Boolean
        Public Property MatchCase As Boolean
        Public Property MatchWholeWord As Boolean
        Public Property MatchWildcards As Boolean
        ''' <summary>
        ''' MatchSoundsLike, MatchAllWordForms, MatchByte, MatchFuzzy, MatchPrefix and MatchSuffix
        ''' are only stored; nothing in the search reads them, whereas in Word each changes what
        ''' matches.
        ''' </summary>
        Public Property MatchSoundsLike As Boolean
        Public Property MatchAllWordForms As Boolean
        Public Property MatchByte As Boolean
        Public Property MatchFuzzy As Boolean
        Public Property MatchPrefix As Boolean
        Public Property MatchSuffix As Boolean
        ''' <summary>
        ''' Execute never reads Highlight, so highlighting cannot narrow a search here as it does in
        ''' Word with Format on.
        ''' </summary>
        Public Property Highlight As Integer
        Public Property Style As Object
        Public ReadOnly Property Found As Boolean
            Get
                Return wasFound
            End Get
        End Property

        Private wasFound As Boolean
        Private lastHit As Range

        Public ReadOnly Property Replacement As New Replacement

        Public Property Font As New Font

        Public Property ParagraphFormat As New ParagraphFormat

        Public ReadOnly Property Parent As Range
            Get
                Return owner
            End Get
        End Property

        Public Sub ClearFormatting()
            Font = New Font
            ParagraphFormat = New ParagraphFormat
            Style = Nothing
            Highlight = 0
        End Sub

        Public Sub ClearAllFuzzyOptions()
            MatchFuzzy = False
        End Sub

        ''' <summary>
        ''' Word marks every occurrence in HighlightColor without moving anything; this instead runs
        ''' one ordinary Execute. The owner moves onto the first match, Found is set, the color is
        ''' ignored, and ClearHitHighlight below has nothing to undo.
        ''' </summary>
        Public Function HitHighlight(ByVal FindText As String, Optional ByVal HighlightColor As Object = Nothing) As Boolean
            Return Execute(FindText:=FindText)
        End Function

        Public Function ClearHitHighlight() As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Searches as Word does: a range searches itself (a collapsed one, from there on); the
        ''' selection searches itself when something is selected, else from the insertion point on,
        ''' wrapping to the start with wdFindContinue. Arguments given override the properties.
        ''' </summary>
        Public Function Execute(Optional ByVal FindText As Object = Nothing, Optional ByVal MatchCase As Object = Nothing, Optional ByVal MatchWholeWord As Object = Nothing, Optional ByVal MatchWildcards As Object = Nothing, Optional ByVal MatchSoundsLike As Object = Nothing, Optional ByVal MatchAllWordForms As Object = Nothing, Optional ByVal Forward As Object = Nothing, Optional ByVal Wrap As Object = Nothing, Optional ByVal Format As Object = Nothing, Optional ByVal ReplaceWith As Object = Nothing, Optional ByVal Replace As Object = Nothing, Optional ByVal MatchKashida As Object = Nothing, Optional ByVal MatchDiacritics As Object = Nothing, Optional ByVal MatchAlefHamza As Object = Nothing, Optional ByVal MatchControl As Object = Nothing) As Boolean
            ' The MatchSoundsLike, MatchAllWordForms, MatchKashida, MatchDiacritics,
            ' MatchAlefHamza and MatchControl arguments are dropped, where Word would apply them.
            If FindText IsNot Nothing Then Me.Text = CStr(FindText)
            If MatchCase IsNot Nothing Then Me.MatchCase = CBool(MatchCase)
            If MatchWholeWord IsNot Nothing Then Me.MatchWholeWord = CBool(MatchWholeWord)
            If MatchWildcards IsNot Nothing Then Me.MatchWildcards = CBool(MatchWildcards)
            If Forward IsNot Nothing Then Me.Forward = CBool(Forward)
            If Wrap IsNot Nothing Then Me.Wrap = CType(Wrap, WdFindWrap)
            If Format IsNot Nothing Then Me.Format = CBool(Format)
            If ReplaceWith IsNot Nothing Then Replacement.Text = CStr(ReplaceWith)
            Dim mode As WdReplace = If(Replace Is Nothing, WdReplace.wdReplaceNone, CType(Replace, WdReplace))
            Dim story As Story = owner.Story
            ' Formatting alone (no text) finds each paragraph that holds it; Word then searches with Format on.
            Dim formatOnly As Boolean = Me.Text = "" AndAlso (Font.HasValues OrElse ParagraphFormat.HasValues OrElse Style IsNot Nothing)
            If formatOnly Then Me.Format = True
            Dim rx As Regex = If(formatOnly, New Regex("[^\r]*\r"), Pattern(Me.Text, Me.MatchWildcards, Me.MatchCase, Me.MatchWholeWord))

            Dim isSelection As Boolean = TypeOf owner Is Selection
            ' Still on the last match, Word goes on past it (the Do While .Execute loops).
            Dim again As Boolean = mode <> WdReplace.wdReplaceAll AndAlso lastHit IsNot Nothing AndAlso lastHit.Start = owner.Start AndAlso lastHit.End = owner.End
            Dim areas As New List(Of Integer())
            If owner.End > owner.Start AndAlso Not again Then
                areas.Add(New Integer() {owner.Start, owner.End})
            ElseIf Me.Forward Then
                areas.Add(New Integer() {owner.End, story.Length})
                ' Any Wrap other than wdFindStop wraps at once, so wdFindAsk never puts Word's
                ' question to the user.
                If Me.Wrap <> WdFindWrap.wdFindStop OrElse (Not isSelection AndAlso mode = WdReplace.wdReplaceAll) Then areas.Add(New Integer() {0, owner.Start})
            Else
                areas.Add(New Integer() {0, owner.Start})
                If Me.Wrap <> WdFindWrap.wdFindStop Then areas.Add(New Integer() {owner.End, story.Length})
            End If
            If mode = WdReplace.wdReplaceAll AndAlso areas.Count = 2 Then areas = New List(Of Integer()) From {New Integer() {0, story.Length}}

            Dim matches As New List(Of Match)
            For Each area As Integer() In areas
                Dim text As String = story.Text.ToString()
                Dim found As List(Of Match) = rx.Matches(text.Substring(0, area(1)), area(0)).Cast(Of Match)().Where(Function(m) m.Length > 0 AndAlso FormatMatches(story, m)).ToList()
                If Not Me.Forward AndAlso mode <> WdReplace.wdReplaceAll Then found.Reverse()
                matches.AddRange(found)
                If mode <> WdReplace.wdReplaceAll AndAlso matches.Count > 0 Then Exit For
            Next
            wasFound = matches.Count > 0
            If Not wasFound Then Return False

            If mode = WdReplace.wdReplaceAll Then
                ' Later matches first, so earlier positions still hold.
                For Each m As Match In matches.OrderByDescending(Function(x) x.Index)
                    ReplaceOne(story, m)
                Next
                Return True
            End If
            Dim first As Match = matches(0)
            If mode = WdReplace.wdReplaceOne Then
                Dim n As Integer = ReplaceOne(story, first)
                owner.SetRaw(first.Index, first.Index + n)
            Else
                owner.SetRaw(first.Index, first.Index + first.Length)
            End If
            lastHit = If(mode = WdReplace.wdReplaceNone, New Range(story, owner.Start, owner.End), Nothing)
            Return True
        End Function

        ''' <summary>Replaces one match (text and, with Format, the replacement's formats); returns the new length.</summary>
        Private Function ReplaceOne(ByVal story As Story, ByVal m As Match) As Integer
            Dim repl As String = Expand(Replacement.Text, m, MatchWildcards, story.Doc.Application)
            Dim n As Integer = m.Length
            If repl <> "" OrElse Not (Format AndAlso Replacement.HasFormat) Then
                story.Replace(m.Index, m.Index + m.Length, repl, story.Fmt(m.Index).CharOnly())
                n = repl.Length
            End If
            If Format AndAlso Replacement.HasFormat Then
                Dim r As New Range(story, m.Index, m.Index + n)
                Replacement.Font.CopyTo(r.Font)
                Replacement.ParagraphFormat.CopyTo(r.ParagraphFormat)
                If Replacement.Style IsNot Nothing Then r.Style = Replacement.Style
            End If
            Return n
        End Function

        ''' <summary>With formatting to find, a match must hold it (as the range's own Font and ParagraphFormat read it).</summary>
        Private Function FormatMatches(ByVal story As Story, ByVal m As Match) As Boolean
            If Not Format Then Return True
            Dim r As New Range(story, m.Index, m.Index + m.Length)
            For Each part As FormatObject In {CType(Font, FormatObject), ParagraphFormat}
                Dim found As Object = If(TypeOf part Is Font, CObj(r.Font), r.ParagraphFormat)
                For Each k As String In part.Target.Keys.Where(Function(x) x.StartsWith(part.Prefix))
                    Dim prop As System.Reflection.PropertyInfo = found.GetType().GetProperty(k.Substring(part.Prefix.Length))
                    Dim have As Object = If(prop Is Nothing, New CharTarget(r).GetV(k, Nothing), prop.GetValue(found))
                    Dim want As Object = part.Target.GetV(k, Nothing)
                    If IsNumeric(want) AndAlso IsNumeric(have) Then
                        If CDbl(want) <> CDbl(have) Then Return False
                    ElseIf Not String.Equals(CStr(want), CStr(have)) Then
                        Return False
                    End If
                Next
            Next
            If Style IsNot Nothing AndAlso Not String.Equals(CType(r.Style, Style).NameLocal, story.Doc.Styles(Style).NameLocal) Then Return False
            Return True
        End Function

        ''' <summary>Word's search text as a regular expression.</summary>
        Friend Shared Function Pattern(ByVal text As String, ByVal wildcards As Boolean, ByVal matchCase As Boolean, ByVal wholeWord As Boolean) As Regex
            Dim sb As New StringBuilder
            Dim i As Integer = 0
            If text Is Nothing Then text = ""
            While i < text.Length
                Dim c As Char = text(i)
                If c = "^"c AndAlso i + 1 < text.Length Then
                    i += 1
                    sb.Append(Caret(text, i, True))
                ElseIf wildcards Then
                    Select Case c
                        Case "?"c : sb.Append(".")
                        Case "*"c : sb.Append(".*?")
                        Case "@"c : sb.Append("+")
                        Case "<"c : sb.Append("\b(?=\w)")
                        Case ">"c : sb.Append("\b(?<=\w)")
                        Case "("c, ")"c : sb.Append(c)
                        Case "{"c
                            Dim close As Integer = text.IndexOf("}"c, i)
                            sb.Append(text.Substring(i, close - i + 1).Replace(";", ","))
                            i = close
                        Case "["c
                            Dim close As Integer = text.IndexOf("]"c, i + 1)
                            Dim inner As String = text.Substring(i + 1, close - i - 1)
                            Dim cls As New StringBuilder("[")
                            Dim k As Integer = 0
                            If inner.StartsWith("!") Then cls.Append("^") : k = 1
                            While k < inner.Length
                                If inner(k) = "^"c AndAlso k + 1 < inner.Length Then
                                    k += 1
                                    cls.Append(Caret(inner, k, False))
                                ElseIf inner(k) = "\"c OrElse inner(k) = "["c OrElse inner(k) = "]"c OrElse inner(k) = "^"c Then
                                    cls.Append("\" & inner(k))
                                Else
                                    cls.Append(inner(k))
                                End If
                                k += 1
                            End While
                            sb.Append(cls.Append("]").ToString())
                            i = close
                        Case "\"c
                            i += 1
                            If i < text.Length Then sb.Append(Regex.Escape(text(i).ToString()))
                        Case Else
                            sb.Append(Regex.Escape(c.ToString()))
                    End Select
                Else
                    sb.Append(Regex.Escape(c.ToString()))
                End If
                i += 1
            End While
            Dim p As String = sb.ToString()
            If wholeWord AndAlso Not wildcards Then p = "(?<![\w])" & p & "(?![\w])"
            Dim opts As RegexOptions = RegexOptions.Singleline
            If Not matchCase AndAlso Not wildcards Then opts = opts Or RegexOptions.IgnoreCase
            Return New Regex(p, opts)
        End Function

        ''' <summary>One ^ code at text(i) (after the caret), as regex; i ends on its last character.</summary>
        Private Shared Function Caret(ByVal text As String, ByRef i As Integer, ByVal outside As Boolean) As String
            Dim c As Char = text(i)
            If Char.IsDigit(c) Then
                Dim j As Integer = i
                While j < text.Length AndAlso Char.IsDigit(text(j)) AndAlso j - i < 5
                    j += 1
                End While
                Dim code As Integer = CInt(text.Substring(i, j - i))
                i = j - 1
                Return Regex.Escape(ChrW(code).ToString())
            End If
            Select Case c
                Case "p"c : Return "\r"
                Case "t"c : Return "\t"
                Case "l"c : Return "\x0B"
                Case "m"c, "b"c : Return "\f"
                Case "n"c : Return "\x0E"
                Case "s"c : Return "\u00A0"
                Case "~"c : Return "\x1E"
                Case "-"c : Return "\x1F"
                Case "g"c : Return "\x01"
                Case "^"c : Return "\^"
                Case "u"c
                    Dim j As Integer = i + 1
                    While j < text.Length AndAlso Char.IsDigit(text(j))
                        j += 1
                    End While
                    Dim code As Integer = CInt(text.Substring(i + 1, j - i - 1))
                    i = j - 1
                    Return Regex.Escape(ChrW(code).ToString())
            End Select
            If Not outside Then Return Regex.Escape(c.ToString())
            Select Case c
                Case "?"c : Return "."
                Case "#"c : Return "[0-9]"
                Case "$"c : Return "\p{L}"
                Case "w"c : Return "[ \t\u00A0\u3000]+"
                Case Else : Return Regex.Escape(c.ToString())
            End Select
        End Function

        ''' <summary>Word's replacement text for one match: ^ codes, ^&amp; (the match), ^c, and \n groups.</summary>
        Friend Shared Function Expand(ByVal repl As String, ByVal m As Match, ByVal wildcards As Boolean, ByVal app As Application) As String
            If repl Is Nothing Then Return ""
            Dim sb As New StringBuilder
            Dim i As Integer = 0
            While i < repl.Length
                Dim c As Char = repl(i)
                If c = "^"c AndAlso i + 1 < repl.Length Then
                    i += 1
                    Dim d As Char = repl(i)
                    Select Case d
                        Case "&"c : sb.Append(m.Value)
                        ' Only the clipboard's text goes in; Word inserts the clipboard contents
                        ' as they are, formatting and pictures included.
                        Case "c"c : sb.Append(If(app IsNot Nothing, app.ClipboardText, ""))
                        Case "p"c : sb.Append(vbCr)
                        Case "t"c : sb.Append(vbTab)
                        Case "l"c : sb.Append(ChrW(11))
                        Case "m"c : sb.Append(ChrW(12))
                        Case "n"c : sb.Append(ChrW(14))
                        Case "s"c : sb.Append(ChrW(160))
                        Case "~"c : sb.Append(ChrW(30))
                        Case "-"c : sb.Append(ChrW(31))
                        Case "^"c : sb.Append("^")
                        Case Else
                            If Char.IsDigit(d) Then
                                Dim j As Integer = i
                                While j < repl.Length AndAlso Char.IsDigit(repl(j)) AndAlso j - i < 5
                                    j += 1
                                End While
                                sb.Append(ChrW(CInt(repl.Substring(i, j - i))))
                                i = j - 1
                            Else
                                sb.Append("^"c).Append(d)
                            End If
                    End Select
                ElseIf wildcards AndAlso c = "\"c AndAlso i + 1 < repl.Length Then
                    i += 1
                    If Char.IsDigit(repl(i)) Then
                        sb.Append(m.Groups(CInt(repl(i).ToString())).Value)
                    Else
                        sb.Append(repl(i))
                    End If
                Else
                    sb.Append(c)
                End If
                i += 1
            End While
            Return sb.ToString()
        End Function
    End Class

    Partial Public Class Replacement
        Public Property Text As String = ""
        Public Property Font As New Font
        Public Property ParagraphFormat As New ParagraphFormat
        Public Property Style As Object
        ''' <summary>
        ''' Neither HasFormat nor ReplaceOne reads this, so a replacement never applies
        ''' highlighting, unlike Word.
        ''' </summary>
        Public Property Highlight As Integer

        Public Sub ClearFormatting()
            Font = New Font
            ParagraphFormat = New ParagraphFormat
            Style = Nothing
            Highlight = 0
        End Sub

        Friend ReadOnly Property HasFormat As Boolean
            Get
                Return Font.HasValues OrElse ParagraphFormat.HasValues OrElse Style IsNot Nothing
            End Get
        End Property
    End Class

End Namespace
