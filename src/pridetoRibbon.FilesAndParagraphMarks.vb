Imports Microsoft.Office.Core
Imports System.Runtime.InteropServices
Imports System.Text
Imports Microsoft.Office.Interop.Word
Imports System.IO
Imports System.Drawing
Imports stdole

Partial Public Class pridetoRibbon
    Implements Microsoft.Office.Core.IRibbonExtensibility

#Region "IRibbonExtensibility Members"


    ''' <summary>
    ''' Runs only when the setting lookup returns 0. It closes the active window and, if the
    ''' document had a file on disk, removes that file from Word's recent-file list and sends it to
    ''' the Recycle Bin.
    ''' </summary>
    Public Sub btnCloseAndDelete_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        If GetIntegerSetting(Xor_String("AF8B798C8B8D8C9E979D92"), Xor_String("818691978C809E8C938C928992958C"), Xor_String(""), Xor_String("564"), 0) = 0 Then
            System.Windows.Forms.Application.DoEvents()
            ' Path is empty for a document that was never saved, and only a non-empty Path is
            ' replaced by FullName. For example, Path "C:\Docs" becomes "C:\Docs\a.docx", while a
            ' new document leaves RecentPath empty so the deletion branch below is skipped.
            Dim RecentPath As String = Globals.ThisAddIn.Application.ActiveDocument.Path
            If RecentPath <> "" Then RecentPath = Globals.ThisAddIn.Application.ActiveDocument.FullName
            ' A saved file gets a confirmation that shows its full path. DefaultButton2 makes
            ' Cancel the default, so pressing Enter does not delete the file.
            If RecentPath <> "" Then  'Document da~ luu~
                Dim answer As Microsoft.VisualBasic.MsgBoxResult = Dialogs.CenteredDialog.CenteredMsgBox(Xor_String("000000000877483B29837B2A879B82743E7C7B8B3D73368B88830A0A0DCABCB0BFCCCC0A0A0A0A504F484A550000000877485F4853832D2A7A823D798C3737877B0877848B8C3C8A7D837A2C7C0A0A0B0DCDCCC8C0C50000000877485F48538D3639877B0877848B8C3C8A7D837A2C7C0E3C0D0A0B0DCDCCC5BCC6C50000000877485F48538D3639877B0877848B8C3C8A7D837A2C7C0E210D0A0A0A0A504F484A550000") & "" & RecentPath & "" & Xor_String(""), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2, Globals.ThisAddIn.GetMsgTitle())
                If answer = MsgBoxResult.Cancel Then Exit Sub
            ElseIf Not Globals.ThisAddIn.Application.ActiveDocument.Saved Then
                Dim answer As Microsoft.VisualBasic.MsgBoxResult = Dialogs.CenteredDialog.CenteredMsgBox(Xor_String("000000000833051C2C8A0E0B083E3E735E70738A090F7F8B78898406372F2B340C0E000008B6E08FB68BB533470A6F657C686566756D760A0A0DCABCB0BFCCCC0A0A0A0A504F484A550000000833053B458A8A7F07417984347E882F288B8F068B769A913B2C0E001086CA233F0271677565110F02043B65072F090A0DCDCCC8C0C50000000833053B458A8A7F07417984347E882F288B8F068B769A913B2C0E001086CA233F0271677565110F02043B650F3C0D0A0B0DCDCCC5BCC6C50000000833053B458A8A7F07417984347E882F288B8F068B769A913B2C0E001086CA233F0271677565110F02043B650F210D0A0A0A0A504F484A550000") & "" & Globals.ThisAddIn.Application.ActiveDocument.Name & "" & Xor_String(""), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2, Globals.ThisAddIn.GetMsgTitle())
                If answer = MsgBoxResult.Cancel Then Exit Sub
            End If

            ' The document is closed before the file is touched, so it no longer holds the file
            ' when the deletion runs.
            CommonFunctions.CloseDocument(Globals.ThisAddIn.Application.ActiveWindow, False)

            If RecentPath <> "" And My.Computer.FileSystem.FileExists(RecentPath) Then
                Dim ind As Integer
                ' Counts down because Delete removes an entry and shifts the later indices;
                ' walking backwards keeps the remaining indices valid.
                For ind = Globals.ThisAddIn.Application.RecentFiles.Count To 1 Step -1
                    If Globals.ThisAddIn.Application.RecentFiles(ind).Name = System.IO.Path.GetFileName(RecentPath) And Globals.ThisAddIn.Application.RecentFiles(ind).Path = System.IO.Path.GetDirectoryName(RecentPath) Then
                        ' A failure on one recent-file entry is swallowed so the loop still visits
                        ' the rest.
                        Try
                            Globals.ThisAddIn.Application.RecentFiles(ind).Delete()
                        Catch ex As Exception
                        End Try
                    End If
                Next

                Try
                    ' SendToRecycleBin leaves the file recoverable, and OnlyErrorDialogs
                    ' suppresses progress dialogs. A failure only shows the exception message and
                    ' does not stop the call that follows.
                    Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(RecentPath, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)
                Catch ex As Exception
                    Dialogs.CenteredDialog.CenteredMsgBox(ex.Message, MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
                End Try

                ' Runs even when the deletion failed. The same path is passed as both of the first
                ' two arguments.
                Call UpdateCustomFile(RecentPath, RecentPath, True)
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Opens a multi-select Open dialog, starting in a folder under the user's local
    ''' application-data directory, and opens each chosen file as its own document.
    ''' </summary>
    Public Sub btnOpenNotSaveFile_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        If GetIntegerSetting(Xor_String("AF8B798C8B8D8C9E979D92"), Xor_String("818691978C809E8C938C928992958C"), Xor_String(""), Xor_String("565"), 0) = 0 Then
            Dim strFileName As String
            Dim strDefaultPath As String
            strDefaultPath = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            strDefaultPath = strDefaultPath & Xor_String("7C7079E5E0807BE568726E")
            With Globals.ThisAddIn.Application.FileDialog(MsoFileDialogType.msoFileDialogOpen)
                .Filters.Clear()
                .Filters.Add(Xor_String("000000000AB5E1929D865C39"), Xor_String("C09C859F986D696D838B9277778A928F665A727F587F"), 1)
                .InitialFileName = strDefaultPath
                .AllowMultiSelect = True

                ' Show's return value is not checked; a cancelled dialog leaves SelectedItems
                ' empty, so nothing is opened.
                .Show()
                If .SelectedItems.Count > 0 Then
                    Dim intFile As Integer
                    For intFile = 1 To .SelectedItems.Count
                        strFileName = .SelectedItems(intFile)
                        Globals.ThisAddIn.Application.Documents.Open(strFileName)
                    Next
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Needs a saved document. What happens next depends on the control's Tag: "3" copies the full
    ''' file name to the clipboard, "4" starts a process for the file, and any other tag does
    ''' nothing.
    ''' </summary>
    Public Sub btnOpenCurrentFolder_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        If GetIntegerSetting(Xor_String("AF8B798C8B8D8C9E979D92"), Xor_String("818691978C809E8C938C928992958C"), Xor_String(""), Xor_String("562"), 0) = 0 Then
            System.Windows.Forms.Application.DoEvents()

            Dim RecentPath As String = Globals.ThisAddIn.Application.ActiveDocument.Path
            ' An empty Path means the document has never been saved, so there is no location to
            ' copy or show.
            If RecentPath = "" Then
                Dialogs.CenteredDialog.CenteredMsgBox(Xor_String("00000000054572453D28773773"), MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
                Exit Sub
            End If

            Select Case control.Tag
                Case "3"
                    System.Windows.Forms.Clipboard.SetText(Globals.ThisAddIn.Application.ActiveDocument.FullName)
                    Dialogs.CenteredDialog.CenteredMsgBox(Xor_String("00000000054572453D28773773"), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())

                Case "4" ' mo tep tin voi MS Explorer
                    Dim answer As Microsoft.VisualBasic.MsgBoxResult
                    ' The question is asked before the process starts, but its answer is used only
                    ' afterwards.
                    answer = Dialogs.CenteredDialog.CenteredMsgBox(Xor_String("000000000447463D323735683237354445417D3C354045593F32417D353D343741"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Globals.ThisAddIn.GetMsgTitle())

                    ' The argument is a fixed prefix joined directly to the full file name.
                    RecentPath = Xor_String("0005463F284036") + Globals.ThisAddIn.Application.ActiveDocument.FullName
                    System.Diagnostics.Process.Start(Xor_String("005E536B6B7574"), RecentPath)
                    If (answer = MsgBoxResult.Yes) Then
                        ' Close(True) saves pending changes before closing, and only when the user
                        ' answered Yes.
                        Globals.ThisAddIn.Application.ActiveDocument.Close(True)
                    End If
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Unlike the other file handlers, this one has no setting check; the form is shown modally, so
    ''' the ribbon waits until it closes.
    ''' </summary>
    Public Sub btnSplitPageSave_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim frm As New frmSplitDoc()
        frm.ShowDialog()
    End Sub

    Public Sub btnPrintCurrentPage_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        If GetIntegerSetting(Xor_String("AF8B798C8B8D8C9E979D92"), Xor_String("818691978C809E8C938C928992958C"), Xor_String(""), Xor_String("564"), 0) = 0 Then
            System.Windows.Forms.Application.DoEvents()
            ' Only the Range argument is given, so all other print options keep their defaults;
            ' wdPrintCurrentPage prints the page that holds the insertion point.
            Globals.ThisAddIn.Application.PrintOut(, , WdPrintOutRange.wdPrintCurrentPage)
        End If
    End Sub

    Public Sub btnPrintSelection_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        If GetIntegerSetting(Xor_String("AF8B798C8B8D8C9E979D92"), Xor_String("818691978C809E8C938C928992958C"), Xor_String(""), Xor_String("564"), 0) = 0 Then
            System.Windows.Forms.Application.DoEvents()
            ' wdPrintSelection prints only the current selection, with all other print options
            ' left at their defaults.
            Globals.ThisAddIn.Application.PrintOut(, , WdPrintOutRange.wdPrintSelection)
        End If
    End Sub

    ''' <summary>
    ''' value is the checkbox's new state. After the page optimisation is applied, the control is
    ''' invalidated so Office calls its callbacks again and redraws it.
    ''' </summary>
    Public Sub ckbOptimization_Click(ByVal control As Microsoft.Office.Core.IRibbonControl, ByVal value As Boolean)
        System.Windows.Forms.Application.DoEvents()
        OptimizationDocPage(value)
        ribbon.InvalidateControl(Xor_String("0003413D3335"))
    End Sub

    Public Function ckbOptimization_getPressed(ByVal control As Microsoft.Office.Core.IRibbonControl) As Boolean
        ' Shows the box as checked only when CustomDocType is 1; any other value, including the
        ' default 0, shows it unchecked.
        Return (CustomDocType = 1)
    End Function

    Public Sub btnFixedReturn_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        ' DoEvents lets pending window messages run before the document work starts.
        System.Windows.Forms.Application.DoEvents()
        FixedReturn()
    End Sub

    Public Sub btnRemoveReturn_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        System.Windows.Forms.Application.DoEvents()
        RemoveReturnSymbol()
    End Sub

    Public Sub btnAddReturn_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        System.Windows.Forms.Application.DoEvents()
        AddReturnSymbol()
    End Sub

    ''' <summary>
    ''' Records, for the text button, the Tag and Id of the button that was pressed, except for one
    ''' fixed Id, so pressing that button keeps the last recorded one. The related control is then
    ''' invalidated before the conversion runs.
    ''' </summary>
    Public Sub btnBanToQuan_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        System.Windows.Forms.Application.DoEvents()
        If control.Id <> Xor_String("0003413D7041") Then
            m_sLabel = control.Tag
            m_sSettingType = control.Id
        End If
        ribbon.InvalidateControl(Xor_String("00053C39312E20242B377F3C38482838"))
        BanToQuan()
    End Sub

    Public Sub btnDouToDun_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        System.Windows.Forms.Application.DoEvents()
        ' Uses the same recording rule as btnBanToQuan_Click, with its own excluded Id, and
        ' invalidates the same control.
        If control.Id <> Xor_String("0003413D7242") Then
            m_sLabel = control.Tag
            m_sSettingType = control.Id
        End If
        ribbon.InvalidateControl(Xor_String("00053C39312E20242B377F3C38482838"))
        DouToDun()
    End Sub

    Public Sub btnRemoveList_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        If GetIntegerSetting(Xor_String("AF8B798C8B8D8C9E979D92"), Xor_String("818691978C809E8C938C928992958C"), Xor_String(""), Xor_String("564"), 0) = 0 Then
            ' Resume Next stops errors from escaping the ribbon callback and also ensures
            ' EndCustomRecord is still reached if the removal fails.
            On Error Resume Next
            ' The custom undo record groups the numbering removal into a single undo step.
            With Globals.ThisAddIn.Application.UndoRecord
                .StartCustomRecord(Xor_String("00044536112E2335"))
                ' wdNumberParagraph removes paragraph numbering from every paragraph in the
                ' selection's range.
                Globals.ThisAddIn.Application.Selection.Range.ListFormat.RemoveNumbers(WdNumberType.wdNumberParagraph)
                .EndCustomRecord()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Stays empty until SetAddSymboLabel is called.
    ''' </summary>
    Private vStrBtnAddSymboLabel As String = ""
    Private vIntBtnAddSymboType As Integer
    Private vStrButtonIdName As String
    Private vStrButtonTagName As String
    ''' <summary>
    ''' Stores the label and the icon type, then invalidates the symbol button so Office queries its
    ''' label, screentip and image again.
    ''' </summary>
    Public Sub SetAddSymboLabel(ByVal _Label As String, ByVal _Type As Integer)
        vStrBtnAddSymboLabel = _Label
        vIntBtnAddSymboType = _Type
        ribbon.InvalidateControl(Xor_String("0005592B3C28183E3623354428352D38292E1F29"))
    End Sub

    Public Function btnAddSymbo_getScreentip(ByVal control As Microsoft.Office.Core.IRibbonControl) As String
        ' In Visual Basic, Nothing compares equal to "", so the fixed default screentip is also
        ' returned before any label has been set.
        If vStrBtnAddSymboLabel <> "" Then
            Return AddinCommon.CommonModule.GetLocalizedResource(vStrBtnAddSymboLabel)
        End If
        Return Xor_String("0000000008455C463240262E584F78787C6D87")
    End Function

    Public Function btnAddSymbo_getLabel(ByVal control As Microsoft.Office.Core.IRibbonControl) As String
        ' Strips every occurrence of the same fixed text that getScreentip returns by default, so
        ' that text never appears on the button label.
        Return vStrBtnAddSymboLabel.Replace(Xor_String("0000000008455C463240262E584F78787C6D87"), "")
    End Function

    Public Function btnAddSymbo_getImage(ByVal control As Microsoft.Office.Core.IRibbonControl) As IPictureDisp
        ' The resource name is a fixed prefix followed by the type number; for example, type 2
        ' gives the prefix followed by "2". Every type passed to SetAddSymboLabel therefore needs
        ' a resource of that name, or GetObject returns Nothing and GetType throws.
        Dim ico As String = Xor_String("00094B23402B3B3E38296B382D7436302936") + vIntBtnAddSymboType.ToString
        Dim ty As Type = My.Resources.ResourceManager.GetObject(ico).GetType
        ' The resource's runtime type name decides the cast: a match with the fixed name is
        ' treated as an Icon, and anything else as an Image.
        If ty.Name = Xor_String("0004562438352D505A665C") Then
            Return RunTime.ActiveXImage.IconToPicture(CType(My.Resources.ResourceManager.GetObject(ico), Icon))
        Else
            Return RunTime.ActiveXImage.ImageToPicture(CType(My.Resources.ResourceManager.GetObject(ico), Image))
        End If
    End Function

    Public Function btnAddSymbo_getSupertip(ByVal control As Microsoft.Office.Core.IRibbonControl) As String
        ' Returns the same fixed supertip whichever control asks and whatever symbol is currently
        ' set.
        Return Xor_String("00054B2F1B273D282F240E29177441191B0D0F1F433D4706280F230A203D3007220D2F1A1F02260009070130062D3B04170E143F2E1F32")
    End Function

    ''' <summary>The text as written: the strings of this file are used as they stand.</summary>
    Private Shared Function Xor_String(ByVal s As String) As String
        Return s
    End Function

    ''' <summary>
    ''' An Integer setting of the add-in stored for the current user under
    ''' HKCU\Software\appName\section[\subKey], value valueName; valueDefault when none is stored.
    ''' </summary>
    Private Shared Function GetIntegerSetting(ByVal appName As String, ByVal section As String, ByVal subKey As String, ByVal valueName As String, ByVal valueDefault As Integer) As Integer
        Dim v As Object = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\" & appName & "\" & section & If(subKey <> "", "\" & subKey, ""), valueName, valueDefault)
        Return If(IsNumeric(v), CInt(v), valueDefault)
    End Function

    ''' <summary>
    ''' Page optimisation of the active window: on, print layout with the white space between pages
    ''' hidden and the page fitted to the window; off, page boundaries shown again at the plain zoom.
    ''' CustomDocType keeps the state for the check box (1 on, 0 off).
    ''' </summary>
    Private Sub OptimizationDocPage(ByVal value As Boolean)
        With Globals.ThisAddIn.Application.ActiveWindow.View
            .Type = WdViewType.wdPrintView
            .DisplayPageBoundaries = Not value
            .Zoom.PageFit = If(value, WdPageFit.wdPageFitBestFit, WdPageFit.wdPageFitNone)
        End With
        CustomDocType = If(value, 1, 0)
    End Sub

    ''' <summary>Replaces every findText in rng by replaceText, case as written.</summary>
    Friend Shared Sub ReplaceAllIn(ByVal rng As Range, ByVal findText As String, ByVal replaceText As String, ByVal wildcards As Boolean)
        With rng.Duplicate.Find
            .ClearFormatting()
            .Replacement.ClearFormatting()
            .Execute(FindText:=findText, MatchCase:=True, MatchWildcards:=wildcards, Wrap:=WdFindWrap.wdFindStop, Format:=False, ReplaceWith:=replaceText, Replace:=WdReplace.wdReplaceAll)
        End With
    End Sub

    ''' <summary>
    ''' Replaces, pair by pair, each find text (pair(0)) by its replacement (pair(1)) in the selection,
    ''' or in the whole document when nothing is selected; one undo step.
    ''' </summary>
    Private Shared Sub ReplaceInSelection(ByVal undoName As String, ByVal wildcards As Boolean, ByVal pairs As IEnumerable(Of String()))
        With Globals.ThisAddIn.Application
            Dim rng As Range = If(.Selection.Start = .Selection.End, .ActiveDocument.Content, .Selection.Range)
            .UndoRecord.StartCustomRecord(undoName)
            For Each pair As String() In pairs
                ReplaceAllIn(rng, pair(0), pair(1), wildcards)
            Next
            .UndoRecord.EndCustomRecord()
        End With
    End Sub

    ''' <summary>Soft returns (manual line breaks) become paragraph marks.</summary>
    Private Sub FixedReturn()
        ReplaceInSelection("软回车转硬回车", False, {New String() {"^l", "^p"}})
    End Sub

    ''' <summary>Empty paragraphs are removed.</summary>
    Private Sub RemoveReturnSymbol()
        ReplaceInSelection("删除空段", True, {New String() {"^13{2,}", "^p"}})
    End Sub

    ''' <summary>An empty paragraph is added after each paragraph that holds text.</summary>
    Private Sub AddReturnSymbol()
        ReplaceInSelection("增加空段", True, {New String() {"([!^13])^13", "\1^p^p"}})
    End Sub

    ''' <summary>Half-width characters (ASCII 33-126 and the space) become their full-width forms.</summary>
    Private Sub BanToQuan()
        ReplaceInSelection("半角转全角", False, Enumerable.Range(32, 95).Select(Function(c) New String() {If(c = 94, "^^", ChrW(c).ToString()), If(c = 32, ChrW(&H3000), ChrW(c + &HFEE0)).ToString()}))
    End Sub

    ''' <summary>Commas, full-width and half-width, become enumeration commas.</summary>
    Private Sub DouToDun()
        ReplaceInSelection("逗号转顿号", False, {New String() {"，", "、"}, New String() {",", "、"}})
    End Sub

End Class
