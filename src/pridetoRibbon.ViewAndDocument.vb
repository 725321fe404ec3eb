Imports Microsoft.Office
Imports Microsoft.Office.Core
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Tools.Word

Partial Public Class pridetoRibbon
    Implements Microsoft.Office.Core.IRibbonExtensibility

#Region "成员"

    '选项卡开关
    Private showPridetoDeveloperTab As Boolean
    Private showPridetoAddInsTab As Boolean
    Private showPridetoTab As Boolean
    Private showPridetoDocumentTab As Boolean
    Private showPridetoTableTabe As Boolean
    Private showPridetoTypesetTab As Boolean
    Private showPridetoViewTab As Boolean
    Private showPridetoReviewTab As Boolean
    Private showPridetoTipsTab As Boolean

    '对话框
    Private fPageNumsDlg As frmAutoPageNums
#End Region

#Region "视图"
    ''' <summary>
    ''' Reports each view toggle's pressed state by the control's Tag. The errors item counts as
    ''' pressed when either grammar or spelling marks are on, and the balance item is pressed only
    ''' when wdDontBalanceSingleByteDoubleByteWidth is on and wdDisableOTKerning is off. Any
    ''' unrecognised Tag reads as not pressed.
    ''' </summary>
    Public Function mnuDisplay_getPressed(ByVal control As Microsoft.Office.Core.IRibbonControl) As Boolean
        With Globals.ThisAddIn.Application

            Select Case control.Tag
                Case rsConstControlNames.mnuDisplayRuler
                    Return .ActiveWindow.ActivePane.DisplayRulers
                Case rsConstControlNames.mnuDisplayGridlines
                    Return .Options.DisplayGridLines
                Case rsConstControlNames.mnuDisplayDocumentMap
                    Return .ActiveWindow.DocumentMap
                Case rsConstControlNames.mnuDisplayFormattingMarks
                    Return .CommandBars.Item(rsConstControlNames.cbrStandard).Visible
                Case rsConstControlNames.mnuDisplayPageBoundaries
                    Return .ActiveWindow.ActivePane.View.DisplayPageBoundaries
                Case rsConstControlNames.mnuDisplayHiddenText
                    Return .ActiveWindow.View.ShowHiddenText
                Case rsConstControlNames.mnuDisplayErrors
                    Return .ActiveDocument.ShowGrammaticalErrors Or .ActiveDocument.ShowSpellingErrors
                Case rsConstControlNames.mnuDisplayBalanceSBCS
                    Return .ActiveDocument.Compatibility(Microsoft.Office.Interop.Word.WdCompatibility.wdDontBalanceSingleByteDoubleByteWidth) And Not .ActiveDocument.Compatibility(Microsoft.Office.Interop.Word.WdCompatibility.wdDisableOTKerning)
                Case Else
                    Return False
            End Select
        End With
    End Function


    ''' <summary>
    ''' Applies a toggle's new state to Word by the control's Tag. The pairs of settings here mirror
    ''' the state that mnuDisplay_getPressed reads back, so the two methods must change together.
    ''' </summary>
    Public Sub mnuDisplay_Click(ByVal control As Microsoft.Office.Core.IRibbonControl, ByVal value As Boolean)
        ' Screen updates stay off while several view properties change, so the window redraws once
        ' at the end.
        Globals.ThisAddIn.Application.ScreenUpdating = False

        With Globals.ThisAddIn.Application
            Select Case control.Tag
                Case rsConstControlNames.mnuDisplayRuler
                    .ActiveWindow.ActivePane.DisplayRulers = value
                Case rsConstControlNames.mnuDisplayGridlines
                    .Options.DisplayGridLines = value
                Case rsConstControlNames.mnuDisplayDocumentMap
                    .ActiveWindow.DocumentMap = value
                Case rsConstControlNames.mnuDisplayFormattingMarks
                    .CommandBars.Item(rsConstControlNames.cbrStandard).Visible = value
                Case rsConstControlNames.mnuDisplayPageBoundaries
                    ' The view switches to print layout before page boundaries are set, because
                    ' page boundaries only show in that view.
                    .ActiveDocument.ActiveWindow.View.Type = Microsoft.Office.Interop.Word.WdViewType.wdPrintView
                    .ActiveWindow.ActivePane.View.DisplayPageBoundaries = value
                    .ActiveDocument.ActiveWindow.View.DisplayPageBoundaries = value
                Case rsConstControlNames.mnuDisplayHiddenText
                    .ActiveWindow.View.ShowHiddenText = value
                    ' Turning hidden text on or off also turns every other formatting mark on or
                    ' off.
                    .ActiveWindow.View.ShowAll = value
                Case rsConstControlNames.mnuDisplayErrors
                    .ActiveDocument.ShowGrammaticalErrors = value
                    .ActiveDocument.ShowSpellingErrors = value
                Case rsConstControlNames.mnuDisplayBalanceSBCS
                    Globals.ThisAddIn.Application.ActiveDocument.Compatibility(Microsoft.Office.Interop.Word.WdCompatibility.wdDontBalanceSingleByteDoubleByteWidth) = value
                    ' The two compatibility options are set in opposite directions. This matches
                    ' the getter, where pressed means the first is on and the second is off.
                    Globals.ThisAddIn.Application.ActiveDocument.Compatibility(Microsoft.Office.Interop.Word.WdCompatibility.wdDisableOTKerning) = Not value
            End Select
        End With
        ' Invalidating the control makes the ribbon call mnuDisplay_getPressed again, so the
        ' checkbox shows the state Word actually holds.
        ribbon.InvalidateControl(control.Id)
        Globals.ThisAddIn.Application.ScreenUpdating = True
    End Sub
#End Region

#Region "文档"
    ''' <summary>
    ''' Passes the checkbox's new state and the tab named by the control's Tag to showBuiltInTab.
    ''' </summary>
    Public Sub mnuBuildInTab_Click(ByVal control As Microsoft.Office.Core.IRibbonControl, ByVal value As Boolean)
        showBuiltInTab(value, control.Tag)
    End Sub

    ''' <summary>
    ''' The control Id minus the shared prefix names a tab, and that name selects the flag that
    ''' showBuiltInTab keeps for it (the same order as GetBuiltInTabVisible). For example, the prefix
    ''' followed by tabDeveloper returns isShowHiddenTab. Tabs not listed always report True.
    ''' </summary>
    Public Function GetBuiltInTabSetting(ByVal control As Microsoft.Office.Core.IRibbonControl) As Boolean
        Select Case control.Id.Replace(rsConstControlNames.mnuBuildInTabPrefix, "")
            Case rsConstControlNames.tabInsert
                Return isShowSmartFmt
            Case rsConstControlNames.tabDraw
                Return isShowMathOp
            Case rsConstControlNames.tabDesign
                Return isShowConvFmt
            Case rsConstControlNames.tabWeb
                Return isShowTOCOp
            Case rsConstControlNames.tabMailings
                Return isShowTableOp
            Case rsConstControlNames.tabReview
                Return isShowUnpackAndPack
            Case rsConstControlNames.tabView
                Return isShowFileNav
            Case rsConstControlNames.tabDeveloper
                Return isShowHiddenTab
            Case rsConstControlNames.tabAddIns
                Return isShowReferOp
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' The menu of Word's built-in tabs: Header is the whole menu, one check box for each tab;
    ''' Content is the check box of the one tab named, or nothing for a name that is no tab.
    ''' </summary>
    Private Class MenuItemXml
        Public Header As String
        Public Content As String
    End Class

    Private Shared ReadOnly builtInTabs As String() = {rsConstControlNames.tabInsert, rsConstControlNames.tabDraw, rsConstControlNames.tabDesign, rsConstControlNames.tabWeb, rsConstControlNames.tabMailings, rsConstControlNames.tabReview, rsConstControlNames.tabView, rsConstControlNames.tabDeveloper, rsConstControlNames.tabAddIns}

    Private Function getMenuItem(ByVal tabName As String) As MenuItemXml
        Dim checkBox = Function(t As String) "<checkBox id=""" & rsConstControlNames.mnuBuildInTabPrefix & t & """ tag=""" & t & """ getLabel=""GetRibbonLabel"" getPressed=""GetBuiltInTabSetting"" onAction=""mnuBuildInTab_Click""/>"
        Return New MenuItemXml With {
            .Header = "<menu xmlns=""http://schemas.microsoft.com/office/2009/07/customui"">" & String.Concat(builtInTabs.Select(checkBox)) & "</menu>",
            .Content = If(builtInTabs.Contains(tabName), checkBox(tabName), "")}
    End Function

#End Region

    Public Function dmnuDisplay_getContent(ByVal control As Microsoft.Office.Core.IRibbonControl) As String
        Dim returnValue As String

        returnValue = "" & getMenuItem("").Header & _
            "" & getMenuItem("").Content & _
            "" & getMenuItem("").Content & _
            "" & getMenuItem("").Content & _
            "" & getMenuItem("").Content & _
            "" & getMenuItem("").Content & _
            "" & getMenuItem("").Content & _
            "" & getMenuItem("").Content & _
            "" & getMenuItem("").Content & _
            "" & getMenuItem("").Content & _
            "" & getMenuItem("").Content & _
            ""
        ' Invalidating the dynamic menu makes the ribbon ask for its content again the next time
        ' it opens, instead of reusing the last result.
        ribbon.InvalidateControl(control.Id)
        Return returnValue
    End Function


    ''' <summary>
    ''' Two built-in commands run in order. The first fits the page width, and the second then
    ''' switches to the one-page layout.
    ''' </summary>
    Public Sub btnZoomOnePage_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        '实现页宽
        Globals.ThisAddIn.Application.CommandBars.ExecuteMso(rsWordBuildInCommand.mnuPageWidth)
        '实现页宽和单页
        Globals.ThisAddIn.Application.CommandBars.ExecuteMso(rsWordBuildInCommand.mnuOnePage)
    End Sub

    ''' <summary>
    ''' Same sequence as btnZoomOnePage_Click, but it finishes with the two-page layout.
    ''' </summary>
    Public Sub btnZoomTwoPages_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        '实现页宽
        Globals.ThisAddIn.Application.CommandBars.ExecuteMso(rsWordBuildInCommand.mnuPageWidth)
        '实现页宽和双页
        Globals.ThisAddIn.Application.CommandBars.ExecuteMso(rsWordBuildInCommand.mnuTwoPages)
    End Sub

    Public Sub btnZoomOptimal_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        ' The custom undo record groups the zoom steps under one named entry, so a single undo
        ' reverses them together.
        Dim ur As Microsoft.Office.Interop.Word.UndoRecord = Globals.ThisAddIn.Application.UndoRecord
        ur.StartCustomRecord(AddinCommon.CommonModule.GetLocalizedResource(rsWordCustomUndoRecords.btnZoomOptimal))
        '实现页宽
        Globals.ThisAddIn.Application.CommandBars.ExecuteMso(rsWordBuildInCommand.mnuPageWidth)

        ' After the width fit, the Tag picks one extra step. Tags other than the two listed leave
        ' the view at page width.
        Select Case control.Tag
            Case rsConstControlNames.btnZoomFitPageHeight
                '实现页高
                Globals.ThisAddIn.Application.CommandBars.ExecuteMso(rsWordBuildInCommand.mnuPageHeight)
            Case rsConstControlNames.btnZoomPageWidthAndTextWidth
                '实现页宽和文字宽
                Globals.ThisAddIn.Application.ActiveWindow.ActivePane.View.Zoom.PageFit = Microsoft.Office.Interop.Word.WdPageFit.wdPageFitTextFit
        End Select

        ' Ends the undo group opened above, so later edits fall outside it.
        ur.EndCustomRecord()
    End Sub

    Public Sub btnPageNums_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        ' One dialog instance is kept in the field and reused. A new one is built only before the
        ' first use or after the form has been closed and disposed.
        If fPageNumsDlg Is Nothing OrElse fPageNumsDlg.IsDisposed Then
            fPageNumsDlg = New frmAutoPageNums
        End If
        ' The form is shown modeless, and Activate brings an already open form to the front.
        fPageNumsDlg.Show()
        fPageNumsDlg.Activate()
    End Sub

    Public Sub btnSixGraph_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        ' Writes the workbook embedded in the resources to the temp folder under a fixed name,
        ' then opens it with the program associated with .xlsm files.
        Dim data As Byte() = My.Resources.sixdegrees
        Dim FILENAME As String = System.IO.Path.GetTempPath
        FILENAME = FILENAME & "sixdegrees.xlsm"
        Dim Writer As System.IO.BinaryWriter
        ' FileMode.Create overwrites any copy left by an earlier click.
        Dim out As New System.IO.FileStream(FILENAME, System.IO.FileMode.Create, System.IO.FileAccess.Write)
        Writer = New System.IO.BinaryWriter(out)
        Writer.Write(data, 0, data.Length)
        Writer.Close()
        out.Close()
        ' The file must be closed before it is handed to another process, which is why both closes
        ' come first.
        System.Diagnostics.Process.Start(FILENAME)
    End Sub


    Public Sub btnRemoveNumsLine_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        ' Asks for a digit count. Empty input does nothing, and anything but a whole number of
        ' digits shows a cancel message.
        Dim txt As String = Dialogs.CenteredDialog.CenteredInputBox(AddinCommon.CommonModule.GetLocalizedResource(rsConstLRESStrings.BatchDelete), Globals.ThisAddIn.GetMsgTitle(), 3, -1, -1)
        If Integer.TryParse(txt, Globalization.NumberStyles.None, Nothing, 0) Then
            Dim oldForward As Boolean
            Dim oldText As String
            Dim oldWildcards As Boolean
            Dim oldReplacement As String
            Dim oldWrap As Microsoft.Office.Interop.Word.WdFindWrap
            Dim ur As Microsoft.Office.Interop.Word.UndoRecord = Globals.ThisAddIn.Application.UndoRecord
            ' All replacements fall under one named undo entry.
            ur.StartCustomRecord(AddinCommon.CommonModule.GetLocalizedResource(rsWordCustomUndoRecords.btnRemoveNumsLine))
            ' The wildcard pattern matches a manual line break followed by at least the entered
            ' number of digits. For example, input 3 gives "^l[0-9]{3,}", which deletes a break
            ' followed by "1234" but leaves a break followed by "12".
            Dim findText As String = "^l[0-9]{" & txt & ",}"
            With Globals.ThisAddIn.Application
                .Selection.Find.ClearFormatting()
                .Selection.Find.Replacement.ClearFormatting()
                With .Selection.Find
                    ' The user's current Find settings are saved here and put back after the
                    ' replace, so the Find dialog is left as the user set it.
                    oldText = .Text
                    oldReplacement = .Replacement.Text
                    oldForward = .Forward
                    oldWrap = .Wrap
                    oldWildcards = .MatchWildcards
                    .Text = findText
                    .Replacement.Text = ""
                    .Forward = True
                    ' With wdFindStop, the search runs from the selection forward and stops at the
                    ' end instead of wrapping to the start.
                    .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindStop
                    .MatchWildcards = True
                End With
                ' Replace all deletes every match, because the replacement text is empty.
                .Selection.Find.Execute(Replace:=Microsoft.Office.Interop.Word.WdReplace.wdReplaceAll)
                .Selection.Find.ClearFormatting()
                .Selection.Find.Replacement.ClearFormatting()
                With .Selection.Find
                    .Text = oldText
                    .Replacement.Text = oldReplacement
                    .Forward = oldForward
                    .Wrap = oldWrap
                    .MatchWildcards = oldWildcards
                End With
            End With
            ur.EndCustomRecord()
        ElseIf txt <> "" Then
            Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(rsConstLRESStrings.uMsgCancel), MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
        End If
    End Sub

    ''' <summary>
    ''' Runs a replace-all that makes every match of the search text italic, inside one named undo
    ''' entry, and then restores the saved Find settings.
    ''' </summary>
    Public Sub btnSetFontItalic_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim oldFormat As Boolean
        Dim oldForward As Boolean
        Dim oldText As String
        Dim oldMatchByte As Boolean
        Dim oldWildcards As Boolean
        Dim oldReplacement As String
        Dim oldWrap As Microsoft.Office.Interop.Word.WdFindWrap
        Dim ur As Microsoft.Office.Interop.Word.UndoRecord = Globals.ThisAddIn.Application.UndoRecord
        ur.StartCustomRecord(AddinCommon.CommonModule.GetLocalizedResource(rsWordCustomUndoRecords.btnSetFontItalic))

        With Globals.ThisAddIn.Application
            .Selection.Find.ClearFormatting()
            .Selection.Find.Replacement.ClearFormatting()
            .Selection.Find.Replacement.Font.NameAscii = ""
            ' The replacement font is set after the formatting is cleared, so italic is the
            ' formatting the replace applies.
            .Selection.Find.Replacement.Font.Italic = True
            With .Selection.Find
                oldText = .Text
                oldReplacement = .Replacement.Text
                oldForward = .Forward
                oldWrap = .Wrap
                oldWildcards = .MatchWildcards
                oldMatchByte = .MatchByte
                oldFormat = .Format
                ' Wildcards are off, so this text is searched for literally.
                .Text = "(<<*>>)"
                .Replacement.Text = ""
                .Forward = True
                .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindStop
                .MatchWildcards = False
                ' Format must be True for the replacement's font to be applied. With an empty
                ' replacement text, Word keeps the found text and changes only its formatting.
                .Format = True
                ' MatchByte makes the search tell full-width from half-width characters.
                .MatchByte = True
                .MatchAllWordForms = False
            End With
            .Selection.Find.Execute(Replace:=Microsoft.Office.Interop.Word.WdReplace.wdReplaceAll)
            .Selection.Find.ClearFormatting()
            .Selection.Find.Replacement.ClearFormatting()
            With .Selection.Find
                .Text = oldText
                .Replacement.Text = oldReplacement
                .Forward = oldForward
                .Wrap = oldWrap
                .MatchWildcards = oldWildcards
                .Format = oldFormat
                .MatchByte = oldMatchByte
            End With
        End With

        ur.EndCustomRecord()
    End Sub

    Public Sub btnUnicodeToANSI_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        ' Round-trips the selection through the system's default ANSI code page. Characters that
        ' code page cannot represent come back substituted when the text is written back.
        ' The ANSI code page is the user's locale's (Encoding.Default is UTF-8 outside Windows).
        Dim ansi As System.Text.Encoding = System.Text.Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage)
        Dim temp As Byte() = ansi.GetBytes(Globals.ThisAddIn.Application.Selection.Text)
        Globals.ThisAddIn.Application.Selection.Text = ansi.GetString(temp)
    End Sub

    Public Sub btnClearRecent_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        ' Passes this add-in's command id to the shared DeleteRecentFileList routine.
        CommonFunctions.DeleteRecentFileList(rsWordCustomCommands.btnClearRecent)
    End Sub

End Class
