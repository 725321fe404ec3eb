Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop.Word
Imports Office = Microsoft.Office.Core
Imports System
Imports System.IO
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Globalization
Imports System.Threading

Partial Public Class pridetoRibbon
    Implements Office.IRibbonExtensibility
    ''' <summary>
    ''' Holds the start year as an Object so that it can be checked with Integer.TryParse and
    ''' compared against the 1949 to 2029 range before any file work starts.
    ''' </summary>
    Private startYearValue As Object
    Private frmProgress As frmBatchProgOnly
    Private m_Age As Boolean
    Private m_birth As Integer
    Private m_startYear As Integer
    Private m_endYear As Integer
    ''' <summary>
    ''' Set from the dialog's OutPutFormat. A value of 1 prints the calendar to a file and deletes
    ''' the working copy. Any other value saves the document and shows it in Word.
    ''' </summary>
    Private m_format As Integer
    ''' <summary>
    ''' Kept across clicks. A new dialog is built only when none exists yet or the old one was
    ''' disposed, so a closed but undisposed dialog is shown again as the same instance.
    ''' </summary>
    Private calForm As frmCalendar
    Private gIgnoreAutoControls As Boolean
    Private Const LANG_VIETNAMESE As Integer = 1066
    ''' <summary>
    ''' The registry key and value that keep the add-in's interface language, as GetUILanguage reads
    ''' them.
    ''' </summary>
    Private ReadOnly RegLanguageKey As String = StringProtection.StringTable.GetString(18676)
    Private ReadOnly RegLanguageValue As String = StringProtection.StringTable.GetString(18778)

    ' Sub for making calendars (choice of years) 
    '======================================================================================
    Sub btnMakeCalendarByYear_Click(ByVal control As Office.IRibbonControl)
        Try
            If (calForm Is Nothing OrElse calForm.IsDisposed) Then
                calForm = New frmCalendar
            End If

            ' Any result other than OK leaves the method before any field or file is touched.
            If calForm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                m_Age = calForm.ShowAge
                m_birth = calForm.Birth
                m_startYear = calForm.StartYear
                m_endYear = calForm.EndYear
                m_format = calForm.OutPutFormat
            Else
                Exit Sub
            End If

            startYearValue = m_startYear
            Dim parsedYear As Integer
            Dim calFile As String
            Dim sFileData As Byte()
            Dim renamedCalFile As String
            Dim bWrite As BinaryWriter
            Dim tempPath As String
            If Not Integer.TryParse(startYearValue, parsedYear) Then
                MsgBox(StringProtection.StringTable.GetString(21), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
                Exit Sub
            End If
            ' Start years outside 1949 to 2029 are rejected here, before the progress form appears
            ' or any file is written.
            If startYearValue < 1949 Or startYearValue > 2029 Then
                MsgBox(StringProtection.StringTable.GetString(22), MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
                Exit Sub
            End If

            frmProgress = New frmBatchProgOnly
            frmProgress.pgbStatus.Visible = False
            frmProgress.Show()
            If AddinCommon.CommonModule.GetUILanguage() = LANG_VIETNAMESE Then
                sFileData = My.Resources.CalendarYear 'Langauge selection
            Else
                sFileData = My.Resources.CalendarYear
            End If
            Dim localAppPath1 As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            localAppPath1 = Path.Combine(localAppPath1, StringProtection.StringTable.GetString(49))
            Dim dirAppPath1 As New DirectoryInfo(localAppPath1)
            ' Creates the working folder under local application data on first use, so that the
            ' FileStream below always has a folder to write into.
            If (Not dirAppPath1.Exists) Then dirAppPath1.Create()

            tempPath = Path.GetTempPath
            frmProgress.Value = 10
            gIgnoreAutoControls = False
            calFile = Path.Combine(localAppPath1, m_startYear & StringProtection.StringTable.GetString(50) & StringProtection.StringTable.GetString(25) & StringProtection.StringTable.GetString(51))
            renamedCalFile = Path.Combine(localAppPath1, m_startYear & StringProtection.StringTable.GetString(52) & StringProtection.StringTable.GetString(25) & StringProtection.StringTable.GetString(53))


            ' If an earlier output file cannot be deleted, for example because it is still open,
            ' the loop tries numbered names until one is free. If the name with index 1 exists and
            ' the one with index 2 does not, index 2 is used. Setting the index to 0 is what ends
            ' the loop.
            If My.Computer.FileSystem.FileExists(renamedCalFile) Then
                Dim renamedFileIndex As Integer = 1
                Try
                    My.Computer.FileSystem.DeleteFile(renamedCalFile)
                Catch ex As Exception
                    Do While True
                        renamedCalFile = Path.Combine(localAppPath1, m_startYear & StringProtection.StringTable.GetString(54) & StringProtection.StringTable.GetString(25) & StringProtection.StringTable.GetString(55) & renamedFileIndex & StringProtection.StringTable.GetString(56))
                        If Not My.Computer.FileSystem.FileExists(renamedCalFile) Then
                            renamedFileIndex = 0
                        Else
                            renamedFileIndex = renamedFileIndex + 1
                        End If
                        If renamedFileIndex <= 0 Then Exit Do
                    Loop
                End Try
            End If

            ' Same rule for the working copy of the template: delete it, or fall back to the first
            ' numbered name that does not exist yet.
            If My.Computer.FileSystem.FileExists(calFile) Then
                Dim calFileIndex As Integer = 1
                Try
                    My.Computer.FileSystem.DeleteFile(calFile)
                Catch ex As Exception
                    Do While True
                        calFile = Path.Combine(localAppPath1, m_startYear & StringProtection.StringTable.GetString(57) & StringProtection.StringTable.GetString(25) & StringProtection.StringTable.GetString(58) & calFileIndex & StringProtection.StringTable.GetString(59))
                        If Not My.Computer.FileSystem.FileExists(calFile) Then
                            calFileIndex = 0
                        Else
                            calFileIndex = calFileIndex + 1
                        End If
                        If calFileIndex <= 0 Then Exit Do
                    Loop
                End Try
            End If

            ' Writes the embedded template bytes to disk, because Documents.Open needs a file path
            ' and cannot open a byte array.
            Dim fs As New FileStream(calFile, FileMode.Create, FileAccess.Write)
            bWrite = New BinaryWriter(fs)
            bWrite.Write(sFileData, 0, sFileData.Length)
            bWrite.Close()
            fs.Close()
            System.Windows.Forms.Application.DoEvents()

            frmProgress.Value = 20
            ' The document is opened hidden so that the trimming and replacing below happen out of
            ' view. It is made visible only in the non-print branch.
            Dim doc As Document = Globals.ThisAddIn.Application.Documents.Open(calFile, Visible:=False)
            Dim activeDoc As Document = doc
            System.Windows.Forms.Application.DoEvents()
            frmProgress.Value = 30
            ' Maps years to page numbers in the template. For a start year of 1960, years is 12.
            ' For an end year of 1965, years02 is 18.
            Dim years As Integer = m_startYear - 1949 + 1
            Dim years02 As Integer = m_endYear - 1949 + 2

            Dim selection As Selection
            selection = activeDoc.ActiveWindow.Selection
            ' Deletes everything from page years02 to the end of the document. When years02 is 78
            ' or more, nothing is cut from the end.
            If years02 < 78 Then
                selection.GoTo(WdGoToItem.wdGoToPage, WdGoToDirection.wdGoToNext, , years02)
                selection.EndKey(WdUnits.wdStory, WdMovementType.wdExtend)
                selection.Delete(WdUnits.wdCharacter, 1)
            End If

            selection.HomeKey(WdUnits.wdStory)
            System.Windows.Forms.Application.DoEvents()
            frmProgress.Value = 40
            ' Selects from just before page years back to the start of the document and deletes
            ' it, so the start year becomes the first page. For a start year of 1949, years is 1
            ' and nothing is removed.
            If years > 1 Then
                selection.GoTo(WdGoToItem.wdGoToPage, WdGoToDirection.wdGoToNext, , years)
                selection.MoveLeft(WdUnits.wdCharacter, 1)
                selection.HomeKey(WdUnits.wdStory, WdMovementType.wdExtend)
                selection.Delete(WdUnits.wdCharacter, 1)
                selection.Delete(WdUnits.wdCharacter, 1)
            End If
            System.Windows.Forms.Application.DoEvents()
            frmProgress.Value = 50
            ' Each pass finds the next marker text and collapses past it. It then replaces the
            ' following occurrence with the age text. Because wrap is set to continue, the search
            ' goes back to the top of the document when it reaches the end. For a birth year of
            ' 1980, the pass for 2000 writes 22.
            If m_Age = True Then
                selection.HomeKey(WdUnits.wdStory)
                Dim age As Integer
                For calYear As Integer = m_startYear To m_endYear
                    If calYear < m_endYear Then
                        age = (calYear - m_birth + 2)
                    Else
                        age = (m_startYear - m_birth + 1)
                    End If
                    Dim txtAge As String = " (" & age & StringProtection.StringTable.GetString(60)
                    With selection.Find
                        .Text = StringProtection.StringTable.GetString(25)
                        .Replacement.Text = txtAge
                        .Forward = True
                        .Wrap = WdFindWrap.wdFindContinue
                        .Format = False
                        .MatchWholeWord = False
                        .Execute()
                        .Forward = True
                    End With
                    selection.Collapse(WdCollapseDirection.wdCollapseEnd)
                    selection.Find.Execute(Replace:=WdReplace.wdReplaceOne)
                Next
                System.Windows.Forms.Application.DoEvents()
                frmProgress.Value = 60
                'Remove extra italic
                selection.HomeKey(WdUnits.wdStory)
                ' With wrap set to stop, Execute returns False after the last remaining marker, so
                ' this loop ends. Every marker still in the document loses its italic formatting.
                With selection.Find
                    .Text = StringProtection.StringTable.GetString(25)
                    .Forward = True
                    .Wrap = WdFindWrap.wdFindStop
                    .Format = False
                    .MatchWholeWord = False
                    .Forward = True
                End With
                While (selection.Find.Execute())
                    selection.Font.Italic = False
                End While
            End If
            System.Windows.Forms.Application.DoEvents()
            frmProgress.Value = 70
            selection.HomeKey(WdUnits.wdStory)
            ' Only the local reference is released. The code below works through
            ' activeDoc.ActiveWindow.Selection instead.
            selection = Nothing
            System.Windows.Forms.Application.DoEvents()
            frmProgress.Value = 80
            If m_format = 1 Then
                ' Starts from Word's current printer. It is replaced by the first installed
                ' printer whose lowercased name contains the resource text at an index greater
                ' than zero.
                Dim printerName As String = Globals.ThisAddIn.Application.ActivePrinter

                For Each printer As String In PrinterSettings.InstalledPrinters
                    If (printer.ToLower.IndexOf(StringProtection.StringTable.GetString(67))) > 0 Then
                        printerName = printer
                        Exit For
                    End If
                Next
                Globals.ThisAddIn.Application.ActivePrinter = printerName
                ' Prints to the file renamedCalFile, with PrintToFile set to True, instead of to
                ' paper.
                activeDoc.PrintOut(, , , renamedCalFile, , , , , , , True, , , , 3, 3, , 25500)
                Dim bg As New BackgroundWorker
                bg.WorkerReportsProgress = True
                bg.WorkerSupportsCancellation = True

                AddHandler bg.DoWork, AddressOf BackgroundWorker1_DoWork
                AddHandler bg.ProgressChanged, AddressOf BackgroundWorker1_ProgressChanged
                AddHandler bg.RunWorkerCompleted, AddressOf BackgroundWorker1_RunWorkerCompleted
                ' The output path is passed as the worker's argument. The worker's handlers run
                ' while the steps below empty and close the document.
                bg.RunWorkerAsync(renamedCalFile)

                activeDoc.ActiveWindow.Selection.WholeStory()
                activeDoc.ActiveWindow.Selection.Delete(WdUnits.wdCharacter, 1)
                ' Saves the emptied document when closing it, so that the working copy calFile is
                ' no longer open when it is deleted further down.
                DirectCast(activeDoc, _Document).Close(True)
                activeDoc = Nothing
            Else
                activeDoc.Save()
                activeDoc.ActiveWindow.View.ShowParagraphs = False
                activeDoc.ActiveWindow.View.ShowAll = False
                activeDoc.ActiveWindow.Visible = True
                activeDoc.Activate()
            End If

            System.Windows.Forms.Application.DoEvents()
            frmProgress.Value = 99
            ' Only the print branch removes the working copy. Failures are ignored, so a locked
            ' file stays on disk.
            If m_format = 1 Then
                Try
                    My.Computer.FileSystem.DeleteFile(calFile)
                Catch ex As Exception
                End Try
            End If
            System.Windows.Forms.Application.DoEvents()
            frmProgress.Close()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
        Finally
            ' Runs on every path, including errors and early exits, so Word's screen updating is
            ' always turned back on.
            Globals.ThisAddIn.Application.ScreenUpdating = True
        End Try
    End Sub


    Sub btnLanguage_Click(ByVal control As Office.IRibbonControl, ByVal value As Boolean)
        ' Stores the clicked control's Tag as the chosen language. The value is then read back
        ' through GetUILanguage to pick the thread's UI culture.
        My.Computer.Registry.SetValue(RegLanguageKey, RegLanguageValue, control.Tag)
        Dim the_language As Integer = AddinCommon.CommonModule.GetUILanguage()
        Select Case the_language
            Case AddinCommon.WordConstant.LanguageUI.zh_TW, AddinCommon.WordConstant.LanguageUI.zh_CN, AddinCommon.WordConstant.LanguageUI.en_US
                Thread.CurrentThread.CurrentUICulture = CultureInfo.GetCultureInfo(the_language)
        End Select
        ' Makes Word query the ribbon again, so every language button refreshes its pressed state
        ' from the registry.
        ribbon.Invalidate()
    End Sub

    Public Function btnLanguage_getPressed(ByVal control As Office.IRibbonControl) As Object
        ' A button shows as pressed when its Tag equals the stored registry value. The default
        ' "1066" is used when no value has been stored yet.
        Dim the_language As String = My.Computer.Registry.GetValue(RegLanguageKey, RegLanguageValue, "1066")
        If control.Tag = the_language Then Return True Else Return False
    End Function
End Class
