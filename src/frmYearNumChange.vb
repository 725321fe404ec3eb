Imports Microsoft.Office.Interop.Word
Imports Word = Microsoft.Office.Interop.Word
''' <summary>
''' When OK is clicked, a wildcard pattern is built from the chosen digit count followed by 年, and
''' an empty selection is widened to the whole document. Find then runs repeatedly on that range,
''' and each hit's text is rewritten through the CommonFunctions converters. All edits sit inside
''' one custom undo record, and the Find settings saved before the search are written back
''' afterwards.
''' </summary>
Public Class frmYearNumChange
    Dim m_App As Word.Application = Globals.ThisAddIn.Application

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim yearPattern As String
        Dim oldText As String
        Dim oldReplacement As String
        Dim oldForward As Boolean
        Dim oldWrap As WdFindWrap
        Dim oldWildcards As Boolean
        If rbtnALB.Checked = True Then
            ' With nudCount at 4 the pattern becomes "[0-9]{4}年", so only runs of exactly four
            ' digits directly before 年 match.
            yearPattern = "[0-9]{" & CStr(nudCount.Value) & "}年"
        Else
            yearPattern = "[oxO0-90-9]{" & CStr(nudCount.Value) & "}年"
        End If
        ' A bare insertion point has zero-length text, so the whole story becomes the search
        ' range.
        If (Len(m_App.Selection.Range.Text) = 0) Then
            m_App.Selection.WholeStory()
        End If

        Dim Sel = m_App.Selection.Range '定位选定区域
        Dim undoRec As UndoRecord
        undoRec = m_App.UndoRecord
        undoRec.StartCustomRecord("给文档前添加空格")
        m_App.Selection.HomeKey(WdUnits.wdStory)
        m_App.Selection.TypeText(" ")
        m_App.Selection.HomeKey(WdUnits.wdStory)
        m_App.Selection.Delete(WdUnits.wdCharacter, 1)
        ' HomeKey moved the selection to the story start, so the saved range is reselected before
        ' searching.
        Sel.Select()
        With m_App.Selection.Find
            .ClearFormatting()
            .Replacement.ClearFormatting()
        End With
        With Sel.Find
            ' The previous Find settings are kept so they can be put back once the loop ends.
            oldText = .Text
            oldReplacement = .Replacement.Text
            oldForward = .Forward
            oldWrap = .Wrap
            oldWildcards = .MatchWildcards
            .Text = yearPattern
            .Replacement.Text = ""
            .Forward = True
            .Wrap = WdFindWrap.wdFindStop
            .Format = False
            .MatchCase = False
            .MatchWholeWord = False
            .MatchByte = False
            .MatchAllWordForms = False
            .MatchSoundsLike = False
            .MatchWildcards = True
        End With

        Dim IsFind As Boolean

        Do

            ' Execute returns False once no further match exists, which ends the loop; so does a
            ' match past the selection, which the search reaches once Sel has moved.
            IsFind = Sel.Find.Execute() AndAlso Sel.InRange(m_App.Selection.Range)
            If IsFind Then
                With Sel
                    If Not .Text Is Nothing Then
                        If (rbtnZh.Checked = True) Then
                            .Text = CommonFunctions.ChiToFloat(.Text)
                        Else
                            .Text = CommonFunctions.FloatToChi(.Text)
                        End If
                    Else
                        Exit Do
                    End If
                End With
                ' The next search starts after this year.
                Sel.Collapse(WdCollapseDirection.wdCollapseEnd)
            End If

        Loop Until IsFind = False

        m_App.Selection.Find.ClearFormatting()
        m_App.Selection.Find.Replacement.ClearFormatting()
        With m_App.Selection.Find
            .Text = oldText
            .Replacement.Text = oldReplacement
            .Forward = oldForward
            .Wrap = oldWrap
            .MatchWildcards = oldWildcards
        End With
        ' Closing the record makes every replacement undo as one step; it is reached only if
        ' nothing above throws.
        undoRec.EndCustomRecord()

        Me.Close()

    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub


End Class
