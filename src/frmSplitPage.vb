Public Class frmSplitPage
    ''' <summary>
    ''' 0 - 所在页面, 1 - 指定范围
    ''' </summary>
    Public Property SplitType As Integer
        Get
            ' Any state other than the current-page button reads as 1, so the selection option
            ' also reports 1.
            Return If(Me.rbtnSplitCurrent.Checked, 0, 1)
        End Get
        Set(value As Integer)
            ' Only 0 picks the current-page option; every other value checks the page-number
            ' option.
            If value = 0 Then
                Me.rbtnSplitCurrent.Checked = True
            Else
                Me.rbtnSplitPageNum.Checked = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set before InitializeComponent so the Word application is available to any handler raised
    ''' while the form is built.
    ''' </summary>
    Private m_App As Microsoft.Office.Interop.Word.Application

    ''' <summary>
    ''' This build is not the enterprise edition.
    ''' </summary>
    Private Const IS_ENTERPRISE As Boolean = False

    Public Sub New()
        Me.m_App = Globals.ThisAddIn.Application
        '
        ' Required for Windows Form Designer support
        '
        Me.InitializeComponent()

        '
        ' Add any initialization after the InitializeComponent() call.
        '
    End Sub

    Private Sub rbtnSplitPageNum_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnSplitPageNum.CheckedChanged
        ' This handler is bound to the page-number button, whose CheckedChanged fires both when it
        ' is checked and when it is unchecked. The box is therefore disabled as soon as another
        ' option is chosen.
        Me.txtPageNum.Enabled = Me.rbtnSplitPageNum.Checked
    End Sub

    ''' <summary>
    ''' Produces one new document per request: a numbered page or range typed into the box, the page
    ''' holding the caret, or the current selection. Each new document is filled by copying a range
    ''' of the source to the clipboard and pasting it. Screen updating is off for the whole run;
    ''' every path that leaves the method restores it.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim wdrng As Microsoft.Office.Interop.Word.Range = Nothing, wdrng_start As Microsoft.Office.Interop.Word.Range = Nothing
        Dim pagenum As Integer
        Dim obj As Microsoft.Office.Interop.Word.Document
        ' The source document is captured once, before any Documents.Add. All later reads go
        ' through doc, because each new document becomes the active one.
        Dim doc As Microsoft.Office.Interop.Word.Document = Me.m_App.ActiveDocument
        Dim startpos As Integer
        Dim endpos As Integer
        Dim wdrng_copy As Microsoft.Office.Interop.Word.Range
        ' Hides the caret jumps made by the GoTo calls below; the copy-failure exits and the final
        ' line turn updating back on.
        Me.m_App.ScreenUpdating = False

        startpos = doc.ActiveWindow.Selection.Start
        endpos = doc.ActiveWindow.Selection.End
        Try
            ' If the page-count property cannot be parsed, the exception goes to the outer Catch
            ' and no document is created.
            pagenum = Integer.Parse(CStr(doc.BuiltInDocumentProperties(Microsoft.Office.Interop.Word.WdBuiltInProperty.wdPropertyPages).Value))
            If Me.rbtnSplitPageNum.Checked Then
                Dim s As String = Me.txtPageNum.Text
                ' An empty box creates no documents, but the form is still hidden at the end.
                If s <> "" Then
                    doc.Activate()
                    ' "1,3-5" splits into "1" and "3-5". Each segment is handled on its own, in
                    ' the order typed.
                    Dim strs() As String = s.Split(","c)
                    Dim i As Integer

                    For i = 0 To strs.Length - 1
                        s = strs(i)
                        ' A segment with a dash is a range. A segment such as "3-5-7" splits into
                        ' three parts and is skipped without a message.
                        If s.IndexOf("-") >= 0 Then
                            Dim substrs() As String = s.Split("-"c)
                            If substrs.Length = 2 Then
                                ' GoTo moves the source selection to the start of the first page
                                ' of the range and returns that position; the page is given by
                                ' name as the typed text.
                                wdrng_start = doc.ActiveWindow.Selection.GoTo(What:=Microsoft.Office.Interop.Word.WdGoToItem.wdGoToPage, Which:=Microsoft.Office.Interop.Word.WdGoToDirection.wdGoToNext, Name:=substrs(0))
                                ' Jumps to the page after the range end, so "3-5" targets page 6.
                                ' The copy then runs from the start of page 3 to one character
                                ' before page 6. A non-numeric end part makes Integer.Parse throw,
                                ' which ends the loop in the outer Catch; documents already made
                                ' for earlier segments stay open.
                                wdrng = doc.ActiveWindow.Selection.GoTo(What:=Microsoft.Office.Interop.Word.WdGoToItem.wdGoToPage, Which:=Microsoft.Office.Interop.Word.WdGoToDirection.wdGoToNext, Name:=(Integer.Parse(substrs(1)) + 1).ToString())
                                If Integer.Parse(substrs(1)) >= pagenum Then
                                    ' There is no page after the last one, so the jump lands on the
                                    ' last page's start; the copy runs to the end of the story.
                                    wdrng_copy = doc.Range(wdrng_start.Start, doc.Content.End - 1)
                                ElseIf (wdrng_start.Start < wdrng.Start) Then
                                    wdrng_copy = doc.Range(wdrng_start.Start, wdrng.Start - 1)
                                Else
                                    ' Used when the second jump did not land past the first. The
                                    ' copy then ends at the end of the range returned by that jump
                                    ' instead.
                                    wdrng_copy = doc.Range(wdrng_start.Start, wdrng.End)
                                End If
                                Try
                                    wdrng_copy.Copy()
                                Catch ex As Exception
                                    ' The {page} placeholder is filled with the segment text as
                                    ' typed, e.g. "3-5". The method returns without hiding the
                                    ' form and without handling later segments.
                                    MsgBox(AddinCommon.CommonModule.GetLocalizedResource("MSG_SPLIT_COPY_FAIL").Replace("{page}", s), MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
                                    Me.m_App.ScreenUpdating = True
                                    Exit Sub
                                End Try

                                ' The new document opens its own window, which later lines reach
                                ' through obj.ActiveWindow.
                                obj = Me.m_App.Documents.Add
                                If Me.chbKeepPageSetup.Checked Then
                                    ' Each page setup property is copied in its own Try. A value
                                    ' the new document rejects keeps its default, and the
                                    ' remaining properties are still copied.
                                    With obj.PageSetup
                                        Try
                                            .Orientation = doc.PageSetup.Orientation
                                        Catch ex As Exception
                                        End Try
                                        Try
                                            .TopMargin = doc.PageSetup.TopMargin
                                        Catch ex As Exception
                                        End Try

                                        Try
                                            .BottomMargin = doc.PageSetup.BottomMargin
                                        Catch ex As Exception
                                        End Try
                                        Try
                                            .LeftMargin = doc.PageSetup.LeftMargin
                                        Catch ex As Exception
                                        End Try
                                        Try
                                            .RightMargin = doc.PageSetup.RightMargin
                                        Catch ex As Exception
                                        End Try
                                        Try
                                            .Gutter = doc.PageSetup.Gutter
                                        Catch ex As Exception
                                        End Try
                                        Try
                                            .HeaderDistance = doc.PageSetup.HeaderDistance
                                        Catch ex As Exception
                                        End Try
                                        Try
                                            .FooterDistance = doc.PageSetup.FooterDistance
                                        Catch ex As Exception
                                        End Try
                                        Try
                                            .PageWidth = doc.PageSetup.PageWidth
                                        Catch ex As Exception
                                        End Try
                                        Try
                                            .PageHeight = doc.PageSetup.PageHeight
                                        Catch ex As Exception
                                        End Try
                                        Try
                                            .GutterPos = doc.PageSetup.GutterPos
                                        Catch ex As Exception
                                        End Try
                                        Try
                                            .LayoutMode = doc.PageSetup.LayoutMode
                                        Catch ex As Exception
                                        End Try
                                    End With
                                End If

                                ' Copies the view state of the source window so the pasted content
                                ' shows the same hidden text, formatting marks, view type and page
                                ' boundaries.
                                With obj.ActiveWindow
                                    .View.ShowHiddenText = doc.ActiveWindow.View.ShowHiddenText
                                    .View.ShowAll = doc.ActiveWindow.View.ShowAll
                                    .View.Type = doc.ActiveWindow.View.Type
                                    .ActivePane.View.DisplayPageBoundaries = doc.ActiveWindow.ActivePane.View.DisplayPageBoundaries
                                    .View.DisplayPageBoundaries = doc.ActiveWindow.View.DisplayPageBoundaries
                                End With

                                ' The proofing display flags are per document, so they are copied
                                ' from the source document rather than from a window.
                                With obj
                                    .ShowGrammaticalErrors = doc.ShowGrammaticalErrors
                                    .ShowSpellingErrors = doc.ShowSpellingErrors
                                End With
                                ' Pastes the clipboard at the caret of the new, empty document.
                                ' EndKey then leaves the caret after the pasted content.
                                obj.ActiveWindow.Selection.PasteAndFormat(Microsoft.Office.Interop.Word.WdRecoveryType.wdPasteDefault)
                                obj.ActiveWindow.Selection.EndKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)

                                ' Brings the new document to the front. The next segment still
                                ' works on the source, because its GoTo calls go through
                                ' doc.ActiveWindow.
                                obj.Activate()
                            End If
                        Else
                            ' Single page: "7" copies from the start of page 7 up to the start of
                            ' page 8.
                            wdrng_start = doc.ActiveWindow.Selection.GoTo(What:=Microsoft.Office.Interop.Word.WdGoToItem.wdGoToPage, Which:=Microsoft.Office.Interop.Word.WdGoToDirection.wdGoToNext, Name:=s)
                            ' Integer.Parse throws for an empty or non-numeric segment, e.g. from
                            ' "1,,2". The outer Catch then shows the message and stops the loop.
                            wdrng = doc.ActiveWindow.Selection.GoTo(What:=Microsoft.Office.Interop.Word.WdGoToItem.wdGoToPage, Which:=Microsoft.Office.Interop.Word.WdGoToDirection.wdGoToNext, Name:=(Integer.Parse(s) + 1).ToString())
                            ' Same end rule as the range case: the last page runs to the end of
                            ' the story; else stop one character short of the next page when it
                            ' lies further on, else use the end of the range returned for it.
                            If Integer.Parse(s) >= pagenum Then
                                wdrng_copy = doc.Range(wdrng_start.Start, doc.Content.End - 1)
                            ElseIf (wdrng_start.Start < wdrng.Start) Then
                                wdrng_copy = doc.Range(wdrng_start.Start, wdrng.Start - 1)
                            Else
                                wdrng_copy = doc.Range(wdrng_start.Start, wdrng.End)
                            End If
                            Try
                                wdrng_copy.Copy()
                            Catch ex As Exception
                                ' Here {page} receives the single page number as typed.
                                MsgBox(AddinCommon.CommonModule.GetLocalizedResource("MSG_SPLIT_COPY_FAIL").Replace("{page}", s), MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
                                Me.m_App.ScreenUpdating = True
                                Exit Sub
                            End Try

                            obj = Me.m_App.Documents.Add
                            If Me.chbKeepPageSetup.Checked Then
                                With obj.PageSetup
                                    ' Same per-property copy as the range case, so one rejected
                                    ' value does not block the others.
                                    Try
                                        .Orientation = doc.PageSetup.Orientation
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        .TopMargin = doc.PageSetup.TopMargin
                                    Catch ex As Exception
                                    End Try

                                    Try
                                        .BottomMargin = doc.PageSetup.BottomMargin
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        .LeftMargin = doc.PageSetup.LeftMargin
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        .RightMargin = doc.PageSetup.RightMargin
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        .Gutter = doc.PageSetup.Gutter
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        .HeaderDistance = doc.PageSetup.HeaderDistance
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        .FooterDistance = doc.PageSetup.FooterDistance
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        .PageWidth = doc.PageSetup.PageWidth
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        .PageHeight = doc.PageSetup.PageHeight
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        .GutterPos = doc.PageSetup.GutterPos
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        .LayoutMode = doc.PageSetup.LayoutMode
                                    Catch ex As Exception
                                    End Try
                                End With
                            End If


                            ' View settings follow the source window, as in the range case.
                            With obj.ActiveWindow
                                .View.ShowHiddenText = doc.ActiveWindow.View.ShowHiddenText
                                .View.ShowAll = doc.ActiveWindow.View.ShowAll
                                .View.Type = doc.ActiveWindow.View.Type
                                .ActivePane.View.DisplayPageBoundaries = doc.ActiveWindow.ActivePane.View.DisplayPageBoundaries
                                .View.DisplayPageBoundaries = doc.ActiveWindow.View.DisplayPageBoundaries
                            End With

                            With obj
                                .ShowGrammaticalErrors = doc.ShowGrammaticalErrors
                                .ShowSpellingErrors = doc.ShowSpellingErrors
                            End With
                            ' Pastes into the new document and moves its caret to the end of the
                            ' story.
                            obj.ActiveWindow.Selection.PasteAndFormat(Microsoft.Office.Interop.Word.WdRecoveryType.wdPasteDefault)
                            obj.ActiveWindow.Selection.EndKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)

                            ' The new document is brought to the front, while the loop keeps
                            ' reading pages from doc.
                            obj.Activate()
                        End If
                    Next
                End If
            Else

                If Me.rbtnSplitCurrent.Checked Then

                    ' The source window is activated first, because the focused form's own
                    ' activation can leave another document in front.
                    doc.ActiveWindow.Activate()
                    ' Page number of the active end of the selection, counted from the start of
                    ' the document.
                    Dim pageindex As Integer = doc.ActiveWindow.Selection.Information(Microsoft.Office.Interop.Word.WdInformation.wdActiveEndPageNumber)
                    If pageindex = 1 Then
                        ' On page 1 there is no earlier page, so a single backward jump lands at
                        ' the start of page 1.
                        wdrng_start = doc.ActiveWindow.Selection.GoTo(What:=Microsoft.Office.Interop.Word.WdGoToItem.wdGoToPage, Which:=Microsoft.Office.Interop.Word.WdGoToDirection.wdGoToPrevious, Count:=1)
                    Else
                        ' Back one page, then forward one, to land at the start of the current
                        ' page. With the caret on page 4, the first jump reaches page 3 and the
                        ' second returns to the start of page 4.
                        doc.ActiveWindow.Selection.GoTo(What:=Microsoft.Office.Interop.Word.WdGoToItem.wdGoToPage, Which:=Microsoft.Office.Interop.Word.WdGoToDirection.wdGoToPrevious, Count:=1)
                        wdrng_start = doc.ActiveWindow.Selection.GoTo(What:=Microsoft.Office.Interop.Word.WdGoToItem.wdGoToPage, Which:=Microsoft.Office.Interop.Word.WdGoToDirection.wdGoToNext, Count:=1)
                    End If

                    ' Continuing the example, this jump moves to the start of page 5, which bounds
                    ' the copy.
                    wdrng = doc.ActiveWindow.Selection.GoTo(What:=Microsoft.Office.Interop.Word.WdGoToItem.wdGoToPage, Which:=Microsoft.Office.Interop.Word.WdGoToDirection.wdGoToNext, Count:=1)
                    ' Normal case: copy from the start of page 4 to one character before page 5.
                    If wdrng_start.Start < wdrng.Start Then
                        wdrng_copy = doc.Range(wdrng_start.Start, wdrng.Start - 1)
                    Else
                        If wdrng_start.Start = wdrng.End Then    '最后1页
                            ' The end of the copy is found by moving the source caret to the end
                            ' of the story; the source selection is left there afterwards.
                            doc.ActiveWindow.Selection.EndKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
                            wdrng_copy = doc.Range(wdrng_start.Start, doc.ActiveWindow.Selection.End)
                        Else
                            ' Reached when the forward jump landed at or before the page start
                            ' without equalling its end. The copy ends at the end of that returned
                            ' range.
                            wdrng_copy = doc.Range(wdrng_start.Start, wdrng.End)
                        End If

                    End If
                    ' Not wrapped in its own Try, so a failure here goes straight to the outer
                    ' Catch and no document is created.
                    wdrng_copy.Copy()

                    obj = Me.m_App.Documents.Add
                    If Me.chbKeepPageSetup.Checked Then
                        ' Page setup copy with the same one-Try-per-property rule as the
                        ' numbered-page paths.
                        With obj.PageSetup
                            Try
                                .Orientation = doc.PageSetup.Orientation
                            Catch ex As Exception
                            End Try
                            Try
                                .TopMargin = doc.PageSetup.TopMargin
                            Catch ex As Exception
                            End Try

                            Try
                                .BottomMargin = doc.PageSetup.BottomMargin
                            Catch ex As Exception
                            End Try
                            Try
                                .LeftMargin = doc.PageSetup.LeftMargin
                            Catch ex As Exception
                            End Try
                            Try
                                .RightMargin = doc.PageSetup.RightMargin
                            Catch ex As Exception
                            End Try
                            Try
                                .Gutter = doc.PageSetup.Gutter
                            Catch ex As Exception
                            End Try
                            Try
                                .HeaderDistance = doc.PageSetup.HeaderDistance
                            Catch ex As Exception
                            End Try
                            Try
                                .FooterDistance = doc.PageSetup.FooterDistance
                            Catch ex As Exception
                            End Try
                            Try
                                .PageWidth = doc.PageSetup.PageWidth
                            Catch ex As Exception
                            End Try
                            Try
                                .PageHeight = doc.PageSetup.PageHeight
                            Catch ex As Exception
                            End Try
                            Try
                                .GutterPos = doc.PageSetup.GutterPos
                            Catch ex As Exception
                            End Try
                            Try
                                .LayoutMode = doc.PageSetup.LayoutMode
                            Catch ex As Exception
                            End Try
                        End With
                    End If

                    ' Mirrors the source window's view settings onto the new window.
                    With obj.ActiveWindow
                        .View.ShowHiddenText = doc.ActiveWindow.View.ShowHiddenText
                        .View.ShowAll = doc.ActiveWindow.View.ShowAll
                        .View.Type = doc.ActiveWindow.View.Type
                        .ActivePane.View.DisplayPageBoundaries = doc.ActiveWindow.ActivePane.View.DisplayPageBoundaries
                        .View.DisplayPageBoundaries = doc.ActiveWindow.View.DisplayPageBoundaries
                    End With

                    With obj
                        .ShowGrammaticalErrors = doc.ShowGrammaticalErrors
                        .ShowSpellingErrors = doc.ShowSpellingErrors
                    End With
                    ' Pastes the current page and leaves the new document's caret at its end.
                    obj.ActiveWindow.Selection.PasteAndFormat(Microsoft.Office.Interop.Word.WdRecoveryType.wdPasteDefault)
                    obj.ActiveWindow.Selection.EndKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)

                    ' Brings the new document to the front.
                    obj.Activate()
                Else
                    ' Selection mode copies exactly the current selection of the source window,
                    ' whatever pages it spans.
                    doc.ActiveWindow.Activate()
                    Dim pageindex As Integer = doc.ActiveWindow.Selection.Information(Microsoft.Office.Interop.Word.WdInformation.wdActiveEndPageNumber)
                    ' The range is taken as-is. An empty selection is still copied and pasted.
                    wdrng_copy = doc.ActiveWindow.Selection.Range

                    wdrng_copy.Copy()

                    obj = Me.m_App.Documents.Add
                    If Me.chbKeepPageSetup.Checked Then
                        ' Optional page setup copy, each property guarded separately.
                        With obj.PageSetup
                            Try
                                .Orientation = doc.PageSetup.Orientation
                            Catch ex As Exception
                            End Try
                            Try
                                .TopMargin = doc.PageSetup.TopMargin
                            Catch ex As Exception
                            End Try

                            Try
                                .BottomMargin = doc.PageSetup.BottomMargin
                            Catch ex As Exception
                            End Try
                            Try
                                .LeftMargin = doc.PageSetup.LeftMargin
                            Catch ex As Exception
                            End Try
                            Try
                                .RightMargin = doc.PageSetup.RightMargin
                            Catch ex As Exception
                            End Try
                            Try
                                .Gutter = doc.PageSetup.Gutter
                            Catch ex As Exception
                            End Try
                            Try
                                .HeaderDistance = doc.PageSetup.HeaderDistance
                            Catch ex As Exception
                            End Try
                            Try
                                .FooterDistance = doc.PageSetup.FooterDistance
                            Catch ex As Exception
                            End Try
                            Try
                                .PageWidth = doc.PageSetup.PageWidth
                            Catch ex As Exception
                            End Try
                            Try
                                .PageHeight = doc.PageSetup.PageHeight
                            Catch ex As Exception
                            End Try
                            Try
                                .GutterPos = doc.PageSetup.GutterPos
                            Catch ex As Exception
                            End Try
                            Try
                                .LayoutMode = doc.PageSetup.LayoutMode
                            Catch ex As Exception
                            End Try
                        End With
                    End If

                    ' Same view settings as in the other modes.
                    With obj.ActiveWindow
                        .View.ShowHiddenText = doc.ActiveWindow.View.ShowHiddenText
                        .View.ShowAll = doc.ActiveWindow.View.ShowAll
                        .View.Type = doc.ActiveWindow.View.Type
                        .ActivePane.View.DisplayPageBoundaries = doc.ActiveWindow.ActivePane.View.DisplayPageBoundaries
                        .View.DisplayPageBoundaries = doc.ActiveWindow.View.DisplayPageBoundaries
                    End With

                    With obj
                        .ShowGrammaticalErrors = doc.ShowGrammaticalErrors
                        .ShowSpellingErrors = doc.ShowSpellingErrors
                    End With
                    obj.ActiveWindow.Selection.PasteAndFormat(Microsoft.Office.Interop.Word.WdRecoveryType.wdPasteDefault)
                    ' Unlike the page modes, the caret in the new document goes back to the start.
                    obj.ActiveWindow.Selection.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)

                    ' Brings the new document to the front.
                    obj.Activate()

                End If

            End If
        Catch ex As Exception
            ' Any unhandled failure from the modes above is reported with its raw message.
            ' Documents already created stay open.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
        End Try
        ' Also reached after the outer Catch. The form is hidden rather than closed, so the same
        ' instance keeps its settings between uses.
        Me.m_App.ScreenUpdating = True
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' The designer also sets this button's DialogResult to Cancel, so either mechanism ends
        ' the dialog.
        Me.Close()
    End Sub

    Private Sub CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnSplitSelected.CheckedChanged

    End Sub

    Private Sub frmSplitPage_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Only enterprise builds preset the options and the page box. Other builds keep whatever
        ' the user chose last.
        If IS_ENTERPRISE = False Then
            Exit Sub
        End If
        '如果所选范围为文档结尾回车，就默认选择所选范围
        Dim wdrng As Microsoft.Office.Interop.Word.Range
        Dim doc As Microsoft.Office.Interop.Word.Document = Me.m_App.ActiveDocument()
        wdrng = doc.ActiveWindow.Selection.Range
        ' This runs every time the form gains focus, so an option the user picked is overwritten
        ' whenever the form is reactivated.
        If wdrng.Text Is Nothing AndAlso wdrng.Characters.Count = 1 Then
            Me.rbtnSplitSelected.Checked = True
        Else
            Me.rbtnSplitCurrent.Checked = True
        End If

        ' Adjusted page number, i.e. the number as it would be printed under the document's page
        ' numbering, unlike the plain count used in btnOK_Click.
        Dim pageindex As Integer = doc.ActiveWindow.Selection.Information(Microsoft.Office.Interop.Word.WdInformation.wdActiveEndAdjustedPageNumber)
        Dim startpos As Integer
        Dim endpos As Integer

        ' The selection is saved here because the GoTo calls below move it. It is put back at the
        ' end even if they fail.
        startpos = doc.ActiveWindow.Selection.Start
        endpos = doc.ActiveWindow.Selection.End
        Try
            If pageindex = 1 Then
                ' Same two-step jump as in btnOK_Click, leaving the selection at the start of the
                ' caret's page.
                wdrng = doc.ActiveWindow.Selection.GoTo(What:=Microsoft.Office.Interop.Word.WdGoToItem.wdGoToPage, Which:=Microsoft.Office.Interop.Word.WdGoToDirection.wdGoToPrevious, Count:=1)
            Else
                doc.ActiveWindow.Selection.GoTo(What:=Microsoft.Office.Interop.Word.WdGoToItem.wdGoToPage, Which:=Microsoft.Office.Interop.Word.WdGoToDirection.wdGoToPrevious, Count:=1)
                wdrng = doc.ActiveWindow.Selection.GoTo(What:=Microsoft.Office.Interop.Word.WdGoToItem.wdGoToPage, Which:=Microsoft.Office.Interop.Word.WdGoToDirection.wdGoToNext, Count:=1)
            End If

            Dim d As Integer
            Try
                ' Difference between the caret's page number and the number at the start of that
                ' page. With the caret on page 4 and that page's start also on page 4, d is 0.
                d = pageindex - doc.ActiveWindow.Selection.Information(Microsoft.Office.Interop.Word.WdInformation.wdActiveEndAdjustedPageNumber)
            Catch ex As Exception
                ' If the page number cannot be read at the new position, the range collapses to
                ' the caret's own page.
                d = 0
            End Try

            ' With pageindex 4 and d 0 the box gets "4-4", which btnOK_Click handles as a range
            ' through its dash branch.
            Me.txtPageNum.Text = (pageindex - d) & "-" & pageindex
        Catch ex As Exception
        End Try

        ' Restores the user's original selection, so the jumps above leave no visible trace.
        doc.ActiveWindow.Selection.SetRange(startpos, endpos)
    End Sub

    Private Sub frmSplitPage_Shown(sender As Object, e As EventArgs) Handles Me.Shown

    End Sub

    Private Sub btnPath1_Click(sender As Object, e As EventArgs) Handles btnPath1.Click
        ' Uses Word's own Save As dialog rather than a Windows Forms one. Only one item may be
        ' chosen.
        Dim dialog = Me.m_App.FileDialog(Microsoft.Office.Core.MsoFileDialogType.msoFileDialogSaveAs)
        dialog.AllowMultiSelect = False
        dialog.Show()
        ' A cancelled dialog leaves SelectedItems empty, and the path box keeps its previous text.
        If dialog.SelectedItems.Count > 0 Then
            Me.txtUserPath.Text = dialog.SelectedItems(1)
        End If
    End Sub
End Class
