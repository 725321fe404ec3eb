' Stand-in for Word (Microsoft.Office.Interop.Word): character and paragraph formatting. A Font,
' ParagraphFormat, Shading or Border reads and writes named values on a target: its own values (a
' Font made with New, a style, Find's replacement), the characters of a range, or the paragraph marks
' of the paragraphs a range touches. Over mixed values Word answers wdUndefined (9999999), or "".

Namespace Microsoft.Office.Interop.Word

    Partial Friend MustInherit Class FormatTarget
        Friend Const Undefined As Integer = 9999999
        Friend MustOverride Function GetV(ByVal key As String, ByVal dflt As Object) As Object
        Friend MustOverride Sub SetV(ByVal key As String, ByVal value As Object)
        Friend MustOverride ReadOnly Property Keys As IEnumerable(Of String)

        Friend Shared Function Mixed(ByVal dflt As Object) As Object
            If TypeOf dflt Is String Then Return ""
            Return Undefined
        End Function
    End Class

    Partial Friend Class OwnTarget
        Inherits FormatTarget
        Friend ReadOnly Values As New Dictionary(Of String, Object)

        Friend Overrides Function GetV(ByVal key As String, ByVal dflt As Object) As Object
            Dim v As Object = Nothing
            If Values.TryGetValue(key, v) Then Return v
            Return dflt
        End Function

        Friend Overrides Sub SetV(ByVal key As String, ByVal value As Object)
            Values(key) = value
        End Sub

        Friend Overrides ReadOnly Property Keys As IEnumerable(Of String)
            Get
                Return Values.Keys
            End Get
        End Property
    End Class

    ''' <summary>The characters of a range; a collapsed range reads the character before it.</summary>
    Partial Friend Class CharTarget
        Inherits FormatTarget
        Private ReadOnly r As Range

        Friend Sub New(ByVal range As Range)
            r = range
        End Sub

        Private Function Span() As Integer()
            Dim a As Integer = r.Start, b As Integer = r.End
            If b <= a Then
                a = If(a > 0, a - 1, 0)
                b = Math.Min(a + 1, r.Story.Length)
            End If
            Return New Integer() {a, b}
        End Function

        Friend Overrides Function GetV(ByVal key As String, ByVal dflt As Object) As Object
            Dim s() As Integer = Span()
            Dim first As Object = Nothing, seen As Boolean = False
            For i As Integer = s(0) To s(1) - 1
                Dim v As Object = r.Story.Fmt(i).GetV(key)
                If v Is Nothing Then v = dflt
                If Not seen Then
                    first = v : seen = True
                ElseIf Not Object.Equals(first, v) Then
                    Return Mixed(dflt)
                End If
            Next
            Return If(seen, first, dflt)
        End Function

        Friend Overrides Sub SetV(ByVal key As String, ByVal value As Object)
            r.Story.SetProp(r.Start, r.End, key, value)
        End Sub

        Friend Overrides ReadOnly Property Keys As IEnumerable(Of String)
            Get
                Dim s() As Integer = Span()
                Return Enumerable.Range(s(0), s(1) - s(0)).SelectMany(Function(i) r.Story.Fmt(i).Keys).Distinct().ToList()
            End Get
        End Property
    End Class

    ''' <summary>The paragraph marks of the paragraphs a range touches.</summary>
    Partial Friend Class ParaTarget
        Inherits FormatTarget
        Private ReadOnly r As Range

        Friend Sub New(ByVal range As Range)
            r = range
        End Sub

        Private Function Marks() As List(Of Integer)
            Return r.Story.Paras(r.Start, r.End).Select(Function(p) r.Story.MarkBefore(p(1))).Where(Function(i) i >= 0).ToList()
        End Function

        Friend Overrides Function GetV(ByVal key As String, ByVal dflt As Object) As Object
            Dim first As Object = Nothing, seen As Boolean = False
            For Each i As Integer In Marks()
                Dim v As Object = r.Story.Fmt(i).GetV(key)
                If v Is Nothing Then v = dflt
                If Not seen Then
                    first = v : seen = True
                ElseIf Not Object.Equals(first, v) Then
                    Return Mixed(dflt)
                End If
            Next
            Return If(seen, first, dflt)
        End Function

        Friend Overrides Sub SetV(ByVal key As String, ByVal value As Object)
            For Each i As Integer In Marks()
                r.Story.SetProp(i, i + 1, key, value)
            Next
        End Sub

        Friend Overrides ReadOnly Property Keys As IEnumerable(Of String)
            Get
                Return Marks().SelectMany(Function(i) r.Story.Fmt(i).Keys).Distinct().ToList()
            End Get
        End Property
    End Class

    ''' <summary>Base of the format objects: values under a prefix of a target.</summary>
    Partial Public MustInherit Class FormatObject
        Friend ReadOnly Target As FormatTarget
        Friend ReadOnly Prefix As String

        Friend Sub New(ByVal t As FormatTarget, ByVal p As String)
            Target = t
            Prefix = p
        End Sub

        Protected Function GetV(ByVal name As String, ByVal dflt As Object) As Object
            Return Target.GetV(Prefix & name, dflt)
        End Function

        Protected Sub SetV(ByVal name As String, ByVal value As Object)
            Target.SetV(Prefix & name, value)
        End Sub

        ''' <summary>Copies every value this object holds onto another target under the same names.</summary>
        Friend Sub CopyTo(ByVal other As FormatObject)
            For Each k As String In Target.Keys.Where(Function(x) x.StartsWith(Prefix)).ToList()
                other.Target.SetV(other.Prefix & k.Substring(Prefix.Length), Target.GetV(k, Nothing))
            Next
        End Sub

        Friend ReadOnly Property HasValues As Boolean
            Get
                Return Target.Keys.Any(Function(x) x.StartsWith(Prefix))
            End Get
        End Property
    End Class

    Partial Public Class Font
        Inherits FormatObject

        Public Sub New()
            MyBase.New(New OwnTarget, "F.")
        End Sub

        Friend Sub New(ByVal t As FormatTarget)
            MyBase.New(t, "F.")
        End Sub

        Public Property Name As String
            Get
                Return GetV("Name", "Times New Roman")
            End Get
            Set(ByVal value As String)
                SetV("Name", value)
                SetV("NameAscii", Nothing)
                SetV("NameOther", Nothing)
            End Set
        End Property

        Public Property NameAscii As String
            Get
                Dim v As Object = GetV("NameAscii", Nothing)
                Return If(v Is Nothing, Name, CStr(v))
            End Get
            Set(ByVal value As String)
                ' An empty name sets no font (Find.Replacement clears it so).
                SetV("NameAscii", If(value = "", Nothing, value))
            End Set
        End Property

        Public Property NameOther As String
            Get
                Dim v As Object = GetV("NameOther", Nothing)
                Return If(v Is Nothing, Name, CStr(v))
            End Get
            Set(ByVal value As String)
                SetV("NameOther", value)
            End Set
        End Property

        Public Property NameFarEast As String
            Get
                Return GetV("NameFarEast", "宋体")
            End Get
            Set(ByVal value As String)
                SetV("NameFarEast", value)
            End Set
        End Property

        Public Property Size As Single
            Get
                Return GetV("Size", 10.5!)
            End Get
            Set(ByVal value As Single)
                SetV("Size", value)
            End Set
        End Property

        Public Property Bold As Integer
            Get
                Return GetV("Bold", 0)
            End Get
            Set(ByVal value As Integer)
                SetV("Bold", Flag("Bold", value))
            End Set
        End Property

        Public Property Italic As Integer
            Get
                Return GetV("Italic", 0)
            End Get
            Set(ByVal value As Integer)
                SetV("Italic", Flag("Italic", value))
            End Set
        End Property

        Public Property Underline As WdUnderline
            Get
                Return GetV("Underline", WdUnderline.wdUnderlineNone)
            End Get
            Set(ByVal value As WdUnderline)
                SetV("Underline", value)
            End Set
        End Property

        Public Property UnderlineColor As WdColor
            Get
                Return GetV("UnderlineColor", WdColor.wdColorAutomatic)
            End Get
            Set(ByVal value As WdColor)
                SetV("UnderlineColor", value)
            End Set
        End Property

        Public Property Color As WdColor
            Get
                Return GetV("Color", WdColor.wdColorAutomatic)
            End Get
            Set(ByVal value As WdColor)
                SetV("Color", value)
            End Set
        End Property

        ''' <summary>The colours of Word's index (auto, black, blue, ... gray 25%): an index sets Color and is read back from it.</summary>
        Private Shared ReadOnly IndexColors As Integer() = {WdColor.wdColorAutomatic, 0, &HFF0000, &HFFFF00, &HFF00, &HFF00FF, &HFF, &HFFFF, &HFFFFFF, &H800000, &H808000, &H8000, &H800080, &H80, &H8080, &H808080, &HC0C0C0}

        Public Property ColorIndex As WdColorIndex
            Get
                ' A Color that is not an entry of the index table reads as wdAuto here. That
                ' includes the wdUndefined that mixed colours give. Word answers wdUndefined for a
                ' range whose ColorIndex is mixed.
                Return CType(Math.Max(0, Array.IndexOf(IndexColors, CInt(Color))), WdColorIndex)
            End Get
            Set(ByVal value As WdColorIndex)
                Color = CType(IndexColors(value), WdColor)
            End Set
        End Property

        ''' <summary>Superscript and subscript exclude each other, as in Word.</summary>
        Public Property Superscript As Integer
            Get
                Return GetV("Superscript", 0)
            End Get
            Set(ByVal value As Integer)
                SetV("Superscript", Flag("Superscript", value))
                If Superscript <> 0 Then SetV("Subscript", 0)
            End Set
        End Property

        Public Property Subscript As Integer
            Get
                Return GetV("Subscript", 0)
            End Get
            Set(ByVal value As Integer)
                SetV("Subscript", Flag("Subscript", value))
                If Subscript <> 0 Then SetV("Superscript", 0)
            End Set
        End Property

        Public Property Hidden As Integer
            Get
                Return GetV("Hidden", 0)
            End Get
            Set(ByVal value As Integer)
                SetV("Hidden", Flag("Hidden", value))
            End Set
        End Property

        Public Property StrikeThrough As Integer
            Get
                Return GetV("StrikeThrough", 0)
            End Get
            Set(ByVal value As Integer)
                SetV("StrikeThrough", Flag("StrikeThrough", value))
            End Set
        End Property

        Public Property DoubleStrikeThrough As Integer
            Get
                Return GetV("DoubleStrikeThrough", 0)
            End Get
            Set(ByVal value As Integer)
                SetV("DoubleStrikeThrough", Flag("DoubleStrikeThrough", value))
            End Set
        End Property

        Public Property SmallCaps As Integer
            Get
                Return GetV("SmallCaps", 0)
            End Get
            Set(ByVal value As Integer)
                SetV("SmallCaps", Flag("SmallCaps", value))
            End Set
        End Property

        Public Property AllCaps As Integer
            Get
                Return GetV("AllCaps", 0)
            End Get
            Set(ByVal value As Integer)
                SetV("AllCaps", Flag("AllCaps", value))
            End Set
        End Property

        Public Property Shadow As Integer
            Get
                Return GetV("Shadow", 0)
            End Get
            Set(ByVal value As Integer)
                SetV("Shadow", Flag("Shadow", value))
            End Set
        End Property

        Public Property Outline As Integer
            Get
                Return GetV("Outline", 0)
            End Get
            Set(ByVal value As Integer)
                SetV("Outline", Flag("Outline", value))
            End Set
        End Property

        Public Property Emboss As Integer
            Get
                Return GetV("Emboss", 0)
            End Get
            Set(ByVal value As Integer)
                SetV("Emboss", Flag("Emboss", value))
            End Set
        End Property

        Public Property Engrave As Integer
            Get
                Return GetV("Engrave", 0)
            End Get
            Set(ByVal value As Integer)
                SetV("Engrave", Flag("Engrave", value))
            End Set
        End Property

        Public Property Spacing As Single
            Get
                Return GetV("Spacing", 0!)
            End Get
            Set(ByVal value As Single)
                SetV("Spacing", value)
            End Set
        End Property

        Public Property Scaling As Integer
            Get
                Return GetV("Scaling", 100)
            End Get
            Set(ByVal value As Integer)
                SetV("Scaling", value)
            End Set
        End Property

        Public Property Position As Integer
            Get
                Return GetV("Position", 0)
            End Get
            Set(ByVal value As Integer)
                SetV("Position", value)
            End Set
        End Property

        Public Property Kerning As Single
            Get
                Return GetV("Kerning", 0!)
            End Get
            Set(ByVal value As Single)
                SetV("Kerning", value)
            End Set
        End Property

        Public ReadOnly Property Shading As Shading
            Get
                Return New Shading(Target, Prefix & "Shading.")
            End Get
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(Target, Prefix & "Border")
            End Get
        End Property

        Public ReadOnly Property Fill As FillFormat
            Get
                Return New FillFormat(Target, Prefix & "Fill.")
            End Get
        End Property

        Public Sub Reset()
            For Each k As String In Target.Keys.Where(Function(x) x.StartsWith(Prefix)).ToList()
                Target.SetV(k, Nothing)
            Next
        End Sub

        ''' <summary>Word's True/False for a format flag; wdToggle (9999998) turns the current value over.</summary>
        Private Function Flag(ByVal name As String, ByVal value As Integer) As Integer
            If value = 9999998 Then Return If(CInt(GetV(name, 0)) = -1, 0, -1)
            Return If(value <> 0, -1, 0)
        End Function

        Public ReadOnly Property Duplicate As Font
            Get
                Dim f As New Font
                CopyTo(f)
                Return f
            End Get
        End Property

        ''' <summary>The text colour as a colour format: its RGB is the font's Color.</summary>
        Public ReadOnly Property TextColor As ColorFormat
            Get
                ' Only RGB is passed through to the font's Color here. ObjectThemeColor and
                ' Brightness on this object read their defaults, and writes to them are dropped.
                ' In Word, setting them on Font.TextColor does change the text colour.
                Return New ColorFormat(New KeyAlias(Target, Prefix & "Color", "RGB"), "")
            End Get
        End Property
    End Class

    Partial Public Class ParagraphFormat
        Inherits FormatObject

        Public Sub New()
            MyBase.New(New OwnTarget, "P.")
        End Sub

        Friend Sub New(ByVal t As FormatTarget)
            MyBase.New(t, "P.")
        End Sub

        Public Property Alignment As WdParagraphAlignment
            Get
                Return GetV("Alignment", WdParagraphAlignment.wdAlignParagraphJustify)
            End Get
            Set(ByVal value As WdParagraphAlignment)
                SetV("Alignment", value)
            End Set
        End Property

        Public Property LeftIndent As Single
            Get
                Return GetV("LeftIndent", 0!)
            End Get
            Set(ByVal value As Single)
                SetV("LeftIndent", value)
            End Set
        End Property

        Public Property RightIndent As Single
            Get
                Return GetV("RightIndent", 0!)
            End Get
            Set(ByVal value As Single)
                SetV("RightIndent", value)
            End Set
        End Property

        Public Property FirstLineIndent As Single
            Get
                Return GetV("FirstLineIndent", 0!)
            End Get
            Set(ByVal value As Single)
                SetV("FirstLineIndent", value)
            End Set
        End Property

        Public Property CharacterUnitLeftIndent As Single
            Get
                Return GetV("CharacterUnitLeftIndent", 0!)
            End Get
            Set(ByVal value As Single)
                SetV("CharacterUnitLeftIndent", value)
            End Set
        End Property

        Public Property CharacterUnitRightIndent As Single
            Get
                Return GetV("CharacterUnitRightIndent", 0!)
            End Get
            Set(ByVal value As Single)
                SetV("CharacterUnitRightIndent", value)
            End Set
        End Property

        Public Property CharacterUnitFirstLineIndent As Single
            Get
                Return GetV("CharacterUnitFirstLineIndent", 0!)
            End Get
            Set(ByVal value As Single)
                SetV("CharacterUnitFirstLineIndent", value)
            End Set
        End Property

        Public Property LineSpacing As Single
            Get
                Return GetV("LineSpacing", 12.0!)
            End Get
            Set(ByVal value As Single)
                SetV("LineSpacing", value)
            End Set
        End Property

        Public Property LineSpacingRule As WdLineSpacing
            Get
                Return GetV("LineSpacingRule", WdLineSpacing.wdLineSpaceSingle)
            End Get
            Set(ByVal value As WdLineSpacing)
                SetV("LineSpacingRule", value)
            End Set
        End Property

        Public Property SpaceBefore As Single
            Get
                Return GetV("SpaceBefore", 0!)
            End Get
            Set(ByVal value As Single)
                SetV("SpaceBefore", value)
            End Set
        End Property

        Public Property SpaceAfter As Single
            Get
                Return GetV("SpaceAfter", 0!)
            End Get
            Set(ByVal value As Single)
                SetV("SpaceAfter", value)
            End Set
        End Property

        Public Property LineUnitBefore As Single
            Get
                Return GetV("LineUnitBefore", 0!)
            End Get
            Set(ByVal value As Single)
                SetV("LineUnitBefore", value)
            End Set
        End Property

        Public Property LineUnitAfter As Single
            Get
                Return GetV("LineUnitAfter", 0!)
            End Get
            Set(ByVal value As Single)
                SetV("LineUnitAfter", value)
            End Set
        End Property

        ''' <summary>A heading style gives its level unless a level was set on the paragraph.</summary>
        Public Property OutlineLevel As WdOutlineLevel
            Get
                Dim v As Object = GetV("OutlineLevel", Nothing)
                If v IsNot Nothing Then Return v
                Return Style.LevelOf(CStr(GetV("Style", "")))
            End Get
            Set(ByVal value As WdOutlineLevel)
                SetV("OutlineLevel", value)
            End Set
        End Property

        Public ReadOnly Property Shading As Shading
            Get
                Return New Shading(Target, Prefix & "Shading.")
            End Get
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(Target, Prefix & "Border")
            End Get
        End Property

        Public ReadOnly Property TabStops As TabStops
            Get
                Return New TabStops(Me)
            End Get
        End Property

        Friend Function TabList() As List(Of Single)
            Return CType(GetV("TabStops", New List(Of Single)), List(Of Single))
        End Function

        Friend Sub SetTabs(ByVal tabs As List(Of Single))
            SetV("TabStops", tabs)
        End Sub

        Public Sub Reset()
            For Each k As String In Target.Keys.Where(Function(x) x.StartsWith(Prefix) AndAlso x <> "P.Style").ToList()
                Target.SetV(k, Nothing)
            Next
        End Sub

        Public Property AutoAdjustRightIndent As Integer
            Get
                Return GetV("AutoAdjustRightIndent", -1)
            End Get
            Set(ByVal value As Integer)
                SetV("AutoAdjustRightIndent", value)
            End Set
        End Property

        Public Property DisableLineHeightGrid As Integer
            Get
                Return GetV("DisableLineHeightGrid", 0)
            End Get
            Set(ByVal value As Integer)
                SetV("DisableLineHeightGrid", value)
            End Set
        End Property

        Public Property SpaceBeforeAuto As Integer
            Get
                Return GetV("SpaceBeforeAuto", 0)
            End Get
            Set(ByVal value As Integer)
                SetV("SpaceBeforeAuto", value)
            End Set
        End Property

        Public Property SpaceAfterAuto As Integer
            Get
                Return GetV("SpaceAfterAuto", 0)
            End Get
            Set(ByVal value As Integer)
                SetV("SpaceAfterAuto", value)
            End Set
        End Property
    End Class

    Partial Public Class TabStops
        Private ReadOnly owner As ParagraphFormat

        Friend Sub New(ByVal p As ParagraphFormat)
            owner = p
        End Sub

        Public Sub ClearAll()
            owner.SetTabs(New List(Of Single))
        End Sub

        ''' <summary>
        ''' Unlike Word, this stub ignores the Alignment and Leader arguments and returns the
        ''' position rather than a TabStop object. It only appends the position to the list, so
        ''' Count grows with each call.
        ''' </summary>
        Public Function Add(ByVal Position As Single, Optional ByVal Alignment As Object = Nothing, Optional ByVal Leader As Object = Nothing) As Object
            Dim tabs As New List(Of Single)(owner.TabList())
            tabs.Add(Position)
            owner.SetTabs(tabs)
            Return Position
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return owner.TabList().Count
            End Get
        End Property
    End Class

    Partial Public Class Shading
        Inherits FormatObject

        Friend Sub New(ByVal t As FormatTarget, ByVal p As String)
            MyBase.New(t, p)
        End Sub

        Public Property Texture As WdTextureIndex
            Get
                Return GetV("Texture", WdTextureIndex.wdTextureNone)
            End Get
            Set(ByVal value As WdTextureIndex)
                SetV("Texture", value)
            End Set
        End Property

        Public Property ForegroundPatternColor As WdColor
            Get
                Return GetV("ForegroundPatternColor", WdColor.wdColorAutomatic)
            End Get
            Set(ByVal value As WdColor)
                SetV("ForegroundPatternColor", value)
            End Set
        End Property

        Public Property BackgroundPatternColor As WdColor
            Get
                Return GetV("BackgroundPatternColor", WdColor.wdColorAutomatic)
            End Get
            Set(ByVal value As WdColor)
                SetV("BackgroundPatternColor", value)
            End Set
        End Property
    End Class

    Partial Public Class Borders
        Inherits FormatObject
        Implements IEnumerable

        Friend Sub New(ByVal t As FormatTarget, ByVal p As String)
            MyBase.New(t, p)
        End Sub

        Default Public ReadOnly Property Item(ByVal index As WdBorderType) As Border
            Get
                Return New Border(Target, Prefix & CInt(index).ToString() & ".")
            End Get
        End Property

        ''' <summary>Setting it sets all four sides, as Word does.</summary>
        Public Property Enable As Integer
            Get
                Return If(Sides.All(Function(b) b.LineStyle <> WdLineStyle.wdLineStyleNone), -1, 0)
            End Get
            Set(ByVal value As Integer)
                For Each b As Border In Sides
                    b.LineStyle = If(value <> 0, WdLineStyle.wdLineStyleSingle, WdLineStyle.wdLineStyleNone)
                Next
            End Set
        End Property

        Public Property LineStyle As WdLineStyle
            Get
                Dim first As WdLineStyle = Sides(0).LineStyle
                Return If(Sides.All(Function(b) b.LineStyle = first), first, CType(FormatTarget.Undefined, WdLineStyle))
            End Get
            Set(ByVal value As WdLineStyle)
                For Each b As Border In Sides
                    b.LineStyle = value
                Next
            End Set
        End Property

        Public Property LineWidth As WdLineWidth
            Get
                Return Sides(0).LineWidth
            End Get
            Set(ByVal value As WdLineWidth)
                For Each b As Border In Sides
                    b.LineWidth = value
                Next
            End Set
        End Property

        Public Property Shadow As Boolean
            Get
                Return GetV("Shadow", False)
            End Get
            Set(ByVal value As Boolean)
                SetV("Shadow", value)
            End Set
        End Property

        Public Property DistanceFromTop As Integer
            Get
                Return GetV("DistanceFromTop", 1)
            End Get
            Set(ByVal value As Integer)
                SetV("DistanceFromTop", value)
            End Set
        End Property

        Public Property DistanceFromLeft As Integer
            Get
                Return GetV("DistanceFromLeft", 4)
            End Get
            Set(ByVal value As Integer)
                SetV("DistanceFromLeft", value)
            End Set
        End Property

        Public Property DistanceFromBottom As Integer
            Get
                Return GetV("DistanceFromBottom", 1)
            End Get
            Set(ByVal value As Integer)
                SetV("DistanceFromBottom", value)
            End Set
        End Property

        Public Property DistanceFromRight As Integer
            Get
                Return GetV("DistanceFromRight", 4)
            End Get
            Set(ByVal value As Integer)
                SetV("DistanceFromRight", value)
            End Set
        End Property

        Private ReadOnly Property Sides As Border()
            Get
                Return {Item(WdBorderType.wdBorderTop), Item(WdBorderType.wdBorderLeft), Item(WdBorderType.wdBorderBottom), Item(WdBorderType.wdBorderRight)}
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Sides.GetEnumerator()
        End Function
    End Class

    Partial Public Class Border
        Inherits FormatObject

        Friend Sub New(ByVal t As FormatTarget, ByVal p As String)
            MyBase.New(t, p)
        End Sub

        Public Property LineStyle As WdLineStyle
            Get
                Return GetV("LineStyle", WdLineStyle.wdLineStyleNone)
            End Get
            Set(ByVal value As WdLineStyle)
                SetV("LineStyle", value)
            End Set
        End Property

        Public Property LineWidth As WdLineWidth
            Get
                Return GetV("LineWidth", WdLineWidth.wdLineWidth050pt)
            End Get
            Set(ByVal value As WdLineWidth)
                SetV("LineWidth", value)
            End Set
        End Property

        Public Property Color As WdColor
            Get
                Return GetV("Color", WdColor.wdColorAutomatic)
            End Get
            Set(ByVal value As WdColor)
                SetV("Color", value)
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return LineStyle <> WdLineStyle.wdLineStyleNone
            End Get
            Set(ByVal value As Boolean)
                LineStyle = If(value, WdLineStyle.wdLineStyleSingle, WdLineStyle.wdLineStyleNone)
            End Set
        End Property
    End Class

    ''' <summary>Fill of a shape or of text effects.</summary>
    Partial Public Class FillFormat
        Inherits FormatObject

        Friend Sub New(ByVal t As FormatTarget, ByVal p As String)
            MyBase.New(t, p)
        End Sub

        Public Property Visible As Integer
            Get
                Return GetV("Visible", -1)
            End Get
            Set(ByVal value As Integer)
                SetV("Visible", value)
            End Set
        End Property

        Public Property Transparency As Single
            Get
                Return GetV("Transparency", 0!)
            End Get
            Set(ByVal value As Single)
                SetV("Transparency", value)
            End Set
        End Property

        Public ReadOnly Property ForeColor As ColorFormat
            Get
                Return New ColorFormat(Target, Prefix & "ForeColor.")
            End Get
        End Property
    End Class

    Partial Public Class ColorFormat
        Inherits FormatObject

        Friend Sub New(ByVal t As FormatTarget, ByVal p As String)
            MyBase.New(t, p)
        End Sub

        Public Property RGB As Integer
            Get
                Return GetV("RGB", 0)
            End Get
            Set(ByVal value As Integer)
                SetV("RGB", value)
            End Set
        End Property

        Public Property ObjectThemeColor As WdThemeColorIndex
            Get
                Return GetV("ObjectThemeColor", WdThemeColorIndex.wdNotThemeColor)
            End Get
            Set(ByVal value As WdThemeColorIndex)
                SetV("ObjectThemeColor", value)
            End Set
        End Property

        Public Property Brightness As Single
            Get
                Return GetV("Brightness", 0!)
            End Get
            Set(ByVal value As Single)
                SetV("Brightness", value)
            End Set
        End Property
    End Class

    ''' <summary>One value of a format target under another name.</summary>
    Partial Friend Class KeyAlias
        Inherits FormatTarget
        Private ReadOnly inner As FormatTarget
        Private ReadOnly key As String
        Private ReadOnly name As String

        Friend Sub New(ByVal t As FormatTarget, ByVal innerKey As String, ByVal aliasName As String)
            inner = t
            key = innerKey
            name = aliasName
        End Sub

        Friend Overrides Function GetV(ByVal k As String, ByVal dflt As Object) As Object
            Return If(k = name, inner.GetV(key, dflt), dflt)
        End Function

        Friend Overrides Sub SetV(ByVal k As String, ByVal value As Object)
            If k = name Then inner.SetV(key, value)
        End Sub

        Friend Overrides ReadOnly Property Keys As IEnumerable(Of String)
            Get
                Return If(inner.Keys.Contains(key), {name}, New String() {})
            End Get
        End Property
    End Class

End Namespace
