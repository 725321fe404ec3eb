Partial Public Class frmAutoPaste

    ''' <summary>
    ''' Lists the active Word document's paragraph and character styles in cobFindStyle, ordered by
    ''' priority, when the dialog is first displayed, and enables ckb7 only if a special style is
    ''' among them. Check boxes and the graph option switch the related controls on and off. Closing
    ''' or Cancel only hides the form, so the instance and its settings are kept.
    ''' </summary>
    Dim g_app As Microsoft.Office.Interop.Word.Application
    Dim g_oRibbon As pridetoRibbon
    Private Class StyleItem
        Public Property StyleName As String
        Public Property Seq As Integer
    End Class

    ''' <summary>
    ''' Styles from the last GenList run, sorted ascending by Priority.
    ''' </summary>
    Private lst As List(Of StyleItem)
    Private CanEdit As Boolean

    Public Sub New()
        InitializeComponent()
        AddHandler btnOK.Click, AddressOf btnOK_Click
    End Sub

    Private Sub GenList()
        Try
            lst = New List(Of StyleItem)

            For Each s As Microsoft.Office.Interop.Word.Style In g_app.ActiveDocument.Styles
                ' Type values 1 and 2 are Word's paragraph and character styles, so table and list
                ' styles are skipped.
                If s.Type < 3 Then
                    Dim a = New StyleItem
                    a.StyleName = s.NameLocal
                    a.Seq = s.Priority
                    lst.Add(a)
                End If

            Next

            ' LINQ ordering is stable, so styles with equal priority keep their document order.
            lst = (From l In lst Order By l.Seq).ToList()

            cobFindStyle.Items.Clear()
            For Each a In lst
                cobFindStyle.Items.Add(a.StyleName)

                If a.StyleName = special_code Or a.StyleName = romanNumber_special_code Then
                    CanEdit = True
                End If
            Next
            cobFindStyle.Text = "ABC 未经编号的纯文本"
            ckb7.Enabled = CanEdit

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Log_Title)
        End Try
    End Sub
    Private Sub optGraph_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optGraph.CheckedChanged
        ' Replaces whatever GenList set from CanEdit.
        Me.ckb7.Enabled = optGraph.Checked
    End Sub

    Private Sub CommandButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Hide()
    End Sub

    Private Sub btnCancel_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the close keeps the form alive for the next showing.
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub frmAutoPaste_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub ckb6_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ckb6.CheckedChanged
        Me.cobHyper.Enabled = Me.ckb6.Checked
    End Sub

    Private Sub ckb5_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ckb5.CheckedChanged
        If ckb5.Checked Then
            Me.cobFindStyle.Enabled = True
        Else
            Me.cobFindStyle.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Shown fires only on the first display, so the style list is not rebuilt later.
    ''' </summary>
    Private Sub frmAutoPaste_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        GenList()
    End Sub
End Class
