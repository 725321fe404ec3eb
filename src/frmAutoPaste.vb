Partial Public Class frmAutoPaste

    ''' <summary>
    ''' Lists the active Word document's paragraph and character styles in cobFindStyle, ordered by
    ''' priority, when the dialog is first displayed, and enables ckb7 only if a special style is
    ''' among them. Check boxes and the graph option switch the related controls on and off.
    ''' Closing by the user or Cancel only hides the form, so the instance and its settings are kept.
    ''' </summary>
    Dim g_app As Microsoft.Office.Interop.Word.Application = Globals.ThisAddIn.Application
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

    ''' <summary>Names of the numbering styles the special numbering (ckb7) applies.</summary>
    Private Const special_code As String = "special_code"
    Private Const romanNumber_special_code As String = "romanNumber_special_code"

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
                If s.Type < Microsoft.Office.Interop.Word.WdStyleType.wdStyleTypeTable Then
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
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
        End Try
    End Sub
    Private Sub optGraph_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optGraph.CheckedChanged
        ' Replaces whatever GenList set from CanEdit.
        Me.ckb7.Enabled = optGraph.Checked
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Hide()
    End Sub

    Private Sub frmAutoPaste_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the user's close keeps the form alive for the next showing; Windows shutting
        ' down or the application exiting still closes it. A modal showing ends without this, since
        ' closing a modal form only hides it (under Mono, hiding it here left Word's window disabled).
        If e.CloseReason <> System.Windows.Forms.CloseReason.UserClosing OrElse Me.Modal Then Exit Sub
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

    ''' <summary>
    ''' Pastes the clipboard at the selection, as it is or as a picture, then applies the ticked
    ''' options to what was pasted, as one undo step; the bar moves a step for the paste and one for
    ''' each option. ckb1 clears the formatting, ckb2 removes empty paragraphs, ckb3 removes extra
    ''' spaces, ckb4 indents first lines by two characters, ckb5 applies the style chosen in
    ''' cobFindStyle, ckb6 treats hyperlinks as cobHyper says (keep, plain text, delete with their
    ''' text) and ckb7 applies the special numbering style.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim undo As Microsoft.Office.Interop.Word.UndoRecord = g_app.UndoRecord
        Try
            undo.StartCustomRecord(Me.Text)
            Dim rng As Microsoft.Office.Interop.Word.Range = g_app.Selection.Range
            If optGraph.Checked Then
                rng.PasteSpecial(DataType:=Microsoft.Office.Interop.Word.WdPasteDataType.wdPasteEnhancedMetafile)
            Else
                rng.Paste()
            End If
            pgb1.PerformStep()
            If ckb1.Checked Then
                rng.Font.Reset()
                rng.ParagraphFormat.Reset()
            End If
            pgb1.PerformStep()
            If ckb2.Checked Then pridetoRibbon.ReplaceAllIn(rng, "^13{2,}", "^p", True)
            pgb1.PerformStep()
            If ckb3.Checked Then
                pridetoRibbon.ReplaceAllIn(rng, "[ 　]{2,}", " ", True)
                pridetoRibbon.ReplaceAllIn(rng, "(^13)[ 　]", "\1", True)
            End If
            pgb1.PerformStep()
            If ckb4.Checked Then rng.ParagraphFormat.CharacterUnitFirstLineIndent = 2
            pgb1.PerformStep()
            If ckb5.Checked AndAlso cobFindStyle.Text <> "" Then rng.Style = cobFindStyle.Text
            pgb1.PerformStep()
            If ckb6.Checked AndAlso cobHyper.SelectedIndex > 0 Then
                For Each h As Microsoft.Office.Interop.Word.Hyperlink In rng.Hyperlinks.Cast(Of Microsoft.Office.Interop.Word.Hyperlink)().ToList()
                    Dim linkText As Microsoft.Office.Interop.Word.Range = h.Range
                    h.Delete()
                    If cobHyper.SelectedIndex = 2 Then linkText.Delete()
                Next
            End If
            pgb1.PerformStep()
            If ckb7.Checked Then
                Dim special As StyleItem = lst.FirstOrDefault(Function(a) a.StyleName = special_code Or a.StyleName = romanNumber_special_code)
                If special IsNot Nothing Then rng.Style = special.StyleName
            End If
            pgb1.PerformStep()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
        Finally
            undo.EndCustomRecord()
        End Try
    End Sub
End Class
