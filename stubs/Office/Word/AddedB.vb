' Stand-in for Word (Microsoft.Office.Interop.Word): members added for the file jobs (split, merge,
' rename) and the title-format settings. Only the members the add-in calls.

Namespace Microsoft.Office.Interop.Word

    Partial Public Class Row
        Public Sub [Select]()
            Range.Select()
        End Sub
    End Class

    Partial Public Class Font
        ''' <summary>The text colour as a colour format: its RGB is the font's Color.</summary>
        Public ReadOnly Property TextColor As ColorFormat
            Get
                Return New ColorFormat(New KeyAlias(Target, Prefix & "Color", "RGB"), "")
            End Get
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

    Partial Public Class Application
        ''' <summary>The addresses followed from documents, as Word would hand them to the system.</summary>
        Public ReadOnly Followed As New List(Of String)
    End Class

    Partial Public Class Document
        Public Sub FollowHyperlink(ByVal Address As String, Optional ByVal SubAddress As Object = Nothing, Optional ByVal NewWindow As Object = Nothing, Optional ByVal AddHistory As Object = Nothing, Optional ByVal ExtraInfo As Object = Nothing, Optional ByVal Method As Object = Nothing, Optional ByVal HeaderInfo As Object = Nothing)
            Application.Followed.Add(Address)
        End Sub
    End Class

End Namespace
