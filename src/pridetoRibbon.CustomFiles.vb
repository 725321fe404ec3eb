Imports System.Xml
Imports Microsoft.Office.Core

Partial Public Class pridetoRibbon
    Implements Microsoft.Office.Core.IRibbonExtensibility


#Region "vardecl"
    ' The custom-file slots live in the quick-start file that frmMyLifeFilesSetting edits:
    ' QuickStart/MySaveFilesPath/MyFilePath1..8, each with its DisplayName and the path as text.
    ' The ribbon group has the same id; both setting buttons refresh it.
    Friend Const strCustomFileSavePath As String = "/Microsoft/Word2010/QuickStart.xml"
    Friend Const strXmlRoot As String = "QuickStart"
    Friend Const customFileGroup As String = "MySaveFilesPath"
    Friend Const customFileSecondary As String = "MyFilePath"
    ' The path types the form writes (MySaveFilesPathType/MyFilePathTypeN with their entries); the
    ' 常用文件 menus list them.
    Friend Const customFileTypeGroup As String = "MySaveFilesPathType"
    Friend Const customFileBtnTagStr As String = "btnCustomFile"
    Friend Const sysGroup As String = customFileGroup
    Friend Const sysBtnTagStr As String = customFileBtnTagStr
    Friend Const strLabelAttribute As String = "DisplayName"
    Friend Const strValueLabelName As String = "DisplayName"
    ' chbAutoPath switches the drive-letter repair of stored paths on and off.
    Friend Const constRegDirection As String = "HKEY_CURRENT_USER\Software\melvavan\QuickStart"
    Friend Const constRegAutoInput As String = "AutoPath"
    Friend Const constRegValueYes As String = "True"
    Friend Const constDefaultAutoInput As String = "False"
    Friend Const constLinkList As String = "LinkList"
    Private Const strPathShow As String = "Path"
    Private Const strLineSpace As String = vbCrLf
#End Region

#Region "swift通用"
    Public Sub btnVOA_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        ' Applies the stored title formats on every click, without showing any dialog first.
        Call ApplyVoaTitleFormats()

    End Sub


    Public Sub btnVoaSetting_Click(ByVal control As IRibbonControl)
        Dim frmVoaSetting As New frmVOASetting()
        ' ShowDialog blocks until the settings form closes. Only OK applies the formats again, so
        ' any other result leaves the paragraphs as they were.
        Dim varDSR As DialogResult = frmVoaSetting.ShowDialog()
        If varDSR = DialogResult.OK Then
            Call ApplyVoaTitleFormats()
        End If

    End Sub

    ''' <summary>
    ''' Applies the title-paragraph formats that frmVOASetting stores: the selected paragraphs take
    ''' the replace font and the stored indent in characters; paragraphs that already carry the
    ''' replace font's name and size take the restore font and lose the indent.
    ''' </summary>
    Private Sub ApplyVoaTitleFormats()
        Dim strSetting As String = "software\" & My.Application.Info.CompanyName & "\zaltavel\setting\"
        Dim varRange As Microsoft.Office.Interop.Word.Range = Globals.ThisAddIn.Application.Selection.Range
        varRange.Expand(Microsoft.Office.Interop.Word.WdUnits.wdParagraph)
        Dim strFont As String = "replacefont"
        Dim sngIndent As Single = CSng(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & strSetting & "parfmt", "indentSize", 1.5))
        Using varKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(strSetting & strFont)
            If varKey IsNot Nothing AndAlso varRange.Font.Name = CStr(varKey.GetValue("Name", "")) AndAlso varRange.Font.Size = CSng(varKey.GetValue("Size", 0)) Then
                strFont = "restorefont"
                sngIndent = 0
            End If
        End Using
        Using varKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(strSetting & strFont)
            If varKey IsNot Nothing Then
                For Each strName As String In varKey.GetValueNames()
                    If strName = "TextColor" Then
                        varRange.Font.TextColor.RGB = CInt(varKey.GetValue(strName))
                    Else
                        CallByName(varRange.Font, strName, CallType.Let, varKey.GetValue(strName))
                    End If
                Next
            End If
        End Using
        varRange.ParagraphFormat.CharacterUnitLeftIndent = sngIndent
    End Sub

    Public Sub btnSetFilePath_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim frmSetFilePath As New frmMyLifeFilesSetting()
        Dim varDSR As DialogResult = frmSetFilePath.ShowDialog()
        If varDSR = DialogResult.OK Then
            ' Invalidation makes Office call the group's and each button's get callbacks again, so
            ' the new paths show at once. The loop covers the fixed eight button ids, sysBtnTagStr
            ' followed by 1 to 8.
            ribbon.InvalidateControl(sysGroup)
            For i As Integer = 1 To 8
                ribbon.InvalidateControl(sysBtnTagStr & i.ToString())
            Next
        End If
    End Sub

    Public Sub btnCustomFilePath_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        ' Same form as above, built with the argument 2. On OK the custom file group and its eight
        ' buttons, customFileBtnTagStr plus 1 to 8, are refreshed instead of the system group.
        Dim frmSetFilePath As New frmMyLifeFilesSetting(2)
        Dim varDSR As DialogResult = frmSetFilePath.ShowDialog()
        If varDSR = DialogResult.OK Then
            ribbon.InvalidateControl(customFileGroup)
            For i As Integer = 1 To 8
                ribbon.InvalidateControl(customFileBtnTagStr & i.ToString())
            Next
        End If
    End Sub

#End Region

#Region "chbAutoPath"
    Public Sub chbAutoPath_Click(control As Microsoft.Office.Core.IRibbonControl, value As Boolean)
        ' The Boolean is written through the registry API, which stores it in its text form.
        ' getPressed below reads that text back.
        My.Computer.Registry.SetValue(constRegDirection, constRegAutoInput, value)
    End Sub
    Public Function chbAutoPath_getPressed(control As Microsoft.Office.Core.IRibbonControl) As Boolean
        Dim varRtn As String
        ' Gives the stored text, or constDefaultAutoInput when the value is missing. The box shows
        ' pressed only when that text equals constRegValueYes, and any other text reads as
        ' unpressed.
        varRtn = My.Computer.Registry.GetValue(constRegDirection, constRegAutoInput, constDefaultAutoInput)
        If varRtn <> "" And varRtn = constRegValueYes Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region "customFileList"
    ''' <summary>
    ''' 获取自定义文件的值
    ''' </summary>
    Private Function ReadCustomFileNode(ByVal strMainNode As String, ByVal strSecondaryNode As String, Optional ByVal strSubMainNode As String = "") As XmlNode
        ' The store always sits at the application-data folder joined with strCustomFileSavePath.
        ' Delete and Write below build the same path, so all three act on one file.
        Dim strFilePath As String
        strFilePath = Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)
        strFilePath = strFilePath & strCustomFileSavePath

        Dim varDirection As System.IO.FileInfo = New System.IO.FileInfo(strFilePath)

        If varDirection.Exists Then
            Dim varReader2 As XmlTextReader = New XmlTextReader(strFilePath)
            ' External resources are not resolved, and a DTD makes the reader throw, which the
            ' Catch turns into Nothing.
            varReader2.XmlResolver = Nothing
            varReader2.DtdProcessing = DtdProcessing.Prohibit
            Try
                ' Only the first node is read before the check. Files made by WriteCustomFileNode
                ' start with an XML declaration, whose version and encoding the reader reports as
                ' attributes. A file with no leading declaration therefore returns Nothing.
                varReader2.Read()
                If varReader2.HasAttributes Then
                    Dim varDoc = New XmlDocument
                    varDoc.Load(varReader2)

                    ' The reader is closed once the document is in memory, so the file is not held
                    ' open and Delete or Write can reopen it.
                    If varReader2.ReadState <> Xml.ReadState.Closed Then
                        varReader2.Close()
                    End If
                    varReader2 = Nothing

                    ' If the root element is absent, varRtnNode is Nothing and the next call
                    ' throws. The Catch then yields Nothing.
                    Dim varRtnNode = varDoc.SelectSingleNode(strXmlRoot)

                    ' Names are used as relative XPath, so each step takes the first matching
                    ' child, and later duplicates are ignored.
                    Dim varCustomFileNode As XmlNode = varRtnNode.SelectSingleNode(strMainNode)
                    If varCustomFileNode IsNot Nothing Then
                        '如果存在节点
                        If strSubMainNode <> "" Then
                            ' With a third name the lookup descends one level more, e.g. names A,
                            ' B, C give root/A/B/C instead of root/A/B.
                            varCustomFileNode = varCustomFileNode.SelectSingleNode(strSecondaryNode)
                            If varCustomFileNode IsNot Nothing Then
                                Return varCustomFileNode.SelectSingleNode(strSubMainNode)
                            Else
                                Return Nothing
                            End If
                        Else
                            Return varCustomFileNode.SelectSingleNode(strSecondaryNode)
                        End If
                    Else
                        Return Nothing

                    End If
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                Return Nothing
            Finally
                If varReader2 IsNot Nothing Then varReader2.Close()
            End Try

        Else
            Return Nothing

        End If
    End Function

    ''' <summary>
    ''' Removes root/main/secondary, or only its sub element when strSubMainNode is not empty. It
    ''' returns True only after the file is saved, and False when the file or any level is missing
    ''' or an exception occurs.
    ''' </summary>
    Private Function DeleteCustomFileNode(ByVal strMainNode As String, ByVal strSecondaryNode As String, ByVal strSubMainNode As String) As Boolean
        Dim strFilePath As String
        strFilePath = Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)
        strFilePath = strFilePath & strCustomFileSavePath
        Dim varDirection As System.IO.FileInfo = New System.IO.FileInfo(strFilePath)

        If varDirection.Exists Then

            Try
                Dim varDoc = New XDocument
                ' The reader is closed before Save below rewrites the same path, so the file is
                ' not locked against the write.
                Dim varFile As System.IO.StreamReader = varDirection.OpenText()
                varDoc = XDocument.Load(varFile)
                varFile.Close()
                varFile.Dispose()
                varDirection = Nothing

                Dim varMainElement As XElement = varDoc.Root.Element(strMainNode)
                If varMainElement Is Nothing Then
                    Return False
                End If

                Dim varDelElement As XElement = varMainElement.Element(strSecondaryNode)
                If varDelElement Is Nothing Then
                    Return False
                End If

                ' An empty third name removes the whole slot element with its label and text.
                ' Otherwise the slot stays and only the named child goes.
                If strSubMainNode = "" Then
                    varDelElement.Remove()
                    ' http://stackoverflow.com/questions/5268057/is-delete-supported-in-linq-to-xml-syntax-tree
                Else
                    Dim varElement0 As XElement = varMainElement.Element(strSecondaryNode)
                    If varElement0 Is Nothing Then
                        Return False
                    End If

                    Dim varSubElement As XElement = varElement0.Element(strSubMainNode)
                    If varSubElement Is Nothing Then
                        Return False
                    End If
                    varSubElement.Remove()
                End If

                ' Save overwrites the whole file with the edited tree, so all other elements are
                ' written back as loaded.
                varDoc.Save(strFilePath)
                varDoc = Nothing
                'http://stackoverflow.com/questions/14449870/how-do-i-edit-an-xml-file-using-xlinq

                Return True
            Catch ex As Exception
                Return False
            End Try
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Adds or updates root/main/secondary, which carries the label attribute and the value as its
    ''' text. When strSubMainNode is given, the value goes instead into a sub element whose
    ''' strValueLabelName attribute is strSubLabel. Any exception returns False with nothing saved.
    ''' </summary>
    Private Function WriteCustomFileNode(ByVal strMainNode As String, ByVal strSecondaryNode As String, ByVal strLabel As String, ByVal strValue As String, Optional ByVal strSubMainNode As String = "", Optional ByVal strSubLabel As String = "") As Boolean
        Try
            Dim strFilePath As String
            strFilePath = Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)
            strFilePath = strFilePath & strCustomFileSavePath

            Dim varDirection As System.IO.FileInfo = New System.IO.FileInfo(strFilePath)

            ' On first use the folder and a skeleton file are created, holding a declaration, a
            ' comment and an empty root. The load below then always finds a root, and the
            ' declaration is what lets ReadCustomFileNode accept the file.
            If Not varDirection.Exists Then
                Dim varNewDir As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(varDirection.DirectoryName)
                If Not varNewDir.Exists Then
                    varNewDir.Create()
                End If

                Dim varWriter As XmlTextWriter
                varWriter = New XmlTextWriter(strFilePath, System.Text.Encoding.UTF8)
                With varWriter
                    .Formatting = Formatting.Indented
                    .WriteStartDocument()
                    .WriteComment("大学物理VOA info file")
                    .WriteStartElement(strXmlRoot)
                    .WriteEndElement()
                    .WriteEndDocument()
                    .Close()
                End With
            End If


            Dim varDoc As XDocument = New XDocument

            ' OpenText goes by path, so it opens the file just created even though varDirection
            ' was built before that file existed.
            Dim varFile As System.IO.StreamReader = varDirection.OpenText()
            varDoc = XDocument.Load(varFile)
            varFile.Close()
            varFile.Dispose()
            varDirection = Nothing

            ' Three cases follow. If main is missing, main, slot and optional sub are all built.
            ' If only the slot is missing, it is added under the existing main. If the slot is
            ' present, it is edited in place.
            Dim varMainElement As XElement = varDoc.Root.Element(strMainNode)
            If varMainElement Is Nothing Then
                'new main node
                Dim varNewMain As XElement = New XElement(strMainNode)

                If strSubMainNode = "" Then
                    'new secondary node

                    Dim varSev As XElement = New XElement(strSecondaryNode, New XAttribute(strLabelAttribute, strLabel))
                    varSev.Value = strValue
                    varNewMain.Add(varSev)
                    varDoc.Root.Add(varNewMain)
                Else

                    'new secondary node
                    Dim varSec As XElement = New XElement(strSecondaryNode, New XAttribute(strLabelAttribute, strLabel))

                    'new submain node
                    Dim varSev As XElement = New XElement(strSubMainNode, New XAttribute(strValueLabelName, strSubLabel))
                    varSev.Value = strValue
                    varSec.Add(varSev)
                    varNewMain.Add(varSec)
                    varDoc.Root.Add(varNewMain)
                    'append
                End If
            Else
                Dim varSecElement As XElement = varMainElement.Element(strSecondaryNode)
                If varSecElement Is Nothing Then
                    'new secondary node
                    If strSubMainNode = "" Then
                        Dim varSev As XElement = New XElement(strSecondaryNode, New XAttribute(strLabelAttribute, strLabel))
                        varSev.Value = strValue
                        varMainElement.Add(varSev)
                    Else
                        Dim varSec As XElement = New XElement(strSecondaryNode, New XAttribute(strLabelAttribute, strLabel))
                        'new submain node
                        Dim varSev As XElement = New XElement(strSubMainNode, New XAttribute(strValueLabelName, strSubLabel))
                        varSev.Value = strValue
                        varSec.Add(varSev)
                        varMainElement.Add(varSec)
                    End If

                Else
                    ' Editing requires the existing slot to carry the label attribute. Without it
                    ' the assignment throws, and the Catch returns False before anything is saved.
                    If strSubMainNode = "" Then
                        'edit
                        varSecElement.Attribute(strLabelAttribute).Value = strLabel
                        ' Setting Value replaces all content of the slot, so any sub elements
                        ' under it are removed along with the old text.
                        varSecElement.Value = strValue

                    Else
                        'edit
                        varSecElement.Attribute(strLabelAttribute).Value = strLabel
                        ' With a sub name, only the slot's label is updated; its own text is left
                        ' as it was. The sub element is then either added or has its attribute and
                        ' text overwritten.
                        Dim varSubMainElement As XElement = varSecElement.Element(strSubMainNode)
                        ' This looks up the same slot element again, so a new sub is appended to
                        ' the slot just relabelled.
                        Dim varNewSecElement As XElement = varMainElement.Element(strSecondaryNode)
                        If varSubMainElement Is Nothing Then
                            'new submain node
                            Dim varSev As XElement = New XElement(strSubMainNode, New XAttribute(strValueLabelName, strSubLabel))
                            varSev.Value = strValue
                            varNewSecElement.Add(varSev)
                        Else
                            varSubMainElement.Attribute(strValueLabelName).Value = strSubLabel
                            varSubMainElement.Value = strValue
                        End If
                    End If

                End If

            End If

            varDoc.Save(strFilePath)
            varDoc = Nothing
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Finds the slot among 1 to 8 whose text equals strPath. With boolDelete True it deletes that
    ''' slot; otherwise, after the tag dialog, it rewrites the slot's label and path. A path found
    ''' in no slot changes nothing.
    ''' </summary>
    Private Sub UpdateCustomFile(ByVal strPath As String, ByVal strNewValue As String, Optional ByVal boolDelete As Boolean = False)
        If (CommonFunctions.GetUserAuthLevel() <= 0) = True Then Return
        Dim intCount As Integer
        Dim boolFind As Boolean = False
        Dim varNode As XmlNode = Nothing

        ' Slots are scanned in order and the first match wins. Exit For leaves intCount on that
        ' slot, e.g. a match in slot 3 keeps intCount at 3 for the delete or write below.
        For intCount = 1 To 8

            varNode = ReadCustomFileNode(customFileGroup, customFileSecondary & intCount.ToString(), "")
            If varNode Is Nothing Then
                Continue For
            End If

            If varNode.Attributes(strValueLabelName).Value = "" Then
                Continue For
            End If

            ' CompareTo is a culture-aware, case-sensitive comparison, so paths that differ only
            ' in letter case do not match.
            If strPath.CompareTo(varNode.InnerText) = 0 Then
                boolFind = True
                Exit For
            End If
        Next

        ' Without a match the loop ends with intCount at 9. Only boolFind keeps that value out of
        ' the slot-specific code below.
        If boolFind And varNode IsNot Nothing Then

            ' With boolDelete set, the matching slot is removed outright and no dialog is shown. The
            ' ribbon is refreshed only if the delete succeeded.
            If boolDelete Then
                If DeleteCustomFileNode(customFileGroup, customFileSecondary & intCount.ToString(), "") Then
                    ribbon.InvalidateControl(customFileGroup)
                    ribbon.InvalidateControl(customFileBtnTagStr & intCount.ToString())
                End If
                Return
            End If

            Dim customfileTag As frmUpdateCustomFile
            customfileTag = New frmUpdateCustomFile()
            Dim varFileTag As String = varNode.Attributes(strLabelAttribute).Value
            customfileTag.FileTag = varFileTag
            If customfileTag.ShowDialog() = DialogResult.OK Then
                Dim blUpdatePath, blUpdateTag As Boolean
                ' The dialog decides which parts change. Without UpdatePath the stored path stays
                ' strPath, and without UpdateTag the old label is written back, so OK with neither
                ' set rewrites the slot unchanged.
                blUpdatePath = customfileTag.UpdatePath
                If blUpdatePath Then
                    strNewValue = strNewValue
                Else
                    strNewValue = strPath
                End If
                blUpdateTag = customfileTag.UpdateTag
                If blUpdateTag Then
                    varFileTag = customfileTag.FileTag
                End If
                ' The write targets the matched slot number, so the entry keeps its button
                ' position on the ribbon.
                If WriteCustomFileNode(customFileGroup, customFileSecondary & intCount.ToString(), varFileTag, strNewValue) Then
                    ribbon.InvalidateControl(customFileGroup)
                    ribbon.InvalidateControl(customFileBtnTagStr & intCount.ToString())

                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Repairs a stored path whose drive no longer holds the file by trying every logical drive and
    ''' returning the first variant that exists. The input comes back unchanged when the feature is
    ''' off, the path is empty or already exists, or no drive holds the file.
    ''' </summary>
    Private Function RepairFilePath(ByVal strFirstGroup As String,
                                          ByVal strSecondGroup As String,
                          ByVal strPath As String,
                          Optional ByVal strLabel As String = "",
                          Optional ByVal strSubNode As String = "",
                          Optional ByVal strSubLabel As String = "") As String
        If (CommonFunctions.GetUserAuthLevel() <= 0) = True Then Return strPath
        Dim varAutoPath As String
        ' Repair runs only when this registry text equals constRegValueYes; a missing
        ' value falls back to constDefaultAutoInput.
        varAutoPath = My.Computer.Registry.GetValue(constRegDirection, constRegAutoInput, constDefaultAutoInput)
        If varAutoPath <> "" And varAutoPath = constRegValueYes Then
            Dim arryDriver As String() = Environment.GetLogicalDrives()
            Dim orginStr As String
            Dim destirStr As String
            Dim replaceStr As String
            orginStr = strPath
            If orginStr <> "" And Not My.Computer.FileSystem.FileExists(orginStr) Then
                ' destirStr is the prefix through the first backslash, e.g. 'E:\Docs\a.docx' gives
                ' 'E:\'. A path without a backslash gives an empty prefix, which skips the repair.
                destirStr = orginStr.Substring(0, orginStr.IndexOf("\") + 1)

                ' The colon check limits repair to drive-letter roots. A path starting with two
                ' backslashes yields a prefix of one backslash with no colon and is left alone.
                If destirStr.Length > 0 And destirStr.IndexOf(":") > 0 Then
                    For Each strDriver As String In arryDriver
                        ' GetLogicalDrives returns roots such as 'C:\', so 'E:\Docs\a.docx'
                        ' becomes 'C:\Docs\a.docx'. Replace changes every occurrence of the
                        ' prefix, not only the leading one.
                        replaceStr = orginStr.Replace(destirStr, strDriver)
                        If My.Computer.FileSystem.FileExists(replaceStr) Then
                            strPath = replaceStr


                            ' The found path is saved back at once with strLabel as the slot
                            ' label, so later reads get it without searching again. When given,
                            ' strSubNode and strSubLabel become the sub element name and
                            ' its attribute.
                            If strSubNode = "" Then

                                Call WriteCustomFileNode(strFirstGroup, strSecondGroup, strLabel, strPath)
                            Else
                                Call WriteCustomFileNode(strFirstGroup, strSecondGroup, strLabel, strPath, strSubNode, strSubLabel)
                            End If

                            Exit For
                        End If

                    Next
                End If

            End If

        End If
        Return strPath
    End Function

    ''' <summary>
    ''' The group shows only when at least one of slots 1 to 5 has content and the registry value
    ''' read below is nonzero. Slots 6 to 8 are not consulted here.
    ''' </summary>
    Public Function GetCustomFileGroupVisible(ByVal control As Microsoft.Office.Core.IRibbonControl) As Boolean
        If (CommonFunctions.GetUserAuthLevel() <= 0) = True Then Return False
        Dim varNode As XmlNode
        Dim varVisibleCount As Boolean = False
        varNode = ReadCustomFileNode(customFileGroup, customFileSecondary & "1")
        ' ChildNodes counts the slot's text node, so a slot element with empty text counts as
        ' empty.
        If varNode IsNot Nothing AndAlso varNode.ChildNodes.Count > 0 Then
            varVisibleCount = True
        End If
        varNode = ReadCustomFileNode(customFileGroup, customFileSecondary & "2")
        If varNode IsNot Nothing AndAlso varNode.ChildNodes.Count > 0 Then
            varVisibleCount = True
        End If

        varNode = ReadCustomFileNode(customFileGroup, customFileSecondary & "3")
        If varNode IsNot Nothing AndAlso varNode.ChildNodes.Count > 0 Then
            varVisibleCount = True
        End If

        varNode = ReadCustomFileNode(customFileGroup, customFileSecondary & "4")
        If varNode IsNot Nothing AndAlso varNode.ChildNodes.Count > 0 Then
            varVisibleCount = True
        End If
        varNode = ReadCustomFileNode(customFileGroup, customFileSecondary & "5")
        If varNode IsNot Nothing AndAlso varNode.ChildNodes.Count > 0 Then
            varVisibleCount = True
        End If

        Dim intDataCheck As Integer
        ' A missing value returns the default 0, and a missing key returns Nothing, which converts
        ' to 0. Either one hides the group.
        intDataCheck = My.Computer.Registry.GetValue(constRegDirection, constLinkList, 0)
        Dim bolDataCheck As Boolean
        'true  = 1,false=0
        bolDataCheck = (intDataCheck <> 0)

        Return varVisibleCount And bolDataCheck


    End Function

    Public Function btnCustomFile_getImage(ByVal control As Microsoft.Office.Core.IRibbonControl) As Object
        ' control.Tag names the slot element, and its first child is the text node that holds the
        ' path.
        Dim varNode As XmlNode = ReadCustomFileNode(customFileGroup, control.Tag)
        Dim path As String
        If varNode IsNot Nothing Then
            Try

                If varNode.FirstChild IsNot Nothing Then
                    path = CType(varNode, Xml.XmlElement).FirstChild.Value
                Else
                    path = ""
                End If

            Catch ex As Exception
                path = ""
            End Try
        Else
            path = ""
        End If
        ' Empty paths, paths without an extension and files with no icon all return the string
        ' 'ToolbarInfo' instead of a bitmap.
        If path = "" Then
            Return "ToolbarInfo"
        End If


        If System.IO.Path.GetExtension(path) = "" Then
            Return "ToolbarInfo"
        End If

        Dim varIcon As System.Drawing.Icon
        varIcon = GetFileIcon.GetIcon(path, False)
        ' A Nothing result from GetIcon falls back to the same string; otherwise the icon is
        ' turned into a picture for the button.
        If varIcon Is Nothing Then
            Return "ToolbarInfo"
        End If
        Return RunTime.ActiveXImage.IconToPicture(varIcon)
    End Function
    Public Function btnCustomFile_getLabel(ByVal control As IRibbonControl) As String
        If (CommonFunctions.GetUserAuthLevel() <= 0) = True Then Return ""
        Dim varCustomFileNode1 As XmlNode
        varCustomFileNode1 = ReadCustomFileNode(customFileGroup, control.Tag)
        If varCustomFileNode1 Is Nothing Then
            Return ""
        Else
            ' Labels of three characters or fewer get four dots appended, e.g. 'abc' shows as
            ' 'abc....' while 'abcd' shows as is, and an empty label becomes '....'.
            If varCustomFileNode1.Attributes(strLabelAttribute).Value.Length > 3 Then
                Return varCustomFileNode1.Attributes(strLabelAttribute).Value
            Else
                Return varCustomFileNode1.Attributes(strLabelAttribute).Value & "...."

            End If

        End If
    End Function
    Public Function btnCustomFile_getSupertip(ByVal control As Microsoft.Office.Core.IRibbonControl) As String
        Dim node As XmlNode
        node = ReadCustomFileNode(customFileGroup, control.Tag)
        Dim path As String
        If node IsNot Nothing Then
            Try
                If node.FirstChild IsNot Nothing Then
                    path = CType(node, Xml.XmlElement).FirstChild.Value

                    ' A missing file triggers the drive-letter repair, which may rewrite the slot
                    ' in the XML before the tip is built.
                    If Not My.Computer.FileSystem.FileExists(path) Then
                        path = RepairFilePath(customFileGroup,
                                                control.Tag,
                                                path,
                                                node.Attributes(strValueLabelName).Value, "", "")
                    End If
                Else
                    path = ""
                End If
            Catch ex As Exception
                path = ""
            End Try
        Else
            path = ""
        End If
        ' The tip is the translated strPathShow text, then strLineSpace, then only the folder
        ' part, e.g. 'C:\Docs\a.docx' shows 'C:\Docs'.
        Return AddinCommon.CommonModule.GetLocalizedResource(strPathShow) & strLineSpace & System.IO.Path.GetDirectoryName(path)
    End Function

    Public Function btnCustomFile_getScreentip(ByVal control As Microsoft.Office.Core.IRibbonControl) As String
        Dim node As XmlNode
        node = ReadCustomFileNode(customFileGroup, control.Tag)
        Dim path As String
        If node IsNot Nothing Then
            Try
                If node.FirstChild IsNot Nothing Then
                    path = CType(node, Xml.XmlElement).FirstChild.Value

                Else
                    path = ""
                End If
            Catch ex As Exception
                path = ""
            End Try

        Else
            path = ""
        End If

        ' Only the file name is shown, e.g. 'C:\Docs\a.docx' gives 'a.docx'. Unlike the supertip,
        ' no drive repair is attempted here.
        Return System.IO.Path.GetFileName(path)

    End Function
    Public Function btnCustomFile_getVisible(ByVal control As Microsoft.Office.Core.IRibbonControl) As Boolean
        Dim varNode As XmlNode = ReadCustomFileNode(customFileGroup, control.Tag)
        If varNode Is Nothing Then
            Return False
        Else
            ' A button shows only when its slot element has child nodes, so a slot with empty text
            ' or a missing slot hides it.
            If varNode.ChildNodes.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

#End Region

End Class
