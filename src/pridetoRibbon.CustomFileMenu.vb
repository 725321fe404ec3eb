Imports Microsoft.Office.Tools.Ribbon
Imports Office = Microsoft.Office.Core
Imports CustomTabs
Imports Word = Microsoft.Office.Interop.Word
Imports System.IO
Imports System.Xml

Imports melvavan.prideto_CustomFunc
Imports melvavan.prideto_CustomWindow
Imports PRIDETO_CMPS_BASE.Common_Function_V2

Imports System.Management


Partial Public Class pridetoRibbon
    Implements Office.IRibbonExtensibility

    Private Const isDebug As Boolean = False

    ''' <summary>
    ''' A file Word opens as a document or template: its extension holds ".do" or ".ot", as the
    ''' open step below decides.
    ''' </summary>
    Private Shared Function IsDoc(ByVal strFile As String) As Boolean
        Dim strExt As String = Path.GetExtension(strFile).ToLower
        Return strExt.IndexOf(".do") >= 0 Or strExt.IndexOf(".ot") >= 0
    End Function


    ''' <summary>
    ''' Builds the menu as a RibbonX string: each element child of the path type stored under
    ''' control.Tag (none yet gives an empty menu) that has content becomes one button, using the
    ''' element name as its id and its DisplayName attribute as its label, so that attribute must be
    ''' present on every listed element.
    ''' </summary>
    Public Function dmCustomFile1_getContent(ByVal control As Office.IRibbonControl) As String 'getContent="dmCustomFile1_getContent"
        Dim strTmp As String
        Dim xnP As XmlNode
        ' Office takes a dynamic menu's content only as a menu element in the customUI namespace.
        strTmp = "<menu xmlns=""http://schemas.microsoft.com/office/2009/07/customui"">"
        xnP = ReadCustomFileNode(customFileTypeGroup, control.Tag, "")
        If xnP Is Nothing Then Return strTmp & "</menu>"
        For Each node As XmlNode In xnP.ChildNodes
            If node.NodeType = XmlNodeType.Element Then
                Dim xEle As System.Xml.XmlElement = node
                If Not xEle.FirstChild Is Nothing Then
                    ' Each button's tag is the path from the group to its entry, which
                    ' btnCustomFile_Click looks the shortcut up by.
                    strTmp = strTmp & "<button id=""" & xEle.Name & """ " & "tag=""" & control.Tag & "/" & xEle.Name & """ label = """ & System.Security.SecurityElement.Escape(xEle.Attributes(strLabelAttribute).Value) & """ onAction=""btnCustomFile_Click""/>"
                End If
            End If
        Next
        strTmp = strTmp & "</menu>"
        Return strTmp
    End Function
    ''' <summary>
    ''' Works in two phases: the first reads the stored path and handles read errors, and the second
    ''' opens the path, or asks the user and then reopens the settings dialog when blNeedRefreshSet
    ''' is set. When isDebug is set, the click does nothing.
    ''' </summary>
    Public Sub btnCustomFile_Click(ByVal control As Office.IRibbonControl) 'onAction="btnCustomFile_Click"
        If isDebug Then Exit Sub
        Dim strFile As String = ""
        Dim blCheckSub As Boolean = False
        Dim blNeedRefreshSet As Boolean = False
        Dim xn As XmlNode = Nothing
        ' A menu entry's tag names its path type and entry (type/entry); a slot button's tag names its slot.
        Dim strGroup As String = If(control.Tag.Contains("/"), customFileTypeGroup, customFileGroup)
        xn = ReadCustomFileNode(strGroup, control.Tag, "")
        If xn Is Nothing = False Then
            Try
                If Not xn.FirstChild Is Nothing Then
                    ' The node's first child holds the saved path. An empty node leaves strFile
                    ' blank, which sends the second phase to the "edit or stop" question.
                    strFile = CType(xn, XmlElement).FirstChild.Value
                    If Not xn.Attributes("PerOpenAll") Is Nothing Then
                        ' Boolean.Parse accepts only "True" or "False" in any case. Any other text
                        ' throws and lands in the Catch below, as does a missing DisplayName attribute at
                        ' the next step.
                        blCheckSub = Boolean.Parse(xn.Attributes("PerOpenAll").Value)
                    End If
                    ' FileExists is also False for folders, so a saved folder path always passes
                    ' through RepairFilePath, and strFile then holds whatever that call
                    ' returns.
                    If My.Computer.FileSystem.FileExists(strFile) = False Then
                        strFile = RepairFilePath(strGroup, control.Tag, strFile, xn.Attributes(strLabelAttribute).Value, "", "")
                        Me.ribbon.InvalidateControl(control.Id)
                    End If
                Else
                    strFile = ""
                End If
            Catch ex As Exception
                ' Reached when the node could not be read. Yes opens the settings dialog, No
                ' deletes the shortcut, and Cancel ends the click.
                Dim strMsg As String = ""
                strMsg = AddinCommon.CommonModule.GetLocalizedResource("CustomDefine") '自定義快捷工具欄定義
                Select Case MsgBox(strMsg, _
                                    MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, _
                           Globals.ThisAddIn.GetMsgTitle())
                    Case MsgBoxResult.Yes '走"修改"流程
                        Dim frm As New frmMyLifeFilesSetting(2)
                        frm.strSetFocus = control.Tag
                        Dim dlgt As System.Windows.Forms.DialogResult
                        dlgt = frm.ShowDialog()
                        If dlgt = Windows.Forms.DialogResult.OK Then
                            ' The node is read again only when the dialog returns OK. Otherwise
                            ' strFile keeps its earlier value and the second phase still runs with
                            ' it.
                            xn = ReadCustomFileNode(strGroup, control.Tag, "")
                            If xn Is Nothing = False Then
                                If Not xn.FirstChild Is Nothing Then
                                    strFile = CType(xn, XmlElement).FirstChild.Value
                                    ' And binds tighter than Or, so the path is cleared when it is
                                    ' empty or when it is neither an existing file nor an existing
                                    ' folder.
                                    If (strFile = "" Or My.Computer.FileSystem.FileExists(strFile) = False And My.Computer.FileSystem.DirectoryExists(strFile) = False) Then
                                        strFile = ""
                                    End If
                                    If Not xn.Attributes("PerOpenAll") Is Nothing Then
                                        blCheckSub = Boolean.Parse(xn.Attributes("PerOpenAll").Value)
                                    End If
                                Else
                                    strFile = ""
                                End If
                            Else
                                strFile = ""
                            End If
                        End If
                    Case MsgBoxResult.No
                        DeleteCustomFileNode(strGroup, control.Tag, "")
                        Me.ribbon.InvalidateControl(control.Id)       '刷新"設置"
                        ' The group is invalidated as well as the menu so that the removed entry
                        ' disappears from the whole group.
                        Me.ribbon.InvalidateControl("grpoiioUserTool") '刷新表單
                        Exit Sub
                    Case Else

                        Exit Sub   '若都不是, 跳出程式.
                End Select

            End Try

        End If

        ' From here on strFile is either a path to try or blank. Any error that escapes this block
        ' is shown to the user in a plain message box.
        Try
            If strFile <> "" Then
                Dim fi As New System.IO.FileInfo(strFile)

                If fi.Exists = False And My.Computer.FileSystem.DirectoryExists(strFile) = False Then '兩個都不存在
                    Dim strMsg As String = ""
                    strMsg = AddinCommon.CommonModule.GetLocalizedResource("CFileNS") '自定義檔「?」目前不存在.要修改設定嗎?    
                    Select Case MsgBox(strMsg, _
                                        MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, _
                            Globals.ThisAddIn.GetMsgTitle())
                        Case MsgBoxResult.Yes '走"修改"流程
                            ' Only sets the flag here; the settings dialog is opened further down,
                            ' after this If block.
                            blNeedRefreshSet = True
                        Case MsgBoxResult.No
                            DeleteCustomFileNode(strGroup, control.Tag, "")
                            Me.ribbon.InvalidateControl(control.Id)       '刷新"設置"
                            Me.ribbon.InvalidateControl("grpoiioUserTool") '刷新表單
                            Exit Sub
                        Case Else
                            Exit Sub
                    End Select
                Else '正確項目或資料夾
                    Dim objFiles As List(Of String) = New List(Of String)
                    ' A path with no extension is treated as a folder. A folder whose name
                    ' contains a dot therefore takes the single-file branch.
                    If Path.GetExtension(strFile) = "" Then '資料夾
                        If blCheckSub Then
                            Dim strSubFiles() As String
                            Dim strTmpFileName As String


                            ' Only the top level of the folder is read, and IsDoc filters those
                            ' files.
                            strSubFiles = My.Computer.FileSystem.GetFiles(strFile, FileIO.SearchOption.SearchTopLevelOnly).ToArray
                            strSubFiles = (From file In strSubFiles Where IsDoc(file)).ToArray

                            ' For example, 13 matching files trigger the question, while 12 open
                            ' without asking.
                            If strSubFiles.Count > 12 Then
                                Select Case MsgBox(AddinCommon.CommonModule.GetLocalizedResource("moreWithAsk"), _
                                                    MsgBoxStyle.Information + MsgBoxStyle.YesNo, _
                                                    Globals.ThisAddIn.GetMsgTitle())
                                    Case MsgBoxResult.No
                                        Exit Sub
                                End Select
                            ElseIf strSubFiles.Count = 0 Then
                                ' The reply is ignored and the click ends whichever button is
                                ' pressed.
                                MsgBox(AddinCommon.CommonModule.GetLocalizedResource("noSubFile"), _
                                                       MsgBoxStyle.Information + MsgBoxStyle.YesNo, _
                                         Globals.ThisAddIn.GetMsgTitle())
                                Exit Sub
                            End If
                            For Each strTmpFileName In strSubFiles
                                objFiles.Add(strTmpFileName)
                            Next
                        Else    '不顯示子資料集 直接開啟資料夾
                            ' With PerOpenAll off, objFiles stays empty, so the loop below
                            ' opens nothing more after Explorer.
                            Process.Start("explorer.exe", strFile)
                        End If
                    Else
                        objFiles.Add(strFile)
                    End If

                    ' strFile is reused as the loop variable, so after the loop it holds the last
                    ' path in the list.
                    For Each strFile In objFiles
                        Dim blExists As Boolean = False
                        Try
                            ' The comparison with FullName is an exact, case-sensitive string
                            ' match. If a document is already open it is activated and maximized
                            ' instead of being opened a second time.
                            For Each myDoc As Microsoft.Office.Interop.Word.Document In Globals.ThisAddIn.Application.Documents
                                If myDoc.FullName = strFile Then
                                    myDoc.Activate()
                                    myDoc.ActiveWindow.WindowState = Word.WdWindowState.wdWindowStateMaximize
                                    blExists = True
                                    Exit For
                                End If
                            Next

                            If blExists = False Then '不存在時開啟 
                                ' This is a substring test on the extension: ".docx", ".dotm" and
                                ' ".ott" all contain ".do" or ".ot" and go to Word, while ".pdf"
                                ' goes to Process.Start.
                                If Path.GetExtension(strFile).ToLower.IndexOf(".do") >= 0 Or Path.GetExtension(strFile).ToLower.IndexOf(".ot") >= 0 Then '可以開啟文字的文件, 包括文字範本; 此時要出警示
                                    ' Alerts are switched to all before Open so that Word's own
                                    ' prompts for the file can appear.
                                    Globals.ThisAddIn.Application.DisplayAlerts = Microsoft.Office.Interop.Word.WdAlertLevel.wdAlertsAll
                                    Globals.ThisAddIn.Application.Documents.Open(FileName:=strFile)
                                    Globals.ThisAddIn.Application.ActiveWindow.WindowState = Word.WdWindowState.wdWindowStateMaximize
                                Else '不是Word其他檔案, 讓系統以預設方式開啟
                                    ' Errors for one file are swallowed, so the remaining files in
                                    ' objFiles are still tried.
                                    Process.Start(strFile)
                                End If
                            End If
                        Catch ex As Exception
                            '程式出錯不秀出弹窗    
                        End Try


                    Next
                End If
            Else
                ' A blank path comes from an empty node or a failed check. Yes leads to the
                ' settings dialog, and No ends the click.
                If MsgBox(AddinCommon.CommonModule.GetLocalizedResource("CFileNS"), _
                    MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                     Globals.ThisAddIn.GetMsgTitle()) = MsgBoxResult.No Then
                    Exit Sub
                End If
                blNeedRefreshSet = True

            End If

            If blNeedRefreshSet Then
                ' Mode 2 and strSetFocus are passed the same way as in the Catch path above, so
                ' the dialog opens on this shortcut.
                Dim frm As New frmMyLifeFilesSetting(2)
                frm.strSetFocus = control.Tag
                Dim dlgt As System.Windows.Forms.DialogResult
                dlgt = frm.ShowDialog()
                If dlgt = Windows.Forms.DialogResult.OK Then
                    ' Invalidates the menus menuCustomFile1 through menuCustomFile8 so that each
                    ' one rebuilds its content through getContent.
                    For i As Integer = 1 To 8
                        Me.ribbon.InvalidateControl("menuCustomFile" + i.ToString)
                    Next
                    ' The node is read again after the edit, and the path is cleared under the
                    ' same rule as in the Catch path.
                    xn = ReadCustomFileNode(strGroup, control.Tag, "")
                    If xn Is Nothing = False Then
                        If Not xn.FirstChild Is Nothing Then
                            strFile = CType(xn, XmlElement).FirstChild.Value
                            If (strFile = "" Or My.Computer.FileSystem.FileExists(strFile) = False And My.Computer.FileSystem.DirectoryExists(strFile) = False) Then
                                strFile = ""
                            End If
                            If Not xn.Attributes("PerOpenAll") Is Nothing Then
                                blCheckSub = Boolean.Parse(xn.Attributes("PerOpenAll").Value)
                            End If
                        Else
                            strFile = ""
                        End If

                    Else
                        strFile = ""
                    End If
                    ' The opening logic below repeats the first phase for the edited path,
                    ' including the folder limits of more than 12 files and of zero files.
                    If strFile <> "" And (My.Computer.FileSystem.FileExists(strFile) Or My.Computer.FileSystem.DirectoryExists(strFile)) Then '不為空則開啟  
                        Dim objFiles As List(Of String) = New List(Of String)
                        If Path.GetExtension(strFile) = "" Then '資料夾

                            If blCheckSub Then
                                Dim strSubFiles() As String
                                Dim strTmpFileName As String


                                strSubFiles = My.Computer.FileSystem.GetFiles(strFile, FileIO.SearchOption.SearchTopLevelOnly).ToArray
                                strSubFiles = (From file In strSubFiles Where IsDoc(file)).ToArray

                                If strSubFiles.Count > 12 Then
                                    Select Case MsgBox(AddinCommon.CommonModule.GetLocalizedResource("moreWithAsk"), _
                                                        MsgBoxStyle.Information + MsgBoxStyle.YesNo, _
                                                        Globals.ThisAddIn.GetMsgTitle())
                                        Case MsgBoxResult.No
                                            Exit Sub
                                    End Select
                                ElseIf strSubFiles.Count = 0 Then
                                    MsgBox(AddinCommon.CommonModule.GetLocalizedResource("noSubFile"), _
                                           MsgBoxStyle.Information + MsgBoxStyle.YesNo, _
                                           Globals.ThisAddIn.GetMsgTitle())
                                    Exit Sub
                                End If
                                For Each strTmpFileName In strSubFiles
                                    objFiles.Add(strTmpFileName)
                                Next
                            Else  '不顯示子資料集 直接開啟資料夾
                                Process.Start("explorer.exe", strFile)
                            End If
                        Else
                            objFiles.Add(strFile)
                        End If

                        ' As in the first loop, documents that are already open are activated, and
                        ' errors for each file are silently skipped.
                        For Each strFile In objFiles
                            Dim blExists As Boolean = False
                            Try
                                For Each myDoc As Microsoft.Office.Interop.Word.Document In Globals.ThisAddIn.Application.Documents
                                    If myDoc.FullName = strFile Then
                                        myDoc.Activate()
                                        myDoc.ActiveWindow.WindowState = Word.WdWindowState.wdWindowStateMaximize
                                        blExists = True
                                        Exit For
                                    End If
                                Next

                                If blExists = False Then '不存在時開啟
                                    If Path.GetExtension(strFile).ToLower.IndexOf(".do") >= 0 Or Path.GetExtension(strFile).ToLower.IndexOf(".ot") >= 0 Then '可以開啟文字的文件, 包括文字範本; 此時要出警示 
                                        Globals.ThisAddIn.Application.DisplayAlerts = Microsoft.Office.Interop.Word.WdAlertLevel.wdAlertsAll
                                        Globals.ThisAddIn.Application.Documents.Open(FileName:=strFile)
                                        Globals.ThisAddIn.Application.ActiveWindow.WindowState = Word.WdWindowState.wdWindowStateMaximize
                                    Else '不是Word其他檔案, 讓系統以預設方式開啟
                                        Process.Start(strFile)
                                    End If
                                End If
                            Catch ex As Exception
                            End Try

                        Next
                    End If

                End If

            End If

        Catch ex As Exception
            ' Shows only the exception text and then ends the click.
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
