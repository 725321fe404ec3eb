''' <summary>
''' Settings dialog for the quick-start file QuickStart.xml in the roaming application-data folder.
''' Each tree node carries its editable title in Tag and its path in ToolTipText. The two text boxes
''' write straight back into the selected node, and TempFileStorage keeps each entry's open-all flag
''' keyed by node Name. Saving rebuilds the file from the tree, and InspFiles rebuilds the tree from
''' the file.
''' </summary>
Public Class frmMyLifeFilesSetting

    ''' <summary>
    ''' Node last selected at level 1 or deeper; AfterSelect sets it.
    ''' </summary>
    Dim _currentNote As TreeNode
    ''' <summary>
    ''' Node name to select when the form is first shown. It is searched recursively under the first
    ''' root only, and if nothing there has this name, no node is selected.
    ''' </summary>
    Public strSetFocus As String = "emptyroot"
    ''' <summary>
    ''' Path of the last entry that SaveTreeNodeFiles saved successfully, exposed through GetPath.
    ''' </summary>
    Private _path As String
    ''' <summary>
    ''' Becomes the form's DialogResult on close. It starts as Cancel and turns OK once anything is
    ''' written to or removed from the file, so a caller sees OK even when the form is closed with
    ''' the cancel button.
    ''' </summary>
    Private SaveSetting As DialogResult = Windows.Forms.DialogResult.Cancel
    ''' <summary>
    ''' True while there are no unsaved edits. Text edits and adds or removes set it False, and the
    ''' cancel button asks about saving only when it is False.
    ''' </summary>
    Private _saved As Boolean = True
    ''' <summary>
    ''' Side data per entry, matched to tree nodes by FileTag = node Name; saving renames each entry
    ''' with its node.
    ''' </summary>
    Private TempFileStorage As List(Of MyCustomFile)
    ''' <summary>
    ''' Name prefix of the slots 1 to 8, as the ribbon reads them.
    ''' </summary>
    Private Const MyFilePath As String = pridetoRibbon.customFileSecondary

    ''' <summary>
    ''' Order matters: the designer tree must exist before LoadFiles, and LoadFiles removes an
    ''' unparsable file before InspFiles reads it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' The roots' names are the file's groups; they are set here as a layout may not keep them.
        trvFiles.Nodes(0).Name = "MySaveFilesPath"
        trvFiles.Nodes(1).Name = "MySaveFilesPathType"
        LoadFiles()
        InspFiles()
        ' Reset after construction; a caller that wants a particular entry selected assigns
        ' strSetFocus before the form is shown.
        trvFiles.Nodes(0).ExpandAll()
        strSetFocus = "emptyroot"
    End Sub

    ''' <summary>
    ''' The form as the custom-file buttons open it (2); callers then name the slot to select in
    ''' strSetFocus.
    ''' </summary>
    Public Sub New(ByVal nShowType As Integer)
        Me.New()
    End Sub

    Public Property GetPath() As String
        Get
            Return _path
        End Get
        Set(ByVal value As String)
            _path = value
        End Set
    End Property
    ''' <summary>
    ''' Find searches all descendants of the first root, so names of level-2 nodes match too; a name
    ''' not found leaves the selection unchanged.
    ''' </summary>
    Public Sub SetTextBoxFocus(ByVal setFocus As String)
        Dim _node As TreeNode
        _node = trvFiles.Nodes(0).Nodes.Find(setFocus, True).FirstOrDefault()
        If Not (_node Is Nothing) Then
            trvFiles.SelectedNode = _node
        End If
    End Sub
    '读取XML文件
    Private Sub LoadFiles()
        ' Checks that the quick-start file can be parsed and deletes it if it can't, so later
        ' reads and writes start from a fresh file. Only a file whose first node has attributes
        ' (such as an XML declaration) is checked; other files are left as they are.
        Dim root As String

        root = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        root &= pridetoRibbon.strCustomFileSavePath

        Dim fileXml As IO.FileInfo
        fileXml = New IO.FileInfo(root)
        If fileXml.Exists Then
            Dim textReader As New Xml.XmlTextReader(root)
            ' No external resources (DTDs, entities) are fetched while parsing the user's file.
            textReader.XmlResolver = Nothing
            Try
                textReader.Read()
                If textReader.HasAttributes Then

                    Dim tempXml As New Xml.XmlDocument
                    Try
                        tempXml.Load(textReader)
                    Catch ex As Exception
                        ' The reader still holds the file open, so it must be closed before Delete
                        ' can remove the file.
                        If textReader.ReadState <> Xml.ReadState.Closed Then textReader.Close()
                        fileXml.Delete()
                    End Try
                End If
            Catch ex As Exception
            Finally
                ' The outer Catch swallows errors from the first Read, and this always releases
                ' the file handle.
                If textReader.ReadState <> Xml.ReadState.Closed Then textReader.Close()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Re-opens and fully parses the file on every call and walks QuickStart/MainNode/SubNode, then
    ''' /lastNode when lastNode is not empty. It returns Nothing when the file is missing, its first
    ''' node has no attributes, any step is absent or any exception occurs. For example,
    ''' ("MySaveFilesPath", slot 3 name) returns that slot element, whose DisplayName, PerOpenAll
    ''' and text InspFiles read.
    ''' </summary>
    Private Function ReadPathFromXml(ByVal MainNode As String, ByVal SubNode As String, Optional ByVal lastNode As String = "") As Xml.XmlNode
        Dim root As String

        root = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        root &= pridetoRibbon.strCustomFileSavePath

        Dim fileXml As IO.FileInfo
        fileXml = New IO.FileInfo(root)
        If fileXml.Exists Then
            Dim textReader As New Xml.XmlTextReader(root)
            textReader.XmlResolver = Nothing
            Try
                textReader.Read()
                If textReader.HasAttributes Then
                    Dim tempXml As New Xml.XmlDocument

                    tempXml.Load(textReader)
                    ' The file is released before returning; the returned node lives only in this
                    ' in-memory document.
                    If textReader.ReadState <> Xml.ReadState.Closed Then textReader.Close()
                    textReader = Nothing

                    Dim node As Xml.XmlNode
                    ' If the root element is not QuickStart, node is Nothing, the next line
                    ' throws, and the Catch turns that into Nothing.
                    node = tempXml.SelectSingleNode("QuickStart")
                    Dim innerNode = node.SelectSingleNode(MainNode)
                    If innerNode IsNot Nothing Then
                        If lastNode <> "" Then
                            innerNode = innerNode.SelectSingleNode(SubNode)
                            If innerNode IsNot Nothing Then
                                Return innerNode.SelectSingleNode(lastNode)
                            Else
                                Return Nothing
                            End If
                        Else
                            Return innerNode.SelectSingleNode(SubNode)
                        End If
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Creates or updates one entry and saves the whole file. With lastNode empty it writes
    ''' QuickStart/MainNode/SubNode with DisplayName=_displayName and the path as text. With
    ''' lastNode set, SubNode becomes a group whose TagName is _displayName, holding a lastNode
    ''' child with DisplayName=_tagName and the path. Every write also sets PerOpenAll and
    ''' Attribute. Any exception returns False.
    ''' </summary>
    Private Function SavePathToXML(ByVal MainNode As String, ByVal SubNode As String, ByVal _displayName As String, ByVal _path As String, Optional ByVal lastNode As String = "", Optional ByVal _tagName As String = "", Optional ByVal _attb As Integer = 0) As Boolean
        Try
            Dim root As String
            root = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            root &= pridetoRibbon.strCustomFileSavePath
            Dim fileXml As IO.FileInfo
            fileXml = New IO.FileInfo(root)
            ' The first save creates the folder and a file with an empty QuickStart root, so the
            ' element lookups below always have a root to work on.
            If Not fileXml.Exists Then
                Dim rootPath As New IO.DirectoryInfo(fileXml.DirectoryName)
                If Not rootPath.Exists Then
                    rootPath.Create()
                End If
                Dim xmlTextWriter As New Xml.XmlTextWriter(root, System.Text.Encoding.UTF8)
                With xmlTextWriter
                    .Formatting = Xml.Formatting.Indented
                    .WriteStartDocument()
                    .WriteComment("This file contains Microsoft Office Word 2010 quickstart path.")
                    .WriteStartElement("QuickStart")
                    .WriteEndElement()
                    .WriteEndDocument()
                    .Close()
                End With
            End If

            Dim blnOpenAll As Boolean = False
            Dim mnFile As MyCustomFile
            ' The open-all flag comes from TempFileStorage, keyed by SubNode. For a nested entry
            ' this is the group's name, so the group's flag is written to the child.
            Dim strTagName = SubNode
            mnFile = TempFileStorage.FirstOrDefault(Function(i) i.FileTag = strTagName)
            If Not mnFile Is Nothing Then
                blnOpenAll = mnFile.FileOpenAll
            End If

            Dim tempXml As New Xml.Linq.XDocument
            ' The reader is closed before tempXml.Save writes back to the same path.
            Dim FileReader As IO.StreamReader = fileXml.OpenText()
            tempXml = Xml.Linq.XDocument.Load(FileReader)
            FileReader.Close()
            FileReader.Dispose()
            fileXml = Nothing

            ' Three cases follow: no MainNode element yet, MainNode present without SubNode, and
            ' SubNode present, which is updated in place.
            Dim tagNode As Xml.Linq.XElement = tempXml.Root.Element(MainNode)
            If tagNode Is Nothing Then
                Dim eleNewMainNode As New Xml.Linq.XElement(MainNode)
                If lastNode = "" Then
                    Dim eleNewSubNode As New Xml.Linq.XElement(SubNode, New Xml.Linq.XAttribute("DisplayName", _displayName))
                    eleNewSubNode.SetAttributeValue("PerOpenAll", blnOpenAll)
                    eleNewSubNode.SetAttributeValue("Attribute", _attb)
                    eleNewSubNode.Value = _path
                    eleNewMainNode.Add(eleNewSubNode)
                    tempXml.Root.Add(eleNewMainNode)
                Else
                    Dim eleNewSubNode As New Xml.Linq.XElement(SubNode, New Xml.Linq.XAttribute("TagName", _displayName))
                    ' The XElement copy constructor makes a deep copy, and the copy is what gets
                    ' attached.
                    Dim eleInsideSub As New Xml.Linq.XElement(eleNewSubNode)
                    Dim elelastSub As New Xml.Linq.XElement(lastNode, New Xml.Linq.XAttribute("DisplayName", _tagName))
                    elelastSub.SetAttributeValue("PerOpenAll", blnOpenAll)
                    elelastSub.SetAttributeValue("Attribute", _attb)
                    elelastSub.Value = _path
                    eleInsideSub.Add(elelastSub)
                    eleNewMainNode.Add(eleInsideSub)
                    tempXml.Root.Add(eleNewMainNode)
                End If
            Else
                Dim subNote As Xml.Linq.XElement = tagNode.Element(SubNode)
                If subNote Is Nothing Then
                    If lastNode = "" Then
                        Dim eleNewSubNode As New Xml.Linq.XElement(SubNode, New Xml.Linq.XAttribute("DisplayName", _displayName))
                        eleNewSubNode.SetAttributeValue("PerOpenAll", blnOpenAll)
                        eleNewSubNode.SetAttributeValue("Attribute", _attb)
                        eleNewSubNode.Value = _path
                        tagNode.Add(eleNewSubNode)
                    Else
                        Dim eleNewSubNode As New Xml.Linq.XElement(SubNode, New Xml.Linq.XAttribute("TagName", _displayName))
                        Dim eleInsideSub As New Xml.Linq.XElement(eleNewSubNode)
                        Dim elelastSub As New Xml.Linq.XElement(lastNode, New Xml.Linq.XAttribute("DisplayName", _tagName))
                        elelastSub.SetAttributeValue("PerOpenAll", blnOpenAll)
                        elelastSub.SetAttributeValue("Attribute", _attb)
                        elelastSub.Value = _path
                        eleInsideSub.Add(elelastSub)
                        tagNode.Add(eleInsideSub)
                    End If
                Else
                    If lastNode = "" Then
                        ' An existing element must already carry DisplayName (or TagName below);
                        ' otherwise this throws and the method returns False without saving.
                        subNote.Attribute("DisplayName").Value = _displayName
                        subNote.SetAttributeValue("PerOpenAll", blnOpenAll)
                        subNote.SetAttributeValue("Attribute", _attb)
                        subNote.Value = _path
                    Else
                        subNote.Attribute("TagName").Value = _displayName
                        subNote.SetAttributeValue("PerOpenAll", blnOpenAll)
                        subNote.SetAttributeValue("Attribute", _attb)
                        Dim insideNode As Xml.Linq.XElement = subNote.Element(lastNode)
                        ' This is the same element as subNote, so a new child is added under the
                        ' existing group.
                        Dim tagNode1 As Xml.Linq.XElement = tagNode.Element(SubNode)
                        If insideNode Is Nothing Then
                            Dim eleInsideSub As New Xml.Linq.XElement(lastNode, New Xml.Linq.XAttribute("DisplayName", _tagName))
                            eleInsideSub.SetAttributeValue("PerOpenAll", blnOpenAll)
                            eleInsideSub.SetAttributeValue("Attribute", _attb)
                            eleInsideSub.Value = _path
                            tagNode1.Add(eleInsideSub)
                        Else
                            insideNode.Attribute("DisplayName").Value = _tagName
                            insideNode.SetAttributeValue("PerOpenAll", blnOpenAll)
                            subNote.SetAttributeValue("Attribute", _attb)
                            insideNode.Value = _path
                        End If
                    End If
                End If
            End If
            tempXml.Save(root)
            tempXml = Nothing
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Removes SubNode (with all its children when lastNode is empty) or only SubNode/lastNode. It
    ''' returns False, and leaves the file unsaved, when the file or any element on the way is
    ''' missing or an exception occurs.
    ''' </summary>
    Private Function DelPathToXML(ByVal MainNode As String, ByVal SubNode As String, ByVal lastNode As String) As Boolean

        Dim root As String
        root = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        root &= pridetoRibbon.strCustomFileSavePath
        Dim fileXml As IO.FileInfo
        fileXml = New IO.FileInfo(root)

        If fileXml.Exists Then
            Try
                Dim tempXml As New Xml.Linq.XDocument
                Dim FileReader As IO.StreamReader = fileXml.OpenText()
                tempXml = Xml.Linq.XDocument.Load(FileReader)
                FileReader.Close()
                FileReader.Dispose()
                fileXml = Nothing

                Dim tagNode As Xml.Linq.XElement = tempXml.Root.Element(MainNode)
                If tagNode Is Nothing Then
                    Return False
                End If
                Dim subNote As Xml.Linq.XElement = tagNode.Element(SubNode)
                If subNote Is Nothing Then
                    Return False
                Else
                    If lastNode = "" Then
                        subNote.Remove()
                    Else
                        tagNode = tagNode.Element(SubNode)
                        If tagNode Is Nothing Then Return False
                        subNote = tagNode.Element(lastNode)
                        If subNote Is Nothing Then Return False
                        subNote.Remove()
                    End If
                End If
                tempXml.Save(root)
                tempXml = Nothing
                Return True
            Catch ex As Exception
                Return False
            End Try
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the first root's children and TempFileStorage from slots 1 to 8 under
    ''' MySaveFilesPath, in slot order, skipping missing slots and slots with an empty DisplayName.
    ''' Each node gets Name = slot element name, Text and Tag = DisplayName, and ToolTipText = path.
    ''' For example, filled slots 1, 4 and 6 give three nodes in that order, with names still ending
    ''' in 1, 4 and 6.
    ''' </summary>
    Private Sub InspFiles()
        trvFiles.Nodes(0).Nodes.Clear()
        ' Fixed icon for the second root; it is reapplied on each rebuild.
        trvFiles.Nodes(1).ImageIndex = 1
        trvFiles.Nodes(1).SelectedImageIndex = 1
        ' A fresh list, so entries for nodes added or removed since the last load are dropped.
        TempFileStorage = New List(Of MyCustomFile)
        For xx As Integer = 1 To 8
            Dim xNode As Xml.XmlNode
            xNode = ReadPathFromXml("MySaveFilesPath", MyFilePath & xx.ToString)
            If Not xNode Is Nothing Then
                If xNode.Attributes("DisplayName").Value <> "" Then
                    If trvFiles.Nodes(0).Nodes.Find(MyFilePath & xx.ToString, True).Length = 0 Then
                        ' Only adds a node when none with this slot name exists; the Clear above
                        ' empties the first root, so each slot normally gets a new node.
                        trvFiles.Nodes(0).Nodes.Add(xNode.Name, xNode.Attributes("DisplayName").Value)
                    End If
                    Dim _node As TreeNode = trvFiles.Nodes(0).Nodes(MyFilePath & xx.ToString)
                    _node.Tag = xNode.Attributes("DisplayName").Value
                    _node.ToolTipText = xNode.InnerText
                    ' A path without an extension is treated as a folder and gets image 3. A path
                    ' with one gets an icon looked up from the path, cached in ImageList1 under
                    ' its index as key so each icon is added once, and falls back to image 2 when
                    ' the index is not positive.
                    If System.IO.Path.GetExtension(xNode.InnerText) = "" Then
                        _node.SelectedImageIndex = 3
                        _node.ImageIndex = 3
                    Else
                        Dim iconIndex As Integer
                        iconIndex = GetFileIcon.GetIconIndex(_node.ToolTipText, True)
                        If iconIndex > 0 Then
                            If Me.ImageList1.Images.ContainsKey(iconIndex.ToString) = False Then
                                Me.ImageList1.Images.Add(iconIndex.ToString, GetFileIcon.GetIcon(_node.ToolTipText, True))
                            End If
                            _node.SelectedImageKey = iconIndex.ToString
                            _node.ImageKey = iconIndex.ToString
                        Else
                            _node.ImageIndex = 2
                            _node.SelectedImageIndex = 2
                        End If
                    End If
                    Dim mnFile As New MyCustomFile
                    With mnFile
                        .FileTag = MyFilePath & xx.ToString
                        .FileTitle = _node.Tag
                        .FilePath = _node.ToolTipText
                        ' Setting ImageKey resets ImageIndex to -1, so FileAttb becomes 2 for
                        ' folder entries (3-1), 1 for generic files (2-1) and -2 for entries with
                        ' a looked-up icon.
                        .FileAttb = _node.ImageIndex - 1
                        ' A missing or empty PerOpenAll means False. Any other text that
                        ' Boolean.Parse rejects throws out of InspFiles.
                        If xNode.Attributes("PerOpenAll") Is Nothing OrElse (xNode.Attributes("PerOpenAll").Value = "") Then
                            .FileOpenAll = False
                        Else
                            .FileOpenAll = Boolean.Parse(xNode.Attributes("PerOpenAll").Value)
                        End If
                    End With
                    TempFileStorage.Add(mnFile)
                End If
            End If
        Next
        trvFiles.Nodes(0).ExpandAll()
    End Sub

    ''' <summary>
    ''' Only acts when the registry lookup returns exactly "root" and the path box holds a path that
    ''' does not exist. It then swaps the drive prefix for each logical drive in turn, and on the
    ''' first path that exists it puts that path in the box and saves the entry.
    ''' </summary>
    Private Sub SelectFiles(ByVal MainNode As String, ByVal SubNode As String, Optional ByVal lastNode As String = "", Optional ByVal lastName As String = "")
        Dim _path As String
        _path = CStr(My.Computer.Registry.GetValue(pridetoRibbon.constRegDirection, pridetoRibbon.constRegAutoInput, ""))
        If _path <> "" And _path = pridetoRibbon.constRegValueYes Then
            Dim _logicalDrives As String()
            _logicalDrives = System.Environment.GetLogicalDrives()
            Dim _FilePath As String = txtMemberPath.Text
            If _FilePath <> "" And Not My.Computer.FileSystem.FileExists(_FilePath) Then
                Dim _drivePrefix As String = _FilePath.Substring(0, _FilePath.IndexOf(":\") + 2)
                If (_drivePrefix.Length > 0 And _drivePrefix.IndexOf("\") > 0) Then
                    For Each _driveLetter As String In _logicalDrives
                        Dim _currFilePath As String = _FilePath.Replace(_drivePrefix, _driveLetter)
                        If (My.Computer.FileSystem.FileExists(_currFilePath)) Then
                            txtMemberPath.Text = _currFilePath
                            ' The parameters shift here: for a nested entry, lastNode holds the
                            ' group's text (written as TagName) and lastName the entry's node name
                            ' (the element name), while the title box becomes its DisplayName.
                            If (lastName = "") Then
                                SavePathToXML(MainNode, SubNode, txtTitle1.Text.Trim, txtMemberPath.Text, "")
                            Else
                                SavePathToXML(MainNode, SubNode, lastNode, txtMemberPath.Text, lastName, txtTitle1.Text.Trim)
                            End If
                            Exit For
                        End If
                    Next 'driveLetter
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a child name from cn.Name plus the first number above the current child count that no
    ''' node in cn's subtree uses. For example, parent "G" with children G1 and G3 tries 3 (taken),
    ''' then 4, and returns "G4".
    ''' </summary>
    Private Function CreateMyFilename(ByVal cn As TreeNode) As String
        Dim _node As String = cn.Name
        Dim i As Integer = cn.Nodes.Count
        Dim _ctrl As Boolean = True
        While _ctrl = True
            i += 1
            If cn.Nodes.Find(_node & i.ToString, True).Length = 0 Then
                _ctrl = False
            End If
        End While

        Return _node & i.ToString
    End Function

    ''' <summary>
    ''' Returns "MyFilePathType" plus the smallest number from 1 up that no node anywhere under the
    ''' first root uses. If 1 and 2 exist, it returns ...3.
    ''' </summary>
    Private Function CreateMyTypename() As String
        Dim i As Integer = 0

        Dim _ctrl As Boolean = True
        While _ctrl = True
            i = i + 1
            If trvFiles.Nodes(0).Nodes.Find("MyFilePathType" & i.ToString, True).Length = 0 Then
                _ctrl = False
            End If
        End While

        Return "MyFilePathType" & i.ToString
    End Function

    ''' <summary>
    ''' Loads the selected entry into the edit boxes and sets up the context menu for its place in
    ''' the tree. Filling the boxes fires their TextChanged handlers, which write the same values
    ''' back into the node and mark the form dirty, so _saved is reset at the end.
    ''' </summary>
    Private Sub trvFiles_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvFiles.AfterSelect
        If trvFiles.SelectedNode.Level > 0 Then
            _currentNote = e.Node

            ' Falls back to the node's Text when no title has been stored in Tag.
            If _currentNote.Tag Is Nothing OrElse _currentNote.Tag = "" Then
                txtTitle1.Text = _currentNote.Text
            Else
                txtTitle1.Text = _currentNote.Tag
            End If
            txtMemberPath.Text = _currentNote.ToolTipText

            Dim mnFile As MyCustomFile
            Dim strTagName = _currentNote.Name
            mnFile = TempFileStorage.FirstOrDefault(Function(i) i.FileTag = strTagName)
            If Not mnFile Is Nothing Then
                chbOpenAll.Checked = mnFile.FileOpenAll
            Else
                chbOpenAll.Checked = False
            End If

            ' The open-all option is offered only for entries whose path has no extension, that
            ' is, folder entries.
            If System.IO.Path.GetExtension(txtMemberPath.Text) = "" Then
                chbOpenAll.Visible = True
            Else
                chbOpenAll.Visible = False
            End If

            ' A level-1 entry's group is its parent; a level-2 entry is addressed through parent
            ' and grandparent.
            If _currentNote.Level = 1 Then
                Call SelectFiles(e.Node.Parent.Name, e.Node.Name)
            Else
                Call SelectFiles(e.Node.Parent.Parent.Name, e.Node.Parent.Name, e.Node.Parent.Text, e.Node.Name)
            End If

            ' Titles of entries directly under the node named MySaveFilesTextPath are read-only.
            If e.Node.Parent.Name = "MySaveFilesTextPath" Then
                txtTitle1.ReadOnly = True
            Else
                txtTitle1.ReadOnly = False
            End If
            ' Under MySaveFilesPathType, entries get remove and add-current-file, with move-up and
            ' move-down shown only when a sibling exists on that side. The separator shows only if
            ' at least one of them does.
            If e.Node.Level = 1 Then
                If e.Node.Parent.Name = "MySaveFilesPathType" Then
                    mnuAddCurrentFile.Visible = True
                    mnuAddNote.Visible = False
                    mnuAddType.Visible = False
                    mnuRemoveNote.Visible = True

                    Dim pvisible As Boolean = False
                    If e.Node.PrevNode Is Nothing Then
                        mnuForward.Visible = False
                    Else
                        pvisible = True
                        mnuForward.Visible = True
                    End If
                    If e.Node.NextNode Is Nothing Then
                        mnuBackward.Visible = False
                    Else
                        pvisible = True
                        mnuBackward.Visible = True
                    End If
                    tsp1.Visible = pvisible
                    trvFiles.ContextMenuStrip = Me.cmsPopup
                    btnMemberFilePath.Enabled = True

                    lblTip.Text = AddinCommon.CommonModule.GetLocalizedResource("WordSettingGenericPathTip")
                Else
                    trvFiles.ContextMenuStrip = Nothing
                    btnMemberFilePath.Enabled = True
                    lblTip.Text = ""
                End If
            Else
                btnMemberFilePath.Enabled = True
                If e.Node.Parent.Parent.Name = "MySaveFilesPathType" Then
                    mnuAddCurrentFile.Visible = True
                    mnuAddNote.Visible = False
                    mnuAddType.Visible = False
                    mnuRemoveNote.Visible = True
                    Dim pvisible As Boolean = False
                    If e.Node.PrevNode Is Nothing Then
                        mnuForward.Visible = False
                    Else
                        pvisible = True
                        mnuForward.Visible = True
                    End If
                    If e.Node.NextNode Is Nothing Then
                        mnuBackward.Visible = False
                    Else
                        pvisible = True
                        mnuBackward.Visible = True
                    End If
                    tsp1.Visible = pvisible

                    trvFiles.ContextMenuStrip = Me.cmsPopup
                    lblTip.Text = AddinCommon.CommonModule.GetLocalizedResource("WordSettingGenericNodeTip")
                Else
                    trvFiles.ContextMenuStrip = Nothing
                    lblTip.Text = ""
                End If
            End If
        Else
            ' Only the root node with this exact Name gets the add-entry and add-type menu; every
            ' other root gets no context menu.
            If e.Node.Name = "MySaveFilesPath" Then
                mnuAddCurrentFile.Visible = False
                mnuAddNote.Visible = True
                mnuRemoveNote.Visible = False
                mnuAddType.Visible = True
                tsp1.Visible = False
                mnuForward.Visible = False
                mnuBackward.Visible = False

                trvFiles.ContextMenuStrip = Me.cmsPopup
                lblTip.Text = AddinCommon.CommonModule.GetLocalizedResource("WordSettingGenericRootTip")
            Else
                trvFiles.ContextMenuStrip = Nothing
                lblTip.Text = ""
            End If

            ' At root level the TextChanged handlers skip writing back, so clearing the boxes does
            ' not blank the root's Tag or tooltip.
            txtMemberPath.Text = ""
            txtTitle1.Text = ""
            btnMemberFilePath.Enabled = False

        End If
        _saved = True
    End Sub

    ''' <summary>
    ''' When there are unsaved edits, Yes saves through the same handler as the save split button
    ''' and then closes, No closes without saving, and Cancel keeps the dialog open.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If _saved = False Then
            Select Case Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource("WordsettingBeforeExitTip"), MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, Globals.ThisAddIn.GetMsgTitle())
                Case MsgBoxResult.Yes
                    sbtnOptimization_ButtonClick(sbtnOptimization, e)
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case Else
            End Select
        End If
        Me.DialogResult = Me.SaveSetting
        Me.Close()
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Clearing the boxes fires their TextChanged handlers, which blank the selected node's Tag
        ' and ToolTipText, so a later save deletes the entry.
        txtMemberPath.Text = ""
        txtTitle1.Text = ""
    End Sub

    ''' <summary>
    ''' Image 3 nodes get a folder picker and others a file picker. The title is filled in only if
    ''' it was empty or still equal to the node text. Nodes with a looked-up icon have ImageIndex
    ''' -1, so for C:\a\b.docx the title becomes "b.docx" through the directory-info branch, while
    ''' image 2 nodes get "b".
    ''' </summary>
    Private Sub btnMemberFilePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMemberFilePath.Click
        Dim _path As String
        If trvFiles.SelectedNode.ImageIndex = 3 Then
            _path = CommonFunctions.GetFileFolder("", AddinCommon.CommonModule.GetLocalizedResource("Find MyLife file folder!"))
        Else
            _path = CommonFunctions.GetFilePath("", AddinCommon.CommonModule.GetLocalizedResource("Find MyLife file path!"), False)
        End If

        If _path <> "" Then
            txtMemberPath.Text = _path
            Try
                If txtTitle1.Text = trvFiles.SelectedNode.Text Or txtTitle1.Text = "" Then
                    If trvFiles.SelectedNode.ImageIndex = 2 Then
                        txtTitle1.Text = System.IO.Path.GetFileNameWithoutExtension(_path)
                    Else
                        txtTitle1.Text = My.Computer.FileSystem.GetDirectoryInfo(_path).Name
                    End If
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes each direct child of _myNode. An empty path deletes the entry from the file, and any
    ''' other path is saved with Tag as the title. Level-2 entries are saved with their parent's
    ''' Text as the group title. Any successful write marks the dialog result OK.
    ''' </summary>
    Private Sub SaveTreeNodeFiles(ByVal _myNode As TreeNode)
        For Each _node As TreeNode In _myNode.Nodes
            If _node.Level = 1 Then
                If _node.ToolTipText = "" Then
                    DelPathToXML(_node.Parent.Name, _node.Name, "")
                    SaveSetting = Windows.Forms.DialogResult.OK
                Else
                    If SavePathToXML(_node.Parent.Name, _node.Name, _node.Tag, _node.ToolTipText) = True Then
                        ' Entries under MyLastOpenedFiles also show their new title in the tree at
                        ' once.
                        If _node.Parent.Name = "MyLastOpenedFiles" Then
                            _node.Text = _node.Tag
                        End If
                        _path = _node.ToolTipText
                        SaveSetting = Windows.Forms.DialogResult.OK
                    End If
                End If
            ElseIf _node.Level = 2 Then
                If _node.ToolTipText = "" Then
                    DelPathToXML(_node.Parent.Parent.Name, _node.Parent.Name, _node.Name)
                    SaveSetting = Windows.Forms.DialogResult.OK
                Else
                    If SavePathToXML(_node.Parent.Parent.Name, _node.Parent.Name, _node.Parent.Text, _node.ToolTipText, _node.Name, _node.Tag) = True Then
                        _node.Text = _node.Tag
                        _path = _node.ToolTipText
                        SaveSetting = Windows.Forms.DialogResult.OK
                    End If
                End If
            End If
        Next
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Depth-first search that only compares leaves. A node that has children is never returned
    ''' itself, even when its FullPath matches.
    ''' </summary>
    Private Function GetNode(ByVal myNode As TreeNode, ByVal FullPath As String) As TreeNode
        Dim _node As TreeNode = Nothing
        If myNode.Nodes.Count > 0 Then
            For Each _child As Object In myNode.Nodes
                _node = GetNode(_child, FullPath)
                If Not _node Is Nothing Then Exit For
            Next
        Else
            If myNode.FullPath = FullPath Then
                _node = myNode
            End If
        End If
        Return _node
    End Function

    Private Sub frmMyLifeFilesSetting_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        SetTextBoxFocus(strSetFocus)
    End Sub

    ''' <summary>
    ''' Adds a file entry under the selected node, at most 8 children, since load and save only
    ''' handle slots 1 to 8. The new node's text is the parent text plus the numeric suffix of its
    ''' new name: parent "P" with text "Docs" and new name "P3" gives "Docs3". Its path stays empty
    ''' until chosen, and an entry saved with an empty path is deleted.
    ''' </summary>
    Private Sub mnuAddNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddNote.Click
        If trvFiles.SelectedNode.Nodes.Count = 8 Then
            Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource("WordSettingNodeOverflow"), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
            Exit Sub
        Else
            Dim _tn As TreeNode
            Dim _mn As String = CreateMyFilename(trvFiles.SelectedNode)
            Dim _mn2 As String
            If trvFiles.SelectedNode.Level = 1 Then
                _mn2 = trvFiles.SelectedNode.Text.Replace(":\MyQuickStartFold", ":\Default Path")
            Else
                _mn2 = trvFiles.SelectedNode.Text
            End If

            _tn = trvFiles.SelectedNode.Nodes.Add(_mn, _mn2 & _mn.Replace(trvFiles.SelectedNode.Name, ""), 2)
            _tn.SelectedImageIndex = 2
            trvFiles.SelectedNode = _tn
            Dim mnFile As New MyCustomFile
            With mnFile
                .FileTag = _tn.Name
                .FileTitle = _tn.Text
                .FileAttb = 1
                .FileOpenAll = False
            End With
            TempFileStorage.Add(mnFile)
            _saved = False
        End If

    End Sub

    ''' <summary>
    ''' A level-2 entry is deleted from the file at once. Other entries only leave the tree and
    ''' TempFileStorage, and their slot disappears when the next save clears all 8 slots.
    ''' </summary>
    Private Sub mnuRemoveNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemoveNote.Click
        If trvFiles.SelectedNode.Level = 2 Then
            DelPathToXML(trvFiles.SelectedNode.Parent.Parent.Name, trvFiles.SelectedNode.Parent.Name, trvFiles.SelectedNode.Name)
        Else
            Dim mnFile As MyCustomFile
            Dim strTagName = trvFiles.SelectedNode.Name
            mnFile = TempFileStorage.FirstOrDefault(Function(i) i.FileTag = strTagName)
            If Not mnFile Is Nothing Then
                TempFileStorage.Remove(mnFile)
            End If
        End If
        trvFiles.Nodes.Remove(trvFiles.SelectedNode)
        _saved = False
        SaveSetting = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Adds a folder-style node (image 3) under the selected node, subject to the same 8-child
    ''' limit; its text is the message for the given key followed by the number from
    ''' CreateMyTypename.
    ''' </summary>
    Private Sub mnuAddType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddType.Click
        If trvFiles.SelectedNode.Nodes.Count = 8 Then
            Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource("WordSettingNodeOverflow"), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
            Exit Sub
        Else
            Dim _tn As TreeNode
            Dim _typeText As String
            Dim _mn As String = CreateMyTypename()
            _typeText = AddinCommon.CommonModule.GetLocalizedResource("路径类别")
            _tn = trvFiles.SelectedNode.Nodes.Add(_mn, _typeText & _mn.Replace("MyFilePathType", ""), 3)
            _tn.ImageIndex = 3
            _tn.SelectedImageIndex = 3

            trvFiles.SelectedNode = _tn
            Dim mnFile As New MyCustomFile
            With mnFile
                .FileTag = _tn.Name
                .FileTitle = _tn.Text
                .FileAttb = 1
                .FileOpenAll = False
            End With
            TempFileStorage.Add(mnFile)

            _saved = False
        End If

    End Sub

    ''' <summary>
    ''' Text edits reach the file only through this write into Tag, which SaveTreeNodeFiles reads;
    ''' root nodes are never changed.
    ''' </summary>
    Private Sub txtTitle1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTitle1.TextChanged
        _saved = False
        If trvFiles.SelectedNode.Level > 0 Then
            trvFiles.SelectedNode.Tag = txtTitle1.Text.Trim
        End If
    End Sub

    ''' <summary>
    ''' Likewise the path is kept in ToolTipText, and an empty value means delete on save.
    ''' </summary>
    Private Sub txtMemberPath_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMemberPath.TextChanged
        _saved = False
        If trvFiles.SelectedNode.Level > 0 Then
            trvFiles.SelectedNode.ToolTipText = txtMemberPath.Text.Trim
        End If
    End Sub

    ''' <summary>
    ''' Asks first, with No as the default button. Then, for each of slots 1 to 8, it deletes the
    ''' slot from the file when its DisplayName is empty or its path is neither an existing file nor
    ''' an existing folder. Afterwards the tree is reloaded.
    ''' </summary>
    Private Sub btnResetFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetFile.Click
        Dim answer As MsgBoxResult
        answer = Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource("WordsettingResetTip"),
                         MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, Globals.ThisAddIn.GetMsgTitle())
        If answer = MsgBoxResult.No Then Exit Sub

        Dim tmpNote As Xml.XmlNode = Nothing
        Dim slot As Integer
        For slot = 1 To 8
            tmpNote = ReadPathFromXml("MySaveFilesPath", MyFilePath & slot.ToString)
            If Not tmpNote Is Nothing Then
                If tmpNote.Attributes("DisplayName").Value <> "" Then
                    If Not My.Computer.FileSystem.FileExists(tmpNote.InnerText) AndAlso Not My.Computer.FileSystem.DirectoryExists(tmpNote.InnerText) Then
                        DelPathToXML("MySaveFilesPath", MyFilePath & slot.ToString, "")
                    End If
                Else
                    DelPathToXML("MySaveFilesPath", MyFilePath & slot.ToString, "")
                End If
            End If
        Next
        InspFiles()
        Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource("WordsettingResetOK"), _
                        MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
        SaveSetting = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' A right click selects the node under the cursor first, so the context menu and its handlers
    ''' act on that node.
    ''' </summary>
    Private Sub trvFiles_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvFiles.MouseDown
        If (e.Button = Windows.Forms.MouseButtons.Right) Then
            trvFiles.SelectedNode = trvFiles.GetNodeAt(e.X, e.Y)
        End If
    End Sub

    ''' <summary>
    ''' Writes the flag into the matching TempFileStorage entry; the next SavePathToXML call reads
    ''' it from there for PerOpenAll.
    ''' </summary>
    Private Sub chbOpenAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbOpenAll.CheckedChanged
        Dim mnFile As MyCustomFile
        Dim strTagName = trvFiles.SelectedNode.Name
        mnFile = TempFileStorage.FirstOrDefault(Function(i) i.FileTag = strTagName)
        If Not mnFile Is Nothing Then
            mnFile.FileOpenAll = chbOpenAll.Checked
        End If
    End Sub

    ''' <summary>
    ''' Saves everything: remembers the selected node's path, deletes all 8 slots, renumbers the
    ''' first root's children from 1 in tree order, writes every root's children, reloads the tree
    ''' and reselects the node. For example, entries named with suffixes 2, 5 and 7 are renamed to
    ''' 1, 2 and 3 and written to those slots, and slots 4 to 8 stay empty.
    ''' </summary>
    Private Sub sbtnOptimization_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sbtnOptimization.ButtonClick
        Dim xNode As Xml.XmlNode = Nothing
        Dim tn As TreeNode = trvFiles.SelectedNode
        Dim tnPath As String = If(tn Is Nothing, "", tn.FullPath)
        For xx As Integer = 1 To 8
            DelPathToXML("MySaveFilesPath", MyFilePath & xx.ToString, "")
        Next
        ' Each node's TempFileStorage entry is found by its old name before any is renamed.
        Dim files As List(Of MyCustomFile) = (From n As TreeNode In trvFiles.Nodes(0).Nodes Select TempFileStorage.FirstOrDefault(Function(i) i.FileTag = n.Name)).ToList()
        For xx2 As Integer = 1 To trvFiles.Nodes(0).Nodes.Count
            trvFiles.Nodes(0).Nodes(xx2 - 1).Name = MyFilePath & xx2.ToString
            If files(xx2 - 1) IsNot Nothing Then files(xx2 - 1).FileTag = MyFilePath & xx2.ToString
        Next
        ' SaveTreeNodeFiles only visits direct children, so the children of MySaveFilesTextPath
        ' are passed in one by one to reach their level-2 entries.
        For Each _node As TreeNode In trvFiles.Nodes
            SaveTreeNodeFiles(_node)
            If _node.Name = "MySaveFilesTextPath" Then
                For Each _subnote As TreeNode In _node.Nodes
                    SaveTreeNodeFiles(_subnote)
                Next
            End If
        Next
        _saved = True
        Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource("WordSettingOptimized"), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
        InspFiles()

        ' Reselects by FullPath after the rebuild. If nothing matches, the selection is cleared,
        ' and any error is ignored.
        Try
            For Each _node As TreeNode In trvFiles.Nodes
                tn = GetNode(_node, tnPath)
                If Not (tn Is Nothing) Then Exit For
            Next
            trvFiles.SelectedNode = tn
        Catch exc As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies the profile file to the chosen path, overwriting it. SaveSetting is set to None
    ''' afterwards even if it was OK before, so only a later change brings back OK.
    ''' </summary>
    Private Sub mnuExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExport.Click
        Dim root As String
        root = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        root &= pridetoRibbon.strCustomFileSavePath
        Try
            Dim fileXml As New IO.FileInfo(root)
            If fileXml.Exists Then
                Dim exportPath As String = CommonFunctions.GetFileSavePath("QuickStart.xml", AddinCommon.CommonModule.GetLocalizedResource("是否要导出文件?"))
                If exportPath <> "" Then

                    fileXml.CopyTo(exportPath, True)
                    Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource("Successfully Export the quick start setting file! File Dir:") & vbNewLine & exportPath, MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
                End If
            Else
                Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource("Error: quick setting file is not exists!"), MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
            End If
            fileXml = Nothing
            SaveSetting = Windows.Forms.DialogResult.None
        Catch ex As Exception
            Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource("Error: "), MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
        End Try
    End Sub

    ''' <summary>
    ''' Copies the chosen file over the profile file and reloads the tree. The file is not
    ''' validated, so an unreadable one simply loads no entries, since ReadPathFromXml returns
    ''' Nothing on errors. Any exception is ignored.
    ''' </summary>
    Private Sub mnuImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImport.Click
        Try
            Dim importPath As String = CommonFunctions.GetFilePath("outlook |outlook_*.xml", AddinCommon.CommonModule.GetLocalizedResource("是否要导入文件?"), False)
            If My.Computer.FileSystem.FileExists(importPath) Then
                Dim root As String
                root = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
                root &= pridetoRibbon.strCustomFileSavePath
                Dim fileXml As New IO.FileInfo(root)
                If Not fileXml.Exists Then
                    Dim rootPath As New IO.DirectoryInfo(fileXml.DirectoryName)
                    If Not rootPath.Exists Then
                        rootPath.Create()
                    End If

                    Dim fileStream As IO.FileStream
                    fileStream = fileXml.Create()
                    fileStream.Close()
                    fileStream.Dispose()
                End If
                fileXml = Nothing
                My.Computer.FileSystem.CopyFile(importPath, root, True)
                Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource("Successfully import the quick setting file!" & vbNewLine & _
                     "Please restart the Word Application to use the quick start settings."), MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
                Call InspFiles()
                SaveSetting = Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Moves a level-1 entry up one place: a clone is inserted at the previous sibling's index, the
    ''' original is removed and the clone selected. From index 2, the clone goes to 1 and the
    ''' original, pushed to 3, is removed.
    ''' </summary>
    Private Sub mnuForward_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuForward.Click
        Dim tNode As TreeNode = trvFiles.SelectedNode
        If Not tNode Is Nothing Then
            If trvFiles.SelectedNode.Level = 1 Then
                If tNode.PrevNode Is Nothing Then
                Else
                    Dim nCopy As TreeNode = CType(tNode.Clone, TreeNode)
                    trvFiles.SelectedNode.Parent.Nodes.Insert(tNode.PrevNode.Index, nCopy)
                    tNode.Remove()
                    trvFiles.SelectedNode = nCopy
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Moves a level-1 entry down by moving its next sibling above it: the sibling's clone is
    ''' inserted at the current index and the sibling removed. From index 1, the clone takes 1, the
    ''' entry shifts to 2, and the original sibling at 3 is removed.
    ''' </summary>
    Private Sub mnuBackward_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBackward.Click
        Dim tNode As TreeNode = trvFiles.SelectedNode
        If Not tNode Is Nothing Then
            If trvFiles.SelectedNode.Level = 1 Then
                If tNode.NextNode Is Nothing Then
                Else
                    Dim iNext As Integer = tNode.Index
                    Dim nNext As TreeNode = tNode.NextNode
                    Dim nCopy As TreeNode = CType(nNext.Clone, TreeNode)
                    trvFiles.SelectedNode.Parent.Nodes.Insert(iNext, nCopy)
                    nNext.Remove()
                    trvFiles.SelectedNode = tNode
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' An empty Path means the active document has never been saved. Otherwise the title and path
    ''' boxes are set, and their handlers write both into the selected node. Errors, such as having
    ''' no open document, are ignored.
    ''' </summary>
    Private Sub mnuAddCurrentFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddCurrentFile.Click
        Try
            Dim _path As String = Globals.ThisAddIn.Application.ActiveDocument.Path
            If _path = "" Then
                Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource("Error: Current file is not saved yet!"), MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
                Exit Sub
            End If
            txtTitle1.Text = System.IO.Path.GetFileNameWithoutExtension(Globals.ThisAddIn.Application.ActiveDocument.Name)
            txtMemberPath.Text = Globals.ThisAddIn.Application.ActiveDocument.FullName
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Per-entry data: FileTag equals the tree node Name, FileOpenAll becomes PerOpenAll on save,
    ''' and FileAttb is ImageIndex - 1 from InspFiles or 1 for new nodes.
    ''' </summary>
    Public Class MyCustomFile
        Public FileTag As String
        Public FileTitle As String
        Public FilePath As String
        Public FileAttb As Integer
        Public FileOpenAll As Boolean

    End Class
End Class
