Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Word
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Partial Public Class pridetoRibbon
    Implements Microsoft.Office.Core.IRibbonExtensibility
    ''' <summary>
    ''' Holds the raw InputBox reply; it is used as text in the file name and compared numerically
    ''' against the supported year range.
    ''' </summary>
    Dim yrStr As Object
    ''' <summary>
    ''' Path being watched; set in BackgroundWorker1_DoWork and read in
    ''' BackgroundWorker1_RunWorkerCompleted to build the prompt and the folder to open.
    ''' </summary>
    Dim ffile As String
    Dim b_DayMark As Boolean
    ''' <summary>
    ''' Used only when ln is not 0 and b_DayMark is set, e.g. BeginDayCol 2020 and yr 2024 put 5
    ''' into the caption.
    ''' </summary>
    Dim BeginDayCol As Integer

    ''' <summary>
    ''' The Republic of China (Minguo) year of a Western year, 1912 being year 1.
    ''' </summary>
    Private Function rocYear(ByVal yearText As String) As String
        Return (CInt(yearText) - 1911).ToString()
    End Function

    ''' <summary>
    ''' Writes a caption into the first cell of Tables(1), then fills each month's day numbers by
    ''' weekday column, starting below row 3.
    ''' </summary>
    Private Sub MakeMonthCalendar(ByVal yr As Integer, ByVal ln As Integer, ByVal dc As Document)
        Dim i, j, k, r, c, tnum As Integer, rs As String
        With dc

            Dim caption As String
            If ln = 0 Then '
                caption = Format(yr, "") & ChrW(24180) & ChrW(64) & ChrW(30340) & rocYear(Format(yr, "")) & ChrW(24180) & AddinCommon.CommonModule.GetGanZhiYear(Format(yr, "")) & ChrW(24180) & ChrW(24180)
                .Tables(1).Cell(1, 1).Range.Text = AddinCommon.CommonModule.LocalizeChinese(caption)
                Dim s1 As Selection = dc.ActiveWindow.Selection
                ' Extends the window's current selection five characters to the right so that span
                ' can be italicised; a failure to set italics is ignored.
                s1.MoveRight(Unit:=WdUnits.wdCharacter, Count:=5, Extend:=True)
                Try
                    dc.ActiveWindow.Selection.Font.Italic = -1
                Catch ex As Exception

                End Try
            Else
                If b_DayMark Then
                    caption = Format(yr, "") & ChrW(24180) & ChrW(64) & ChrW(31532) _
                                & Format(yr - BeginDayCol + 1, "") & ChrW(24180) & ChrW(24180)
                    caption = caption & rocYear(Format(yr, "")) & ")" & AddinCommon.CommonModule.GetGanZhiYear(Format(yr, "")) & ")"
                Else
                    caption = Format(yr, "") & ChrW(24180) & ChrW(64) & ChrW(30340) & rocYear(Format(yr, "")) & ChrW(24180)
                    caption = caption & AddinCommon.CommonModule.GetGanZhiYear(Format(yr, "")) & ChrW(24180) & ChrW(24180)
                End If

                .Tables(1).Cell(1, 1).Range.Text = caption
                Dim s1 As Selection = dc.ActiveWindow.Selection
                ' The ln <> 0 captions extend the selection nine characters instead of five.
                s1.MoveRight(Unit:=WdUnits.wdCharacter, Count:=9, Extend:=True)

                Try
                    dc.ActiveWindow.Selection.Font.Italic = -1
                Catch ex As Exception

                End Try
            End If
            For i = 1 To 12
                ' Weekday gives 1 for Sunday through 7 for Saturday, so k is the column of the
                ' 1st.
                k = Weekday(CDate(CStr(yr) & "/" & Format(i, "") & "/1"))
                tnum = 3
                ' Two digits a month, the table number less one: month i goes into Tables(i).
                rs = "000102030405060708091011"
                j = Val(Mid(rs, 2 * (i - 1) + 1, 2)) + 1
                With .Tables(j)
                    For r = 1 To 31
                        ' IsDate rejects day numbers past the month's end, such as 30 or 31 in
                        ' February, so only real dates are written.
                        If IsDate(CStr(yr) & "/" & Format(i, "") & "/" & Format(r, "")) Then

                            ' Example: a month starting on Wednesday gives k = 4; day 4 gives
                            ' k+r-1 = 7, so c = 3+1+1 = 5 and j = 0, which writes into row 4,
                            ' column 7.
                            c = tnum + (k + r - 1) \ 7 + 1
                            j = (k + r - 1) Mod 7
                            If j = 0 Then
                                .Cell(c - 1, 7).Range.Text = Format(r, "")
                            Else
                                .Cell(c, j).Range.Text = Format(r, "")
                            End If
                            ' Lets Word and the form process messages between cell writes.
                            System.Windows.Forms.Application.DoEvents()
                        End If
                    Next
                End With

            Next i

            ' Empties the undo list so the cell writes cannot be stepped back one at a time.
            .UndoClear()
        End With
    End Sub
    ''' <summary>
    ''' Copies the whole document through the clipboard into a new blank document and saves that
    ''' under the name picked in the Save As dialog; the clipboard keeps the copied content
    ''' afterwards.
    ''' </summary>
    Sub MakeNoMacroFile(ByVal _doc As Document)
        Dim sSavedFilename As String
        Dim wa As Document

        'OpenDialog
        With Globals.ThisAddIn.Application.FileDialog(MsoFileDialogType.msoFileDialogSaveAs)
            .Show()
            If .SelectedItems.Count > 0 Then
                sSavedFilename = .SelectedItems.Item(1)
                _doc.ActiveWindow.Selection.WholeStory()
                _doc.ActiveWindow.Selection.Copy()
                wa = Globals.ThisAddIn.Application.Documents.Add
                wa.ActiveWindow.Selection.PasteAndFormat(WdRecoveryType.wdFormatOriginalFormatting)
                ' Two Delete calls act on the selection left after the paste, before the save.
                wa.ActiveWindow.Selection.Delete()
                wa.ActiveWindow.Selection.Delete()
                wa.SaveAs(Filename:=sSavedFilename)
                ' The new document is closed without saving again, so only the SaveAs result is
                ' kept.
                wa.Close(SaveChanges:=False)
                MsgBox(AddinCommon.CommonModule.LocalizeChinese("檔案另存為無巨集檔") + sSavedFilename, MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
            End If
        End With

    End Sub
    ''' <summary>
    ''' Takes a year from the user, writes the embedded template to a file, fills the calendar and
    ''' shows it; any exception is shown to the user.
    ''' </summary>
    Public Sub btnMakeCalendar_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim iyr As Integer
        Dim s1$
        Try
            s1 = ""
            ' Clipboard text is saved here and put back only if the method reaches the end without
            ' an exception.
            If Clipboard.ContainsText Then s1 = Clipboard.GetText
            Dim s$, s2$


            s2 = ""
            Dim dt As Date
            dt = Now

            s2 = AddinCommon.CommonModule.GetLocalizedResource("請輸入") & Year(Now).ToString & ChrW(24180) & Chr(13) & Chr(10)

            s2 = s2 & AddinCommon.CommonModule.GetLocalizedResource("請輸入年份")
            yrStr = InputBox(AddinCommon.CommonModule.LocalizeChinese(s2), AddinCommon.CommonModule.GetLocalizedResource("新增行事曆"), CStr(Year(Now)))
            ' An empty or cancelled input ends the method quietly.
            If Trim(yrStr) = "" Then
                Return
            End If
            If Not Integer.TryParse(yrStr, iyr) Then
                MsgBox(AddinCommon.CommonModule.GetLocalizedResource("請輸入數字"), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
                Return
            End If
            ' Years 1920 through 2300 inclusive are accepted.
            If yrStr < 1920 Or yrStr > 2300 Then
                MsgBox(AddinCommon.CommonModule.GetLocalizedResource("超出可支援年分(1920~2300)"), MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
            Else
                Dim res As Byte()

                If AddinCommon.CommonModule.GetUILanguage() = AddinCommon.WordConstant.LanguageUI.zh_TW Then
                    res = My.Resources.CalendarCHT
                Else
                    res = My.Resources.CalendarFile
                End If
                s = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "繁體行事曆")
                Dim di As IO.DirectoryInfo = New IO.DirectoryInfo(s)

                If Not di.Exists Then di.Create()

                'creates file 
                Dim sfile As String = IO.Path.Combine(s, AddinCommon.CommonModule.GetLocalizedResource("行事曆標題") & "行事曆" & yrStr & ".docx")

                ' FileMode.Create overwrites an earlier calendar file for the same year.
                Dim fs As IO.FileStream = New IO.FileStream(sfile, IO.FileMode.Create, IO.FileAccess.Write)
                Dim bWrite As IO.BinaryWriter = New IO.BinaryWriter(fs)
                bWrite.Write(res, 0, res.Length)
                bWrite.Close()
                fs.Close()

                ' Opened hidden so the cell writes run before the window is shown.
                Dim doc2 As Document = Globals.ThisAddIn.Application.Documents.Open(sfile, Visible:=False)
                MakeMonthCalendar(CInt(yrStr), 0, doc2)
                With doc2
                    .ActiveWindow.Visible = True
                    .Save()
                End With
            End If

            If s1.Length > 0 Then Clipboard.SetText(s1)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
        End Try
    End Sub
    ''' <summary>
    ''' Waits until the file in e.Argument can be opened with FileShare.None, which succeeds only
    ''' once no other handle holds it.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        Try
            Dim _fileinfo As FileStream
            Dim _goon As Boolean
            ffile = e.Argument
            _goon = True
            _fileinfo = Nothing
            ' Retries right away after each failed open, with no delay and no cancellation check.
            Do While _goon
                Try
                    _fileinfo = New FileStream(ffile, FileMode.Open, FileAccess.Read, FileShare.None)
                    _goon = False
                Catch ex As Exception

                Finally
                    ' Closes the handle after each successful open, so the file is released again
                    ' once the wait ends.
                    If (_fileinfo IsNot Nothing) Then
                        _fileinfo.Close()
                    End If
                End Try
            Loop

        Catch ex As Exception
            CType(sender, System.ComponentModel.BackgroundWorker).CancelAsync()
        Finally


        End Try
    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)

    End Sub

    ''' <summary>
    ''' Closes the progress form, if one is set, then asks whether to open the folder that holds the
    ''' file.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            If frmProgress IsNot Nothing Then frmProgress.Close()
        Catch ex As Exception

        End Try

        ' The text "XXXX" in the prompt is replaced by the file path, and a literal \n by a line
        ' break.
        Dim answer As MsgBoxResult = MsgBox(AddinCommon.CommonModule.GetLocalizedResource("檔案轉檔完成") + AddinCommon.CommonModule.GetLocalizedResource("是否開啟檔案所在資料夾?").Replace("XXXX", ffile).Replace("\n", vbCrLf), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Globals.ThisAddIn.GetMsgTitle())
        If answer = vbYes Then
            Process.Start("explorer.exe", System.IO.Path.GetDirectoryName(ffile))
        End If
    End Sub

End Class
