' Stand-in for Word (Microsoft.Office.Interop.Word): the members the page-number, style, paragraph,
' links and enclosed-character jobs call beyond the rest of the stand-in. A field is the run of
' characters that shows its result, each carrying "X.Field" (the Field with its code).

Namespace Microsoft.Office.Interop.Word

    Partial Public Class View
        ''' <summary>The section whose header or footer is being edited.</summary>
        Public Property HeaderFooterSection As Integer = 1

        Public Sub NextHeaderFooter()
            HeaderFooterSection += 1
        End Sub
    End Class

    Partial Public Class Style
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

    Partial Public Class Dialog
        ''' <summary>The name of Word's command behind the dialog, such as EditLinks.</summary>
        Public ReadOnly Property CommandName As String
            Get
                Return kind.ToString().Replace("wdDialog", "")
            End Get
        End Property
    End Class

    Partial Public Class ParagraphFormat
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

    Partial Public Class Range
        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(Story, Start, [End])
            End Get
        End Property
    End Class

    ''' <summary>The fields whose result characters lie in a span of a story.</summary>
    Partial Public Class Fields
        Inherits WordList(Of Field)
        Private ReadOnly s As Story
        Private ReadOnly a As Integer, b As Integer

        Friend Sub New(ByVal story As Story, ByVal start As Integer, ByVal [end] As Integer)
            s = story : a = start : b = [end]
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
                Return New Range(New Story(doc, codeText), 0, codeText.Length)
            End Get
        End Property
    End Class

End Namespace

Namespace Microsoft.Office.Core

    Partial Public Class DocumentProperty
        ''' <summary>
        ''' The value, under the name the add-in reads it by: a hidden string of the add-in, which
        ''' gives the token "_51542" (see StringProtection.StringTable).
        ''' </summary>
        Public ReadOnly Property _51542 As Object
            Get
                Return Value
            End Get
        End Property
    End Class

End Namespace
