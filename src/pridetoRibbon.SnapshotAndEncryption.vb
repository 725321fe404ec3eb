Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports System
Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.IO
Imports PowerTool.DocumentExtended.Utilities
Imports PowerTool


Partial Public Class pridetoRibbon

    ''' <summary>
    ''' 建立快照(本地文件)
    ''' 在执行某些操作之前,建立一个副本,以便保存快照
    ''' </summary>
    ''' <param name="control"></param>
    ''' <remarks></remarks>
    Public Sub btnCreateSnapShot_Click(ByVal control As IRibbonControl)
        If Not (CommonFunctions.GetUserAuthLevel() > 0) Then Exit Sub
        Try
            Dim activeDoc = Globals.ThisAddIn.Application.ActiveDocument
            ' An empty Path means the document has never been saved to disk, so there is no file
            ' to copy and the user only gets a message.
            If (activeDoc.Path = "") Then
                Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(51932)), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
            Else
                ' The snapshot is a file copy of what is on disk, so unsaved edits have to be
                ' written first or the copy would miss them.
                If Not activeDoc.Saved Then
                    activeDoc.Save()
                End If
                Dim nameFileWithoutExtension = System.IO.Path.GetFileNameWithoutExtension(activeDoc.FullName)
                Dim extFile = System.IO.Path.GetExtension(activeDoc.FullName)
                Dim folderName As String = activeDoc.Path

                ' A 14-digit year-to-second stamp that goes into the snapshot file name, so copies
                ' taken in different seconds get different names.
                Dim formattedFromDate As String = DateTime.Now.ToString("yyyyMMddHHmmss")
                Dim prop As DocumentProperty = Nothing
                Dim count As Integer
                ' Looking up a custom property that does not exist raises an exception. It is
                ' swallowed here, so prop stays Nothing and the property is created below.
                Try
                    prop = activeDoc.CustomDocumentProperties(StringProtection.StringTable.GetString(51984))
                Catch ex As Exception
                End Try
                ' On the first snapshot the counter starts at 0 and is added as a number property.
                ' Later snapshots read the stored value and increase it by one.
                If prop Is Nothing Then
                    count = 0
                    prop = activeDoc.CustomDocumentProperties.Add(StringProtection.StringTable.GetString(51984), False, MsoDocProperties.msoPropertyTypeNumber, count)
                Else
                    count = prop.Value + 1
                    prop.Value = count
                End If
                ' The counter was changed after the earlier save, so the document is saved again.
                ' The copied file then carries the updated counter.
                activeDoc.Save()
                Dim number = 99
                ' Maps the ever-growing counter onto a sequence number from 1 to 99. For example,
                ' count 0 gives 1, count 98 gives 99 and count 99 wraps back to 1.
                Dim xulie As Integer = count Mod number + 1

                ' The snapshot folder sits next to the document and is named from the document's
                ' base name plus resource text.
                folderName = IO.Path.Combine(folderName, nameFileWithoutExtension & StringProtection.StringTable.GetString(52070) & AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(52076)))

                ' The folder is created only when missing, so later snapshots reuse it.
                If Not My.Computer.FileSystem.DirectoryExists(folderName) Then
                    My.Computer.FileSystem.CreateDirectory(folderName)
                End If

                ' The target name is built from the base name, the timestamp, the sequence number
                ' (formatted with a resource format string) and the original extension, inside the
                ' snapshot folder.
                nameFileWithoutExtension = IO.Path.Combine(folderName, nameFileWithoutExtension & formattedFromDate & xulie.ToString(StringProtection.StringTable.GetString(52104)) & extFile)

                ' Overwrite is True, so a target with the same name replaces the existing file
                ' instead of failing.
                My.Computer.FileSystem.CopyFile(activeDoc.FullName, nameFileWithoutExtension, True)
            End If

        Catch ex As Exception
            ' Any failure in the steps above, including the save, the property work or the copy,
            ' ends as a message box with the exception text.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
        End Try
    End Sub

    ''' <summary>
    ''' 拆分内容
    ''' </summary>
    ''' <param name="control"></param>
    ''' <remarks></remarks>
    Public Sub btnFileContentEncrypt_Click(ByVal control As IRibbonControl)
        Dim sel = Globals.ThisAddIn.Application.Selection
        If sel IsNot Nothing Then
            ' Only the length of the first paragraph of the selection is checked before the form
            ' opens: it must hold more than its paragraph mark. The rest of the selection does not
            ' affect this test.
            Dim count = Globals.ThisAddIn.Application.Selection.Paragraphs.Item(1).Range.Text.Length
            If count > 1 Then
                Dim frm As frmContentEncrypt = New frmContentEncrypt
                ' The form receives ShowType 0 here and 1 in the output command. The same property
                ' tells the two entry points apart.
                frm.ShowType = 0
                frm.Show()
            Else
                Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(52112)), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' 输出内容
    ''' </summary>
    ''' <param name="control"></param>
    ''' <remarks></remarks>
    Public Sub btnFileContentDecrypt_Click(ByVal control As IRibbonControl)
        Dim sel = Globals.ThisAddIn.Application.Selection
        If sel IsNot Nothing Then
            Dim count = Globals.ThisAddIn.Application.Selection.Paragraphs.Item(1).Range.Text.Length
            If count > 0 Then
                Dim frm As frmContentEncrypt = New frmContentEncrypt
                frm.ShowType = 1
                frm.Show()
            Else
                Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(52148)), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' 拆分文档、合并文档
    ''' </summary>
    ''' <param name="control"></param>
    ''' <remarks></remarks>
    Public Sub btnFileContentBreakSingle_Click(ByVal control As IRibbonControl)
        If Not (CommonFunctions.GetUserAuthLevel() > 0) Then Exit Sub
        Dim lstFiles As New List(Of String)
        ' The button's Tag chooses the mode. One tag acts on the active document, and every other
        ' tag goes through a file picker.
        If control.Tag = StringProtection.StringTable.GetString(52184) Then
            Dim doc = Globals.ThisAddIn.Application.ActiveDocument
            ' A document that already has a path is saved so the form works on the current content
            ' on disk.
            If Not doc.Path = "" Then
                doc.Save()
            Else
                ' For a document never saved, the user is asked first. OK runs a built-in Office
                ' command and Cancel abandons the command.
                Dim result = Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(52214)).Replace(StringProtection.StringTable.GetString(52250), StringProtection.StringTable.GetString(52264)), MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, Globals.ThisAddIn.GetMsgTitle())

                If (result = Microsoft.VisualBasic.MsgBoxResult.Ok) Then
                    Globals.ThisAddIn.Application.CommandBars.ExecuteMso(StringProtection.StringTable.GetString(52272))
                Else
                    Exit Sub
                End If
            End If

            ' Path is checked again because the built-in command may leave the document without a
            ' path. In that case no form opens.
            If Not doc.Path = "" Then
                lstFiles.Add(doc.FullName)
                Dim frm As frmFileEncrypt = New frmFileEncrypt
                ' CloseCurrent is set only in this active-document branch, never for files picked
                ' from the dialog.
                frm.CloseCurrent = True
                frm.ShowType = 2
                frm.FileName = lstFiles
                frm.Show()
            End If
        Else
            ' The filter and title depend on the Tag, so each button offers its own file types.
            Dim open As New OpenFileDialog
            If (control.Tag = StringProtection.StringTable.GetString(52516)) Then
                open.Filter = StringProtection.StringTable.GetString(52306)
                open.Title = AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(52336))
            Else
                open.Filter = StringProtection.StringTable.GetString(52372)
                open.Title = AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(52466))
            End If
            open.Multiselect = True
            If open.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim isLowversion As Boolean = False  '如果选择了低版本的文件则为True
                Dim fileCount = 0
                ' Each picked file is classified by GetBreakFileFormat. One tag keeps the files
                ' for which it returns 0 (not encrypted), and every other tag keeps the encrypted
                ' ones. Rejected files are counted in fileCount.
                For Each filename As String In open.FileNames()
                    Select Case control.Tag
                        Case StringProtection.StringTable.GetString(52516)
                            If CommonFunctions.GetBreakFileFormat(filename, "") = 0 Then
                                lstFiles.Add(filename)
                            Else
                                fileCount = fileCount + 1
                                isLowversion = True
                            End If
                        Case Else
                            If CommonFunctions.GetBreakFileFormat(filename, "") Then
                                lstFiles.Add(filename)
                            Else
                                fileCount = fileCount + 1
                                isLowversion = True
                            End If
                    End Select
                Next
                ' The form to open is chosen by the Tag. A tag matching neither case opens no form
                ' and shows no message.
                Select Case control.Tag
                    Case StringProtection.StringTable.GetString(52516)
                        If isLowversion Then
                            ' The placeholder in the message is replaced with the number of
                            ' rejected files. For example, 2 rejected out of 5 picked reports 2,
                            ' and the remaining 3 still go to the form.
                            Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(52530)).Replace(StringProtection.StringTable.GetString(52566), fileCount.ToString()), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
                        End If
                        ' If every picked file was rejected, the list is empty, so the command
                        ' stops after the message instead of opening an empty form.
                        If lstFiles.Count = 0 Then
                            Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(52584)), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
                            Exit Sub
                        End If
                        Dim frm As frmFileEncrypt = New frmFileEncrypt
                        frm.ShowType = 2
                        frm.FileName = lstFiles
                        frm.Show()
                    Case StringProtection.StringTable.GetString(52620)
                        If isLowversion Then
                            Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(52640)).Replace(StringProtection.StringTable.GetString(52676), fileCount.ToString()), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
                        End If
                        If lstFiles.Count = 0 Then
                            Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(52694)), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
                            Exit Sub
                        End If
                        Dim frm As frmFileEncrypt = New frmFileEncrypt
                        ' ShowType 3 makes the same form decrypt the files, while the other case
                        ' passes ShowType 2 to encrypt them. Both get the filtered list.
                        frm.ShowType = 3
                        frm.FileName = lstFiles
                        frm.Show()
                End Select
            End If
        End If
    End Sub

End Class
