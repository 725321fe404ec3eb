Imports System.Windows.Forms

Namespace CXListView

    ''' <summary>
    ''' The list view of the merge dialog. It is owner-drawn so that rows and headers keep the
    ''' system look: each part is drawn the default way.
    ''' </summary>
    Public Class CXListView
        Inherits ListView

        Protected Overrides Sub OnDrawColumnHeader(ByVal e As DrawListViewColumnHeaderEventArgs)
            e.DrawDefault = True
            MyBase.OnDrawColumnHeader(e)
        End Sub

        Protected Overrides Sub OnDrawItem(ByVal e As DrawListViewItemEventArgs)
            e.DrawDefault = True
            MyBase.OnDrawItem(e)
        End Sub

        Protected Overrides Sub OnDrawSubItem(ByVal e As DrawListViewSubItemEventArgs)
            e.DrawDefault = True
            MyBase.OnDrawSubItem(e)
        End Sub

    End Class

End Namespace
