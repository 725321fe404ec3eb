' Stand-in for Word (Microsoft.Office.Interop.Word): a floating shape's anchor stands in the text like
' a drawing in its paragraph, so text inserted where it stands goes before it.

Namespace Microsoft.Office.Interop.Word

    Partial Public Class Range
        Friend Anchored As Boolean
    End Class

End Namespace
