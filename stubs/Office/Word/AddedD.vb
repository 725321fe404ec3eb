' Stand-in for Word (Microsoft.Office.Interop.Word): members the calendar, bookmark and encryption
' jobs call beyond the other files. _Document is the document interface through which a caller
' closes a document without the name clash of the Close event.

Namespace Microsoft.Office.Interop.Word

    Public Interface _Document
        Sub Close(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal OriginalFormat As Object = Nothing, Optional ByVal RouteDocument As Object = Nothing)
    End Interface

    Partial Public Class Document
        Implements _Document

        Private Sub CloseThroughInterface(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal OriginalFormat As Object = Nothing, Optional ByVal RouteDocument As Object = Nothing) Implements _Document.Close
            Close(SaveChanges, OriginalFormat, RouteDocument)
        End Sub
    End Class

End Namespace
