Imports Microsoft.Office.Interop
Imports System.Text.RegularExpressions

''' <summary>
''' Form whose OK button runs Word Find/Replace passes over the current selection, chosen by the
''' radio buttons and check boxes, inside one custom undo record.
''' </summary>
Public Class frmTrimSpace

    ''' <summary>
    ''' Captured once when the form is built; every Word call below goes through this application
    ''' object.
    ''' </summary>
    Private ThisApp As Word.Application = Globals.ThisAddIn.Application
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Edits run in a fixed order (left, right, blank-line passes) inside one undo record; any
    ''' exception is swallowed, and the form is hidden whether or not the passes finished.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            With Me.ThisApp.UndoRecord
                ' Every edit made until EndCustomRecord is grouped, so a single Undo in Word
                ' reverts all passes together.
                .StartCustomRecord(AddinCommon.CommonModule.GetLocalizedResource("全行缩进调整"))
                With Me.ThisApp
                    ' “行距”对话框，按下全选，否则每个按键选择1行，极慢，假死，后循环无法退出。
                    Dim rgeSelection As Word.Range
                    ' The selection's range is saved first and selected again at the end, so the
                    ' later Find passes work on the user's original selection; the typed space is
                    ' deleted again, leaving the text unchanged, and any failure here is ignored
                    ' so the passes still run.
                    Try
                        '选中全文
                        rgeSelection = ThisApp.Selection.Range
                        .Selection.HomeKey(Unit:=Word.WdUnits.wdStory)
                        .Selection.TypeText(" ")
                        .Selection.HomeKey(Unit:=Word.WdUnits.wdStory)
                        .Selection.Delete(Unit:=Word.WdUnits.wdCharacter, Count:=1)
                        rgeSelection.Select()
                    Catch ex As Exception
                    End Try

                    ' Clearing formatting keeps leftover format criteria from an earlier search
                    ' from narrowing the matches.
                    .Selection.Find.ClearFormatting()
                    .Selection.Find.Replacement.ClearFormatting()
                    .Selection.Find.MatchWildcards = False
                    ' 同时取消所有空格
                    If rbtnLRTrim.Checked Then
                        ' 行头行尾
                        If chbLeft.Checked Then
                            '自己加入的 每行最前面有空格 不是缩进的情况
                            'Replace SPACE to NOTHING
                            With .Selection.Find
                                ' With wildcards on, the run of spaces after each paragraph mark
                                ' goes and the mark stays, so "a b" keeps its space.
                                .Text = "(^13) @"
                                .Replacement.Text = "\1"
                                .Forward = True
                                ' With wdFindStop, ReplaceAll stays within the selection instead
                                ' of wrapping through the document.
                                .Wrap = Word.WdFindWrap.wdFindStop
                                .MatchByte = False
                                .MatchWildcards = True
                            End With
                            .Selection.Find.Execute(Replace:=Word.WdReplace.wdReplaceAll)
                            ' The first line's spaces have no mark before them in the selection.
                            Do While .Selection.Start = .Selection.Paragraphs(1).Range.Start AndAlso .Selection.Characters.First.Text = " "
                                .Selection.Characters.First.Delete()
                            Loop
                            '块状全部空白替换为加一个缩进
                            'Replace all TABs to ONE TAB
                            With .Selection.Find
                                ' With wildcards on, this matches any run of two or more tab
                                ' characters.
                                .Text = "^t{2,}"
                                .Replacement.Text = "^t"
                                .Forward = True
                                .Wrap = Word.WdFindWrap.wdFindStop
                                .MatchByte = False
                                .MatchWildcards = True
                            End With
                            .Selection.Find.Execute(Replace:=Word.WdReplace.wdReplaceAll)
                        End If
                        If chbRight.Checked Then
                            With .Selection.Find
                                ' With wildcards on, " @" matches a run of spaces before the mark.
                                .Text = " @^13"
                                .Replacement.Text = "^13"
                                .Forward = True
                                .Wrap = Word.WdFindWrap.wdFindStop
                                .MatchByte = False
                                .MatchWildcards = True
                            End With
                            .Selection.Find.Execute(Replace:=Word.WdReplace.wdReplaceAll)
                        End If
                        ' 行间全部空格
                        If chbMid.Checked Then
                            With .Selection.Find
                                ' Wildcard groups capture the two paragraph marks around a line
                                ' holding only spaces; the replacement keeps both marks, so "A¶
                                ' ¶B" becomes "A¶¶B".
                                .Text = "(^13) @((^13))"
                                .Replacement.Text = "\1\2"
                                .Forward = True
                                .Wrap = Word.WdFindWrap.wdFindStop
                                .MatchByte = False
                                .MatchWildcards = True
                            End With
                            .Selection.Find.Execute(Replace:=Word.WdReplace.wdReplaceAll)
                            Dim reg As New Regex("")
                            ' Assigning to Selection.Text replaces the whole selected content with
                            ' the returned string, dropping its formatting, so it is done only when
                            ' the text changes.
                            Dim trimmed As String = reg.Replace(.Selection.Text, "")
                            If trimmed <> .Selection.Text Then .Selection.Text = trimmed
                        End If
                    Else
                        ' 全角空格不在全行调整
                        ' 改用全选后全替
                        With .Selection.Find
                            ' The search text is the full-width (ideographic) space, and each one
                            ' becomes a half-width space.
                            .Text = "　"
                            .Replacement.Text = " "
                            .Forward = True
                            .Wrap = Word.WdFindWrap.wdFindStop
                            .MatchByte = False
                            .MatchWildcards = True
                        End With
                        .Selection.Find.Execute(Replace:=Word.WdReplace.wdReplaceAll)

                    End If
                End With
                ' Only reached when all passes finish without an exception.
                .EndCustomRecord()
            End With
        Catch
        Finally
            ' Hidden rather than closed, so the form and its option state remain and can be shown
            ' again.
            Me.TopMost = True
            Me.Hide()
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The panel's check boxes are enabled only while line trimming is chosen.
    ''' </summary>
    Private Sub rbtnLRTrim_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnLRTrim.CheckedChanged
        Me.palOption.Enabled = Me.rbtnLRTrim.Checked
    End Sub

End Class
