Imports Office = Microsoft.Office.Core
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Microsoft.VisualBasic
Imports System
Imports System.Math
Imports System.Windows.Forms
Imports System.Drawing
Imports Microsoft.Win32
Imports System.Management
Imports System.ComponentModel
Imports System.IO
Imports DotMaysWind.Office
Imports DotMaysWind.Office.Word
Imports PowerToolCenter
Partial Public Class pridetoRibbon
    Implements Office.IRibbonExtensibility
    Private m_sSettingType As String
    Private m_sLabel As String

    ''' <summary>
    ''' Renames the active document by saving it under a new name in the same folder, closing it,
    ''' reopening the new file and removing the original. The control Id decides which dialog
    ''' supplies the name. Protected-view windows and documents never saved to disk are refused with
    ''' a message, and any exception is shown in a message box instead of being propagated.
    ''' </summary>
    Public Sub btnRenameFile_Click(control As Office.IRibbonControl)
        Try
            Dim strFileName As String = ""
            If Globals.ThisAddIn.Application.ActiveProtectedViewWindow Is Nothing = True Then
                Dim filePath As String = Globals.ThisAddIn.Application.ActiveDocument.Path
                ' Path is empty for a document that was never saved, so there is no folder on disk
                ' to rename within.
                If filePath = "" Then
                    Dialogs.CenteredDialog.CenteredMsgBox(Globals.ThisAddIn.Translate("当前文档必须保存到硬盘才能使用该功能！"), MsgBoxStyle.Exclamation)
                    Exit Sub
                End If

                ' Starts from the current format; only the format dialog can change it, so the
                ' encoding branch keeps the existing format.
                Dim oWrdFormat As WdSaveFormat = Globals.ThisAddIn.Application.ActiveDocument.SaveFormat
                Dim strFullName As String = Globals.ThisAddIn.Application.ActiveDocument.FullName
                Dim strFileNameOnly As String = Path.GetFileNameWithoutExtension(strFullName)
                Dim strFileNameExt As String = Path.GetExtension(strFullName)
                ' Set only by the encoding branch so that the save still proceeds when the new
                ' name equals the old one.
                Dim bForceExtension As Boolean = False

                ' An Id that matches neither resource leaves strFileName empty, and the guard
                ' below then skips the whole rename.
                Select Case control.Id
                    Case StringProtection.StringTable.GetString(45370)
                        Dim fxFileRename = New frmFileRename() With {
                            .FileName = strFileNameOnly,
                            .FileFormat = Globals.ThisAddIn.Application.ActiveDocument.SaveFormat
                        }
                        fxFileRename.ShowDialog()
                        ' Cancelling either dialog exits before any file is touched.
                        If fxFileRename.DialogResult = DialogResult.OK Then
                            strFileName = fxFileRename.FileName : oWrdFormat = fxFileRename.FileFormat
                        Else
                            Exit Sub
                        End If

                    Case StringProtection.StringTable.GetString(45400)
                        Dim fxRenameEncoding = New frmRenameEncoding() With {
                            .OldFileName = strFileNameOnly
                        }
                        If fxRenameEncoding.ShowDialog = DialogResult.OK Then
                            strFileName = fxRenameEncoding.NewFileName : bForceExtension = True
                        Else
                            Exit Sub
                        End If
                End Select

                ' Requires a non-empty name that differs from the current base name unless the
                ' encoding path forced it; keeping the same name in the format dialog therefore
                ' does nothing, even if another format was chosen.
                If Not strFileName = "" And (Not strFileName = strFileNameOnly Or bForceExtension = True) Then
                    ' The extension follows the target save format: each of the four XML document
                    ' and template formats has its own resource string, and every other format
                    ' shares the fallback.
                    Select Case oWrdFormat
                        Case WdSaveFormat.wdFormatXMLTemplate
                            strFileNameExt = StringProtection.StringTable.GetString(45438)
                        Case WdSaveFormat.wdFormatXMLTemplateMacroEnabled
                            strFileNameExt = StringProtection.StringTable.GetString(45452)
                        Case WdSaveFormat.wdFormatXMLDocument
                            strFileNameExt = StringProtection.StringTable.GetString(45466)
                        Case WdSaveFormat.wdFormatXMLDocumentMacroEnabled
                            strFileNameExt = StringProtection.StringTable.GetString(45480)
                        Case Else
                            strFileNameExt = StringProtection.StringTable.GetString(45494)
                    End Select

                    ' IndexOf tests whether the extension text appears anywhere in the typed name,
                    ' not only at its end, before appending it.
                    If strFileName.IndexOf(strFileNameExt) < 0 Then strFileName = strFileName & strFileNameExt
                    ' The read-only state is captured before the close so that both SaveAs2 and
                    ' the reopen carry it over.
                    Dim bReadOnly As Boolean = Globals.ThisAddIn.Application.ActiveDocument.ReadOnly
                    ' Joins the original folder, a resource string and the new name, so the new
                    ' file stays in the same folder.
                    filePath = filePath & StringProtection.StringTable.GetString(45506) & strFileName

                    ' Alerts are switched off only around the save and close, so that neither step
                    ' raises a prompt; they come back on even when either step throws.
                    Globals.ThisAddIn.Application.DisplayAlerts = WdAlertLevel.wdAlertsNone
                    Try
                        Globals.ThisAddIn.Application.ActiveDocument.SaveAs2(filePath, oWrdFormat, , , , , bReadOnly)
                        Globals.ThisAddIn.Application.ActiveDocument.Close()
                    Finally
                        Globals.ThisAddIn.Application.DisplayAlerts = WdAlertLevel.wdAlertsAll
                    End Try
                    ' Reopening makes the new file the active document; its FullName is read back
                    ' for the comparison below.
                    Globals.ThisAddIn.Application.Documents.Open(filePath, , bReadOnly)
                    filePath = Globals.ThisAddIn.Application.ActiveDocument.FullName

                    ' The old file is handled only when its path differs from the reopened one
                    ' ignoring case, so a rename that changes only letter case keeps the file.
                    If Not strFullName = "" And Not String.Equals(strFullName, filePath, StringComparison.OrdinalIgnoreCase) Then
                        My.Computer.FileSystem.DeleteFile(strFullName)
                        UpdateCustomFile(strFullName, filePath, False)
                    End If
                End If
            Else
                ' Reached when a protected-view window is active; ActiveDocument is never read in
                ' that case.
                Dialogs.CenteredDialog.CenteredMsgBox(Globals.ThisAddIn.Translate(StringProtection.StringTable.GetString(45512)), MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            Dialogs.CenteredDialog.CenteredMsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the dialog that merges chosen .doc/.docx files into one document.
    ''' </summary>
    Public Sub btnMergeDocument_Click(control As Office.IRibbonControl)
        Using frmMerge As New frmMergeDocument()
            frmMerge.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' The pressed state of the ribbon toggle is passed straight to showHiddenTab.
    ''' </summary>
    Public Sub btnDeveloper_Click(control As Office.IRibbonControl, value As Boolean)
        showHiddenTab(value)
    End Sub

    ''' <summary>
    ''' Reads the pressed state from the live visibility of the built-in control named by the
    ''' resource string, so the toggle reflects changes made outside the add-in.
    ''' </summary>
    Public Function btnDeveloper_getPressed(control As Office.IRibbonControl) As Boolean
        Return Globals.ThisAddIn.Application.CommandBars.GetVisibleMso(StringProtection.StringTable.GetString(45552))
    End Function

    ''' <summary>
    ''' Dispatches on m_sSettingType; an empty value runs the same action as the first listed
    ''' setting, and an unrecognised value does nothing.
    ''' </summary>
    Public Sub btnText_Click(control As Office.IRibbonControl)
        Select Case m_sSettingType
            Case "", StringProtection.StringTable.GetString(45580) : btnTrimSpace_Click(control)
            Case StringProtection.StringTable.GetString(45608) : btnBanToQuan_Click(control)
            Case StringProtection.StringTable.GetString(45636) : btnDouToDun_Click(control)
        End Select
    End Sub

    Public Function btnText_getLabel(control As Office.IRibbonControl) As String
        Return m_sLabel
    End Function

    ''' <summary>
    ''' Returns either a resource string (for the empty and fallback cases) or a picture object
    ''' built from an embedded resource. Each picture branch checks a resource's runtime type name
    ''' to choose between conversion as an Icon and as an Image.
    ''' </summary>
    Public Function btnText_getImage(control As Office.IRibbonControl) As Object
        Select Case m_sSettingType
            Case "", StringProtection.StringTable.GetString(45662) : Return StringProtection.StringTable.GetString(45690)
            Case StringProtection.StringTable.GetString(45744)
                Dim TypeRet As Type
                ' 获得向资源中添加的 Bitmap 的类型。
                TypeRet = My.Resources.ResourceManager.GetObject(StringProtection.StringTable.GetString(45772)).GetType()
                ' 判断类型是否为 Icon 类型。
                If TypeRet.Name = StringProtection.StringTable.GetString(45790) Then
                    Return RunTime.ActiveXImage.IconToPicture(CType(My.Resources.ResourceManager.GetObject("trimSpace"), Icon))
                End If
                Return RunTime.ActiveXImage.ImageToPicture(CType(My.Resources.ResourceManager.GetObject("trimSpace"), Image))

            Case StringProtection.StringTable.GetString(45838)
                Dim TypeRet As Type
                ' 获得向资源中添加的 Bitmap 的类型。
                TypeRet = My.Resources.ResourceManager.GetObject(StringProtection.StringTable.GetString(45864)).GetType()
                ' 判断类型是否为 Icon 类型。
                If TypeRet.Name = StringProtection.StringTable.GetString(45882) Then
                    Return RunTime.ActiveXImage.IconToPicture(CType(My.Resources.ResourceManager.GetObject("lightEdit"), Icon))
                End If
                Return RunTime.ActiveXImage.ImageToPicture(CType(My.Resources.ResourceManager.GetObject("lightEdit"), Image))

            Case Else
                Return StringProtection.StringTable.GetString(45930)

        End Select
    End Function

    Public Sub btnMagnifyer_Click(control As Office.IRibbonControl)
        ' Looks for the program in the Windows system folder and starts it only if the file exists
        ' there; otherwise it shows a warning.
        Dim dirFile As String = Environment.GetFolderPath(Environment.SpecialFolder.System)
        Dim strFileName As String = Path.Combine(dirFile, StringProtection.StringTable.GetString(45984))
        If My.Computer.FileSystem.FileExists(strFileName) Then
            Process.Start(strFileName)
        Else
            Dialogs.CenteredDialog.CenteredMsgBox(Globals.ThisAddIn.Translate(StringProtection.StringTable.GetString(46010)), MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' 删除文档中每一页后面的表格
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RemoveTailTable(ByVal myDoc As Word.Document)
        '删除整个第一行
        myDoc.Tables(1).Rows(1).Select()
        myDoc.ActiveWindow.Selection.Delete(Word.WdUnits.wdCharacter, 1)
        For i As Integer = 1 To 12

            ' Reads the resource string as consecutive two-character numbers: iteration i takes
            ' characters 2i-1 and 2i and adds 1 to their numeric value to get the table index. For
            ' example, i = 3 reads characters 5 and 6.
            Dim strT1 As String = StringProtection.StringTable.GetString(46038)
            Dim whichTable As Integer = CInt(Val(Mid(strT1, 2 * (i - 1) + 1, 2)) + 1)
            Dim b As Word.Table = myDoc.Tables(whichTable)
            '删除整行
            myDoc.Range(b.Rows(4).Range.Start, b.Rows(9).Range.End).Delete()
        Next
        ' Clearing the undo stack means these deletions cannot be undone from Word.
        Call myDoc.UndoClear()
    End Sub

    ''' <summary>
    ''' 删除文档中每一页后面的表格
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RemoveTailTableAndDeletePages(ByVal myDoc As Word.Document)
        '删除整个第一行
        myDoc.Tables(1).Rows(1).Select()
        myDoc.ActiveWindow.Selection.Delete(Word.WdUnits.wdCharacter, 1)
        For i As Integer = 1 To 12

            ' Uses the same two-character table-index scheme as RemoveTailTable, but reads a
            ' different resource string.
            Dim strT1 As String = StringProtection.StringTable.GetString(46090)
            Dim whichTable As Integer = CInt(Val(Mid(strT1, 2 * (i - 1) + 1, 2)) + 1)
            Dim b As Word.Table = myDoc.Tables(whichTable)
            '删除整行
            myDoc.Range(b.Rows(4).Range.Start, b.Rows(9).Range.End).Delete()
        Next
        ' The leading page is removed only when the document's page-count property is greater than
        ' 1.
        If myDoc.BuiltInDocumentProperties(Word.WdBuiltInProperty.wdPropertyPages).Value > 1 Then Call DeletePages(myDoc)
        Call myDoc.UndoClear()
    End Sub

    Private Sub DeletePages(ByVal myDoc As Word.Document)
        ' Screen updating stays off while the range is deleted and the cursor moves, and is
        ' switched back on at the end.
        Globals.ThisAddIn.Application.ScreenUpdating = False
        Dim totalPages As Integer = CInt(myDoc.BuiltInDocumentProperties(Word.WdBuiltInProperty.wdPropertyPages).Value)
        Dim rngPRE As Word.Range
        ' GoTo with a count of 2 from the first page finds where page 2 begins, and the range is
        ' built from one character before that position.
        rngPRE = myDoc.Range(myDoc.GoTo(Word.WdGoToItem.wdGoToPage, Word.WdGoToDirection.wdGoToFirst, 2).Start - 1)
        rngPRE.Delete()
        ' EndKey and TypeParagraph append an empty paragraph at the end of the document, then
        ' HomeKey returns the selection to the top.
        myDoc.ActiveWindow.Selection.EndKey(Word.WdUnits.wdStory)
        myDoc.ActiveWindow.Selection.TypeParagraph()
        myDoc.ActiveWindow.Selection.HomeKey(Word.WdUnits.wdStory)
        Globals.ThisAddIn.Application.ScreenUpdating = True
    End Sub

End Class
