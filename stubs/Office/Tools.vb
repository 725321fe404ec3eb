' Stand-in for the VSTO runtime (Microsoft.Office.Tools): custom task panes kept per Word window.
' There is no Office window to dock them into; each pane remembers its settings.
Imports System.Windows.Forms
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Tools

    Partial Public Class CustomTaskPane
        Public Property Title As String
        Public Property Control As UserControl
        Public Property Window As Object
        Public Property Visible As Boolean
        Public Property Width As Integer
        Public Property DockPosition As MsoCTPDockPosition
        Public Property DockPositionRestrict As MsoCTPDockPositionRestrict
    End Class

    Partial Public Class CustomTaskPaneCollection
        Inherits System.Collections.ObjectModel.Collection(Of CustomTaskPane)

        Public Overloads Function Add(ByVal control As UserControl, ByVal title As String, ByVal window As Object) As CustomTaskPane
            Dim pane As New CustomTaskPane With {.Control = control, .Title = title, .Window = window}
            MyBase.Add(pane)
            Return pane
        End Function
    End Class

End Namespace

Namespace Microsoft.Office.Tools.Word
End Namespace

Namespace Microsoft.Office.Tools.Ribbon
End Namespace
