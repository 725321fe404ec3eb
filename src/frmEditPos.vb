Imports Microsoft.Office.Interop
Imports PowerToolCenter.ModAPI
Imports PowerToolCenter.Go2WordDoc
Imports PowerToolCenter.Go2WordApp
Imports PowerToolCenter.ModExcel
Imports PowerToolCenter.ModItem


''' <summary>
''' Fills the list box from the active Word document's bookmarks each time the dialog appears,
''' keeping names that pass a fixed-string test and dropping their first five characters. Any
''' failure while reading leaves the list empty or partly filled. Enter and Esc both trigger the
''' exit button.
''' </summary>
Public Class frmEditPos

    Sub LoadBookmark()

        Try

            ' Clearing first keeps entries from piling up if the list is reloaded.
            lstEditPos.Items.Clear()
            Dim OldDoc As Word.Document
            OldDoc = ActiveDocument
            Dim bkm As Word.Bookmark
            Dim bkmName As String

            For Each bkm In OldDoc.Bookmarks

                ' The length test runs first so Substring(0, 5) cannot throw on shorter names.
                If bkm.Name.Length >= 5 AndAlso bkm.Name.Substring(0, 5) = "prideto_" Then
                    bkmName = bkm.Name.Substring(5)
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

    Private Sub lstEditPos_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstEditPos.DoubleClick

    End Sub

    Private Sub lstEditPos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstEditPos.SelectedIndexChanged

    End Sub


End Class
