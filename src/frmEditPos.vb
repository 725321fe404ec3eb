Imports Microsoft.Office.Interop


''' <summary>
''' Fills the list box from the active Word document's bookmarks each time the dialog appears,
''' keeping the names the add-bookmark job gives and dropping their common start. Any
''' failure while reading leaves the list empty or partly filled. Enter and Esc both trigger the
''' exit button.
''' </summary>
Public Class frmEditPos

    ''' <summary>The start of every name the add-bookmark job gives.</summary>
    Private Const BookmarkHead As String = "编辑位置书签"

    Sub LoadBookmark()

        Try

            ' Clearing first keeps entries from piling up if the list is reloaded.
            lstEditPos.Items.Clear()
            Dim doc As Word.Document
            doc = Globals.ThisAddIn.Application.ActiveDocument
            Dim bkm As Word.Bookmark
            Dim bkmName As String

            For Each bkm In doc.Bookmarks

                ' The length test runs first so Substring cannot throw on shorter names.
                If bkm.Name.Length >= BookmarkHead.Length AndAlso bkm.Name.Substring(0, BookmarkHead.Length) = BookmarkHead Then
                    bkmName = bkm.Name.Substring(BookmarkHead.Length)
                    lstEditPos.Items.Add(bkmName)
                End If

            Next

        Catch ex As Exception

        End Try

    End Sub

    Private Sub frmEditPos_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        LoadBookmark()
    End Sub


    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Selects the double-clicked bookmark's place in the document.
    ''' </summary>
    Private Sub lstEditPos_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstEditPos.DoubleClick
        If lstEditPos.SelectedItem Is Nothing Then Exit Sub
        Globals.ThisAddIn.Application.ActiveDocument.Bookmarks(BookmarkHead & lstEditPos.SelectedItem).Select()
    End Sub

    Private Sub btnClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearAll.Click
        DeleteBookmarks(lstEditPos.Items)
    End Sub

    Private Sub btnClearSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearSelection.Click
        DeleteBookmarks(lstEditPos.SelectedItems)
    End Sub

    ''' <summary>
    ''' Deletes the named bookmarks (their text stays) and lists what is left.
    ''' </summary>
    Private Sub DeleteBookmarks(ByVal names As IEnumerable)
        Dim doc As Word.Document = Globals.ThisAddIn.Application.ActiveDocument
        For Each bkmName As String In names
            If doc.Bookmarks.Exists(BookmarkHead & bkmName) Then doc.Bookmarks(BookmarkHead & bkmName).Delete()
        Next
        LoadBookmark()
    End Sub

    Private Sub lstEditPos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstEditPos.SelectedIndexChanged

    End Sub


End Class
