Imports System.IO
Imports Microsoft.Office.Core
Imports StringProtection
Imports AddInCore
Imports Dialogs

Partial Public Class pridetoRibbon
    Implements IRibbonExtensibility

    '菜单可用标识
    Private Shared menuEnabled As Boolean

#Region "通用"
    ''' <summary>
    ''' Returns the stored registration (name and key); the key argument is not used.
    ''' </summary>
    Private Function GetRegistrationInfo(ByVal c As String) As PowerToolCenter.Register.UserInfo
        Dim regInfo As PowerToolCenter.Register.UserInfo = Nothing
        PowerToolCenter.Register.GetRegInfo(regInfo)
        Return regInfo
    End Function
    ''' <summary>
    ''' Walks the ribbon XML depth-first and invalidates each control whose node carries the
    ''' matching attribute value, so Word queries that control's callbacks again. Nothing runs
    ''' unless IsEnabled(196) holds. Every recursive call has its own Try, so an error in one child
    ''' is swallowed there and its siblings are still visited.
    ''' </summary>
    Public Shared Sub InvalidateRibbonXmlControls(ByVal _note As System.Xml.XmlNode)
        If StringTable.IsEnabled(196) Then
            Try
                Dim node_list As New List(Of System.Xml.XmlNode)
                If _note.ChildNodes.Count > 0 Then
                    ' Passes only when the node has attributes and the named one exists. The
                    ' attribute read on the next line uses a separate key, and if that key is
                    ' missing the exception skips this node's children as well.
                    If _note.Attributes IsNot Nothing AndAlso _note.Attributes(StringTable.GetString(35962)) IsNot Nothing Then
                        If _note.Attributes(StringTable.GetString(35986)).[Value] = StringTable.GetString(36010) Then
                            ribbon.InvalidateControl(_note.Attributes.Item(StringTable.GetString(36060)).[Value])
                        End If
                    End If

                    ' Children are gathered first and visited after the loop, so a parent is
                    ' always invalidated before its descendants.
                    For Each childnote As System.Xml.XmlNode In _note.ChildNodes
                        node_list.Add(childnote)
                    Next
                Else
                    ' Leaf nodes get the same test but use their own separately fetched key
                    ' strings.
                    If _note.Attributes IsNot Nothing AndAlso _note.Attributes(StringTable.GetString(36068)) IsNot Nothing Then
                        If _note.Attributes(StringTable.GetString(36092)). _
                            [Value] = StringTable.GetString(36116) Then
                            ribbon.InvalidateControl(_note.Attributes.Item(StringTable.GetString(36166)). _
                                [Value])
                        End If
                    End If
                End If

                If node_list.Count > 0 Then
                    For Each node As System.Xml.XmlNode In node_list
                        InvalidateRibbonXmlControls(node)
                    Next
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
    '自定义控件在启用卸载项时进行控件状态设置
    Public Shared Sub SetRibbonControlEnabled(ByVal Enabled As Boolean)
        ' Builds a menu name and loads the matching decrypted ribbon XML, then refreshes the
        ' controls it lists.
        Dim sysv As Integer
        Dim sufix As String
        Dim menuName As String

        menuEnabled = Enabled
        menuName = StringTable.GetString(36174)
        sysv = CInt(Globals.ThisAddIn.Application.Version)
        ' Word 16 and later add a separator and the major version to the name. For example,
        ' Version "16.0" gives 16 and a suffix ending in "16", while "15.0" gives no suffix.
        If sysv >= 16 Then
            sufix = StringTable.GetString(36182) & sysv.ToString()
        Else
            sufix = ""
        End If

        Dim xmlDoc As New System.Xml.XmlDocument()
        ' The decrypted text must be well-formed XML. LoadXml throws otherwise, and this method
        ' does not catch it.
        xmlDoc.LoadXml(GetResourceText(StringTable.GetString(36188) & menuName & sufix & StringTable.GetString(36252)))

        ' LastChild is the last top-level node, so an XML declaration before the root element is
        ' skipped.
        InvalidateRibbonXmlControls(xmlDoc.LastChild)

    End Sub
    ''// 功能控件可用性设置
    Public Function GetRibbonControlEanbled(ByVal [control] As Microsoft.Office.Core.IRibbonControl) As Boolean
        ' The control argument is ignored, so every control bound to this callback shares the
        ' enabled state of one built-in Mso command.
        Return Globals.ThisAddIn.Application.CommandBars.GetEnabledMso(StringTable.GetString(36264))
    End Function

#End Region
#Region "设置"
    ''// 关于注册
    Public Sub AboutMe(ByVal [control] As Microsoft.Office.Core.IRibbonControl)
        CommonFunctions.OpenSettingCenter(StringTable.GetString(36294), Globals.ThisAddIn.Application.Path)
        ' Invalidating the whole ribbon makes every control query its callbacks again after the
        ' settings centre returns. btnSettingCenter_Click opens the centre without doing this.
        ribbon.Invalidate()
    End Sub
    Public Sub btnSettingCenter_Click(ByVal [control] As Microsoft.Office.Core.IRibbonControl)
        CommonFunctions.OpenSettingCenter(StringTable.GetString(36306), Globals.ThisAddIn.Application.Path)
    End Sub

    Public Sub btnVideo_Click(ByVal [control] As Microsoft.Office.Core.IRibbonControl)
        If StringTable.IsEnabled(200) Then
            ' DoEvents lets pending UI messages, such as the ribbon click, finish before the
            ' browser is launched.
            System.Windows.Forms.Application.DoEvents()
            ' This default address is used whenever the control id matches neither case.
            Dim url As String = StringTable.GetString(36318)
            Try
                Select Case [control].Id
                    Case StringTable.GetString(36352)
                        ' 1028 is the Windows locale ID for Traditional Chinese (Taiwan), and it
                        ' selects the alternate address for that language.
                        If AddinCommon.CommonModule.GetUILanguage() = 1028 Then
                            url = StringTable.GetString(36374)
                        Else
                            url = StringTable.GetString(36414)
                        End If
                        Exit Select
                    Case StringTable.GetString(36454)
                        If AddinCommon.CommonModule.GetUILanguage() = 1028 Then
                            url = StringTable.GetString(36476)
                        Else
                            url = StringTable.GetString(36516)
                        End If
                        Exit Select
                End Select
                ' Process.Start opens the address with the system's default handler. Any failure
                ' is shown as an information message instead of being thrown.
                Process.Start(url)
            Catch exp As Exception
                Dialogs.CenteredDialog.CenteredMsgBox(exp.Message, MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
            End Try
        End If
    End Sub
    ''//更新
    Public Sub btnOnlineUpdate_Click(ByVal [control] As Microsoft.Office.Core.IRibbonControl)
        Dim userInfo As PowerToolCenter.Register.UserInfo = Nothing
        ' GetRegInfo returns a status message and fills userInfo through its argument.
        Dim rsMsg As String = PowerToolCenter.Register.GetRegInfo(userInfo)

        ' An empty message or this particular message stops the handler before any update check.
        If rsMsg = StringTable.GetString(36556) Or rsMsg = "" Then
            Return
        End If
        CommonFunctions.CheckUpdate(True, userInfo.RegKey)
    End Sub
    ''//自动更新
    Public Sub btnAutoUpdate_Click(ByVal [control] As Microsoft.Office.Core.IRibbonControl, ByVal value As Boolean)
        ' The flag is stored as the text of Boolean.ToString, "True" or "False", and
        ' btnAutoUpdate_getPressed reads it back.
        My.Computer.Registry.SetValue(StringTable.GetString(36564), StringTable.GetString(36656), value.ToString())
    End Sub
    ''//获取自动检查更新状态
    Public Function btnAutoUpdate_getPressed([control] As Microsoft.Office.Core.IRibbonControl) As Boolean
        ' Registry.GetValue returns Nothing when the key itself is missing and the given default
        ' when only the value is missing. Both cases end with the same default string.
        Dim Sw As String = CStr(My.Computer.Registry.GetValue(StringTable.GetString(36680), StringTable.GetString(36772), StringTable.GetString(36796)))
        If Sw Is Nothing Then
            Sw = StringTable.GetString(36796)
        End If
        ' The comparison is case-insensitive, so the toggle reads as not pressed only when the
        ' lowercased stored text equals this one string.
        If Sw.ToLower() <> StringTable.GetString(36808) Then
            Return True
        End If
        Return False
    End Function
    ''// 显示已隐藏的选项卡
    Public Sub SwitchTabs_Click(ByVal control As IRibbonControl, value As Boolean)
        ' The pressed state is inverted before it is passed on, which mirrors the negation in
        ' SwitchTabs_Pressed.
        showHiddenTab(Not value)
    End Sub
    Public Function SwitchTabs_Pressed(ByVal control As IRibbonControl) As Object
        Return Not isShowHiddenTab
    End Function
    ''// 重置快速访问工具栏
    Public Sub btnResetQAT_Click(ByVal [control] As Microsoft.Office.Core.IRibbonControl)
        ' DoEvents clears pending UI messages before the toolbar is rebuilt.
        System.Windows.Forms.Application.DoEvents()
        CommonFunctions.ResetCustomizationQAT()
    End Sub
    Public Sub btnResetDefaultQAT_Click(ByVal [control] As Microsoft.Office.Core.IRibbonControl)
        System.Windows.Forms.Application.DoEvents()
        CommonFunctions.ResetDefaultQAT()
    End Sub
#End Region
#Region "文件"
    Public Sub btnFileNewDefault_Click(ByVal [control] As Microsoft.Office.Core.IRibbonControl)
        If Not StringTable.IsEnabled(212) Then Return
        Try
            Dim ndfpath As String
            ' CodeBase is a URI string, so after its directory is taken a fixed piece of text is
            ' removed before the template name is appended.
            ndfpath = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().CodeBase).Replace(StringTable.GetString(39306), "")
            ndfpath = Path.Combine(ndfpath, StringTable.GetString(39322))

            ' Screen updating is switched off while the document is created, and the Finally block
            ' turns it back on even after an error.
            Globals.ThisAddIn.Application.ScreenUpdating = False
            System.Windows.Forms.Application.DoEvents()

            If My.Computer.FileSystem.FileExists(ndfpath) Then
                ' The arguments are the template path, False to create a document rather than a
                ' template, and the blank document type.
                Globals.ThisAddIn.Application.Documents.Add(ndfpath, False, Microsoft.Office.Interop.Word.WdNewDocumentType.wdNewBlankDocument)
            Else
                Dim dft As String = CStr(My.Computer.Registry.GetValue(StringTable.GetString(39374), StringTable.GetString(39440), ""))
                ndfpath = Path.Combine(dft, StringTable.GetString(39460))
                If My.Computer.FileSystem.FileExists(ndfpath) Then
                    Globals.ThisAddIn.Application.Documents.Add(ndfpath, False, Microsoft.Office.Interop.Word.WdNewDocumentType.wdNewBlankDocument)
                Else
                    ' When neither template file exists, a built-in Mso command creates the
                    ' document instead.
                    Globals.ThisAddIn.Application.CommandBars.ExecuteMso(StringTable.GetString(39512))
                End If
            End If
            ' The document map and the style pane are opened for every new document, whichever
            ' creation path was taken.
            Globals.ThisAddIn.Application.ActiveWindow.DocumentMap = True
            btnStylePane_Click([control])
        Catch ex As Exception
        Finally
            Globals.ThisAddIn.Application.ScreenUpdating = True
        End Try
    End Sub

    Public Sub btnFileSave_Click(ByVal [control] As Microsoft.Office.Core.IRibbonControl)
        System.Windows.Forms.Application.DoEvents()
        Dim doc As Microsoft.Office.Interop.Word.Document = Globals.ThisAddIn.Application.ActiveDocument
        ' An empty Path means the document has never been written to disk, so a built-in Mso
        ' command runs instead of Save.
        If doc.[Path] <> "" Then
            doc.Save()
        Else
            Globals.ThisAddIn.Application.CommandBars.ExecuteMso(StringTable.GetString(39544))
        End If
    End Sub

    Public Sub btnFileNewFromTemplate_Click(ByVal [control] As Microsoft.Office.Core.IRibbonControl)
        Globals.ThisAddIn.Application.CommandBars.ExecuteMso(StringTable.GetString(39568))
    End Sub

    Public Sub btnSaveAndClose_Click(ByVal [control] As Microsoft.Office.Core.IRibbonControl)
        If StringTable.IsEnabled(216) Then
            System.Windows.Forms.Application.DoEvents()
            Dim exitall As MsgBoxResult

            ' One control id passes True to CloseDocument and every other id passes False.
            Select Case [control].Id
                Case StringTable.GetString(39612)
                    CommonFunctions.CloseDocument(Globals.ThisAddIn.Application.ActiveWindow, True)
                    Exit Select
                Case Else
                    CommonFunctions.CloseDocument(Globals.ThisAddIn.Application.ActiveWindow, False)
                    Exit Select
            End Select

            ' When closing left no windows open, the user is asked whether to quit Word, and only
            ' OK calls Quit.
            If Globals.ThisAddIn.Application.Windows.Count = 0 Then
                exitall = Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringTable.GetString(39646)), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, Globals.ThisAddIn.GetMsgTitle())
                If exitall = MsgBoxResult.Ok Then
                    Globals.ThisAddIn.Application.Quit()
                End If
            End If
        End If
    End Sub
    Public Sub btnCloseAll_Click(ByVal [control] As Microsoft.Office.Core.IRibbonControl)
        If StringTable.IsEnabled(220) Then
            System.Windows.Forms.Application.DoEvents()
            Dim curWindow As Microsoft.Office.Interop.Word.Window = Globals.ThisAddIn.Application.ActiveWindow
            ' Counts running processes with a given name. When there is more than one, a notice is
            ' shown but the closing still goes ahead.
            Dim rscount As Integer = Process.GetProcessesByName(StringTable.GetString(39678)).Count()
            If rscount > 1 Then
                Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.LocalizeChinese(AddinCommon.CommonModule.GetLocalizedResource(StringTable.GetString(39696))), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
            End If

            ' One id closes each window directly, and the other two route each window through
            ' CloseDocument with True or False. An unmatched id closes nothing.
            Select Case [control].Id
                Case StringTable.GetString(39728)
                    For Each window As Microsoft.Office.Interop.Word.Window In Globals.ThisAddIn.Application.Windows
                        window.Close()
                    Next
                    Exit Select
                Case StringTable.GetString(39754)
                    For Each window As Microsoft.Office.Interop.Word.Window In Globals.ThisAddIn.Application.Windows
                        CommonFunctions.CloseDocument(window, True)
                    Next
                    Exit Select
                Case StringTable.GetString(39794)
                    For Each window As Microsoft.Office.Interop.Word.Window In Globals.ThisAddIn.Application.Windows
                        CommonFunctions.CloseDocument(window, False)
                    Next
            End Select
        End If
    End Sub
    Public Sub btnMoveFileTo_Click(ByVal [control] As Microsoft.Office.Core.IRibbonControl)
        If StringTable.IsEnabled(224) Then
            System.Windows.Forms.Application.DoEvents()
            ' Documents in Protected View are refused with a message, because the copy and move
            ' steps need ActiveDocument.
            If Globals.ThisAddIn.Application.ActiveProtectedViewWindow Is Nothing Then
                Dim filepath As String = Globals.ThisAddIn.Application.ActiveDocument.[Path]
                Dim source As String = Globals.ThisAddIn.Application.ActiveDocument.FullName
                Dim hisfile As String = Globals.ThisAddIn.Application.ActiveDocument.Name
                Dim hfilter As String
                Dim topath As String
                Select Case [control].Id
                    Case StringTable.GetString(39834)
                        hfilter = AddinCommon.CommonModule.GetLocalizedResource(StringTable.GetString(39864))
                        Exit Select
                    Case Else
                        hfilter = AddinCommon.CommonModule.GetLocalizedResource(StringTable.GetString(39894))
                        Exit Select
                End Select
                ' An empty Path means the document has no file on disk, so a built-in Mso command
                ' runs instead.
                If filepath <> "" Then
                    topath = CommonFunctions.GetFileSavePathByWordDialog(source, hfilter)
                    ' An empty result from the path dialog skips both the copy and the move.
                    If topath <> "" Then
                        Select Case [control].Id
                            Case StringTable.GetString(39924)
                                ' Saving first means the copy holds the latest edits. Read-only
                                ' documents are copied exactly as they are on disk.
                                If Not Globals.ThisAddIn.Application.ActiveDocument.ReadOnly Then
                                    Globals.ThisAddIn.Application.ActiveDocument.Save()
                                End If
                                ' True overwrites an existing file at the destination. The history
                                ' is updated only when the destination differs from the source.
                                My.Computer.FileSystem.CopyFile(source, topath, True)
                                If topath <> source Then
                                    UpdateCustomFile(source, topath, False)
                                End If
                                Exit Select
                            Case Else
                                If topath <> source Then
                                    ' The document is closed before the move, saving it unless it
                                    ' is read-only, so the file is no longer held open by Word.
                                    Globals.ThisAddIn.Application.ActiveDocument.Close(Not Globals.ThisAddIn.Application.ActiveDocument.ReadOnly)
                                    ' MoveFile without the overwrite argument throws if the
                                    ' destination already exists.
                                    My.Computer.FileSystem.MoveFile(source, topath)
                                    UpdateCustomFile(source, topath, False)
                                    ' The moved file is reopened from its new location, so the
                                    ' user keeps working on it.
                                    Globals.ThisAddIn.Application.Documents.Open(topath)
                                End If
                                Exit Select
                        End Select
                    End If
                Else
                    Globals.ThisAddIn.Application.CommandBars.ExecuteMso(StringTable.GetString(39954))
                End If
            Else
                Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringTable.GetString(39974)), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
            End If

        End If
    End Sub

#End Region
End Class
