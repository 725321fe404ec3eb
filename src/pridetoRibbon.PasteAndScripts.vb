Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports MyCustomControl
Imports PowerTalk.PowerToolCenter

Partial Public Class pridetoRibbon
    Implements IRibbonExtensibility

#Region "pridetoRibbon.coding"

    Dim frmbig5 As frmTransCode

#End Region

#Region "快速編號儲存起來"

    ''' <summary>
    ''' Converts the active document to the current format. It first works out the new format and
    ''' file name from the document's SaveFormat and whether it holds a VB project. It then saves
    ''' under that name in the same folder, closes the document and reopens the new file. Last, it
    ''' sends the original file to the Recycle Bin.
    ''' </summary>
    Sub btnSaveAsNew_Click(ByVal control As IRibbonControl)
        ' Nothing happens, not even the protected-view message, unless the prideto authority check
        ' passes.
        If (CommonFunctions.GetUserAuthLevel() > 0) = False Then Exit Sub
        System.Windows.Forms.Application.DoEvents()

        Dim curDoc As Word.Document
        Dim newName As String = ""
        Dim FullPath As String

        ' Only a normally opened document is handled; a protected-view window gets message 43534
        ' and the Sub exits.
        If Globals.ThisAddIn.Application.ActiveProtectedViewWindow Is Nothing Then
            curDoc = Globals.ThisAddIn.Application.ActiveDocument

            ' Path is empty for a document that was never saved, so FullPath stays "" and the
            ' later deletion of the original is skipped.
            FullPath = curDoc.Path
            If FullPath <> "" Then
                FullPath = curDoc.FullName
            End If

            ' Set only when an already current format carries no macros; it picks message 43478
            ' instead of 43506.
            Dim alreadyCurrent = False

            Dim mySaveFormat As Word.WdSaveFormat
            Dim MyState As MsgBoxResult

            ' Each branch gives the name the extension of the new format.
            Select Case curDoc.SaveFormat
                Case Word.WdSaveFormat.wdFormatDocument 'Word文件格式(.doc)
                    If curDoc.HasVBProject = True Then
                        '儲存文件 內含巨集 \n\n文件將會儲存為.docm檔\n\n是否要繼續?
                        MyState = Dialogs.CenteredDialog.CenteredMsgBox(StringProtection.StringTable.GetString(43370), MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question, Globals.ThisAddIn.GetMsgTitle())
                        ' Cancel ends without saving and before ScreenUpdating is touched. Yes
                        ' picks the macro-enabled format, and any other answer falls through to
                        ' the macro-free format.
                        If MyState = MsgBoxResult.Cancel Then GoTo lineEnd
                        If MyState = MsgBoxResult.Yes Then
                            mySaveFormat = Word.WdSaveFormat.wdFormatXMLDocumentMacroEnabled
                            newName = System.IO.Path.ChangeExtension(curDoc.Name, ".docm")
                        Else
                            mySaveFormat = Word.WdSaveFormat.wdFormatXMLDocument
                            newName = System.IO.Path.ChangeExtension(curDoc.Name, ".docx")
                        End If
                    Else
                        mySaveFormat = Word.WdSaveFormat.wdFormatXMLDocument
                        newName = System.IO.Path.ChangeExtension(curDoc.Name, ".docx")
                    End If
                Case Word.WdSaveFormat.wdFormatTemplate 'Word範本(.dot)
                    If curDoc.HasVBProject = True Then
                        '儲存文件 內含巨集 \n\n文件將會儲存為.dotm檔\n\n是否要繼續?
                        MyState = Dialogs.CenteredDialog.CenteredMsgBox(StringProtection.StringTable.GetString(43398), MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question, Globals.ThisAddIn.GetMsgTitle())
                        If MyState = MsgBoxResult.Cancel Then GoTo lineEnd
                        If MyState = MsgBoxResult.Yes Then
                            mySaveFormat = Word.WdSaveFormat.wdFormatXMLTemplateMacroEnabled
                            newName = System.IO.Path.ChangeExtension(curDoc.Name, ".dotm")
                        Else
                            mySaveFormat = Word.WdSaveFormat.wdFormatXMLTemplate
                            newName = System.IO.Path.ChangeExtension(curDoc.Name, ".dotx")
                        End If
                    Else
                        mySaveFormat = Word.WdSaveFormat.wdFormatXMLTemplate
                        newName = System.IO.Path.ChangeExtension(curDoc.Name, ".dotx")
                    End If
                ' The To range matches every WdSaveFormat value from XMLDocument through
                ' XMLDocumentMacroEnabled. These files are already current, so without a VB
                ' project there is nothing to convert and alreadyCurrent is set.
                Case Word.WdSaveFormat.wdFormatXMLDocument To Word.WdSaveFormat.wdFormatXMLDocumentMacroEnabled 'Word文件格式 (.docx)
                    If curDoc.HasVBProject = True Then
                        '儲存文件 內含巨集 \n\n'文件將會儲存為.docm檔\n\n是否要繼續?
                        MyState = Dialogs.CenteredDialog.CenteredMsgBox(StringProtection.StringTable.GetString(43422), MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question, Globals.ThisAddIn.GetMsgTitle())
                        If MyState = MsgBoxResult.Cancel Then GoTo lineEnd
                        If MyState = MsgBoxResult.Yes Then
                            mySaveFormat = Word.WdSaveFormat.wdFormatXMLDocumentMacroEnabled
                            newName = System.IO.Path.ChangeExtension(curDoc.Name, ".docm")
                        Else
                            mySaveFormat = Word.WdSaveFormat.wdFormatXMLDocument
                            newName = System.IO.Path.ChangeExtension(curDoc.Name, ".docx")
                        End If
                    Else
                        alreadyCurrent = True
                    End If
                Case Word.WdSaveFormat.wdFormatXMLTemplate To Word.WdSaveFormat.wdFormatXMLTemplateMacroEnabled 'Word範本 (.dotx)
                    If curDoc.HasVBProject = True Then
                        '儲存文件 內含巨集 \n\n'文件將會儲存為.dotm檔\n\n是否要繼續?
                        MyState = Dialogs.CenteredDialog.CenteredMsgBox(StringProtection.StringTable.GetString(43450), MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question, Globals.ThisAddIn.GetMsgTitle())
                        If MyState = MsgBoxResult.Cancel Then GoTo lineEnd
                        If MyState = MsgBoxResult.Yes Then
                            mySaveFormat = Word.WdSaveFormat.wdFormatXMLTemplateMacroEnabled
                            newName = System.IO.Path.ChangeExtension(curDoc.Name, ".dotm")
                        Else
                            mySaveFormat = Word.WdSaveFormat.wdFormatXMLTemplate
                            newName = System.IO.Path.ChangeExtension(curDoc.Name, ".dotx")
                        End If
                    Else
                        alreadyCurrent = True
                    End If

                ' Any other format leaves newName empty, which leads to message 43506 with no
                ' save.
                Case Else
                    newName = ""
            End Select

            ' Screen updating stays off through save, close and reopen, and is turned back on at
            ' the end of this branch, even when a step throws.
            Globals.ThisAddIn.Application.ScreenUpdating = False
            Try
                If newName <> "" Then
                    ' ReadOnly is captured before Close, because the same value is reused both as
                    ' the read-only recommendation for SaveAs2 and as the ReadOnly flag when
                    ' reopening.
                    Dim MyReadOnlyValue As Boolean = curDoc.ReadOnly
                    Dim myNewFileName As String = System.IO.Path.Combine(curDoc.Path, newName)

                    ' Alerts are suppressed only around SaveAs2 and Close so no prompt interrupts
                    ' the conversion; they are restored immediately after, even when either step
                    ' throws.
                    Globals.ThisAddIn.Application.DisplayAlerts = Word.WdAlertLevel.wdAlertsNone
                    Try
                        curDoc.SaveAs2(myNewFileName, FileFormat:=mySaveFormat, ReadOnlyRecommended:=MyReadOnlyValue, CompatibilityMode:=14)
                        curDoc.Close()
                    Finally
                        Globals.ThisAddIn.Application.DisplayAlerts = Word.WdAlertLevel.wdAlertsAll
                    End Try

                    Globals.ThisAddIn.Application.Documents.Open(myNewFileName, ReadOnly:=MyReadOnlyValue) '開啟新儲存的檔案
                    ' The name is read back from the reopened active document so the comparison
                    ' below uses the path as Word reports it.
                    myNewFileName = Globals.ThisAddIn.Application.ActiveDocument.FullName

                    ' The original is deleted only if it had been saved and its path differs from
                    ' the new file. It goes to the Recycle Bin, and both paths are then passed to
                    ' UpdateCustomFile.
                    If FullPath <> "" And FullPath <> myNewFileName Then
                        My.Computer.FileSystem.DeleteFile(FullPath, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)

                        UpdateCustomFile(FullPath, myNewFileName, False)
                    End If

                Else
                    If alreadyCurrent Then
                        Dialogs.CenteredDialog.CenteredMsgBox(StringProtection.StringTable.GetString(43478), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
                    Else
                        Dialogs.CenteredDialog.CenteredMsgBox(StringProtection.StringTable.GetString(43506), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
                    End If
                End If

            Finally
                Globals.ThisAddIn.Application.ScreenUpdating = True
            End Try
            curDoc = Nothing
        Else
            Dialogs.CenteredDialog.CenteredMsgBox(StringProtection.StringTable.GetString(43534), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
            Exit Sub
        End If
lineEnd:
    End Sub

#End Region

#Region "複製上一段編號"
    ''' <summary>
    ''' The form (CommonModule.AutoPasteForm) is created on the first click and reused afterwards. The Finally block resets its
    ''' progress bar to 0 and shows it modally after the creation attempt, unless that attempt
    ''' threw and left no form.
    ''' </summary>
    Sub btnSuperPaste_Click(ByVal control As IRibbonControl)
        System.Windows.Forms.Application.DoEvents()
        Try
            If AddinCommon.CommonModule.AutoPasteForm Is Nothing Then
                AddinCommon.CommonModule.AutoPasteForm = New frmAutoPaste
            End If
        Catch ex As Exception
            Dialogs.CenteredDialog.CenteredMsgBox(ex.Message, MsgBoxStyle.Critical, Globals.ThisAddIn.GetMsgTitle())
        Finally
            If AddinCommon.CommonModule.AutoPasteForm IsNot Nothing Then
                AddinCommon.CommonModule.AutoPasteForm.pgb1.Value = 0

                AddinCommon.CommonModule.AutoPasteForm.ShowDialog()
            End If
        End Try
    End Sub


#End Region

#Region "AS BIG5 複製內容 "

    ''' <summary>
    ''' One converter window is kept in frmbig5 and reused. Show plus Activate opens it modelessly
    ''' and brings an already open instance to the front.
    ''' </summary>
    Sub btnCopyAsBig5_Click(ByVal control As IRibbonControl)
        '開新選轉檔案
        If isNothing(frmbig5) OrElse Globals.ThisAddIn.IsFormClosed(frmbig5) Then '非物件
            frmbig5 = New frmTransCode
        End If
        frmbig5.Show()
        frmbig5.Activate()

    End Sub

#End Region

#Region "產出會議標籤 "
    Sub btnMeetingLabel_Click(ByVal control As IRibbonControl)
        ' A blank document is created first and handed to the label form, which works on it while
        ' shown modally; Word is activated afterwards to take focus back.
        Dim newDoc As Word.Document = (Globals.ThisAddIn.Application.Documents).Add(DocumentType:=Word.WdNewDocumentType.wdNewBlankDocument)

        Dim newfrm As New frmMeetingLabel(newDoc)

        newfrm.ShowDialog()
        Globals.ThisAddIn.Application.Activate()

    End Sub

#End Region

#Region "F19 上標"
    ''' <summary>
    ''' 取得上一個相對按鈕狀態
    ''' </summary>
    ''' <remarks></remarks>
    Private lastScriptButtonId As String

    ''' <summary>
    ''' Handles three buttons by Id and remembers the last explicit choice in lastScriptButtonId.
    ''' btnScript repeats that choice, meaning superscript when nothing or btnSuperscript was chosen
    ''' and subscript otherwise; btnSuperscript records itself and applies superscript; any other Id
    ''' records itself and applies subscript. Example: clicking btnSubscript and then btnScript
    ''' gives ValueMode 1, so subscript.
    ''' </summary>
    Sub btnSuperscript_Click(ByVal control As IRibbonControl, ByVal value As Boolean)
        If (CommonFunctions.GetUserAuthLevel() > 0) = False Then Exit Sub
        Dim ValueMode As Integer = 0
        Select Case control.Id
            Case "btnScript"
                Select Case lastScriptButtonId
                    Case "", "btnSuperscript"
                        ValueMode = 0
                    Case Else
                        ValueMode = 1
                End Select

            Case "btnSuperscript"
                lastScriptButtonId = control.Id
                ValueMode = 0
            Case Else
                lastScriptButtonId = control.Id
                ValueMode = 1
        End Select

        If ValueMode = 0 Then
            ' The opposite property is cleared first when set, so the selection is not left both
            ' superscript and subscript.
            If Globals.ThisAddIn.Application.Selection.Font.Subscript = True Then
                Globals.ThisAddIn.Application.Selection.Font.Subscript = False
            End If

            Globals.ThisAddIn.Application.Selection.Font.Superscript = 9999998
        Else
            If Globals.ThisAddIn.Application.Selection.Font.Superscript = True Then
                Globals.ThisAddIn.Application.Selection.Font.Superscript = False
            End If

            Globals.ThisAddIn.Application.Selection.Font.Subscript = 9999998
        End If

        ' Invalidating makes the ribbon query the image and pressed callbacks again, so the split
        ' button shows the newly remembered direction.
        InvalidateScriptButtons()
    End Sub

    ''' <summary>
    ''' Uses the same rule as btnScript in the click handler: empty or btnSuperscript shows the
    ''' superscript image, and anything else shows the subscript image.
    ''' </summary>
    Function btnScript_getImage(control As IRibbonControl) As String
        Select Case lastScriptButtonId
            Case "", "btnSuperscript"
                Return "new_script_sup.png"
            Case Else
                Return "new_script_sub.png"
        End Select
    End Function

    Sub InvalidateScriptButtons()
        ribbon.InvalidateControl("btnScript")
        ribbon.InvalidateControl("btnSuperscript")
        ribbon.InvalidateControl("btnSubscript")
    End Sub

    ''' <summary>
    ''' 取得目前狀態
    ''' </summary>
    ''' <param name="control"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function btnScript_getPressed(control As IRibbonControl) As Boolean
        ' The pressed state is taken from Word's built-in Superscript or Subscript command via
        ' GetPressedMso, chosen by the remembered Id with the same rule as the click.
        Select Case lastScriptButtonId
            Case "", "btnSuperscript"
                Return Globals.ThisAddIn.Application.CommandBars.GetPressedMso("Superscript")
            Case Else
                Return Globals.ThisAddIn.Application.CommandBars.GetPressedMso("Subscript")
        End Select
    End Function

    Function btnSuperscript_getPressed(control As IRibbonControl) As Boolean
        ' Pressed only when the selection's Superscript property compares equal to True.
        Return Globals.ThisAddIn.Application.Selection.Font.Superscript = True

    End Function


    Function btnSubscript_getPressed(control As IRibbonControl) As Boolean
        ' Pressed only when the selection's Subscript property compares equal to True.
        Return Globals.ThisAddIn.Application.Selection.Font.Subscript = True

    End Function

#End Region

#Region "呈現圖檔及Button文字與框線交錯變換"
    ''' <summary>
    ''' Chooses which of two resource-string pairs the shading labels use; in this code it is only
    ''' read, never assigned.
    ''' </summary>
    Dim CsBtnIsTextLabel As Boolean '註記SAYSBUTTON的呈現方式

    ''' <summary>
    ''' Returns Nothing before choosing any label when the user's authorization level is 0 or below.
    ''' Otherwise btnCharShading gets 44200 or 44232, and every other Id gets 44264 or 44296, picked
    ''' by CsBtnIsTextLabel.
    ''' </summary>
    Function btnCharShading_getLabel(control As IRibbonControl) As String
        If Not (CommonFunctions.GetUserAuthLevel() > 0) Then Return Nothing

        Select Case control.Id
            Case "btnCharShading"
                If CsBtnIsTextLabel Then
                    Return StringProtection.StringTable.GetString(44200)
                Else
                    '呈現所有字帶底線
                    Return StringProtection.StringTable.GetString(44232)
                End If
            Case Else
                If CsBtnIsTextLabel Then
                    Return StringProtection.StringTable.GetString(44264)
                Else
                    '框線清除
                    Return StringProtection.StringTable.GetString(44296)
                End If
        End Select
    End Function

#End Region


End Class
