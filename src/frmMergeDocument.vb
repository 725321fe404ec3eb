Imports System.ComponentModel
Imports System.IO
Imports DocumentFormat.OpenXml.Packaging
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core

''' <summary>
''' The pending files live in mBooks, which is the single source of truth. lvFiles is never edited
''' directly; ShowDataToList rebuilds it from mBooks on every collection change, and every handler
''' identifies a row by the full path in subitem 3. btnOK_Click copies those paths into
''' mMemberCollection in list order, picks or creates the target document in mdocMerged and passes
''' it to bwk1. The worker's completion handler then turns Word's ScreenUpdating back on and
''' re-enables OK. mnSortType remembers the last column-header sort so that repeated clicks
''' alternate direction.
''' </summary>
Public Class frmMergeDocument

#Region "Private Member"

    ' 待合并文档列表
    Private mMemberCollection As New ArrayList

    ' 当前活动文档合并后的文档
    Private mbIsNewMergeDocument As Boolean
    ' Word Application
    Private mApp As Word.Application = Globals.ThisAddIn.Application
    ''' <summary>
    ''' 如果生成的结果放到当前文档后面的处理
    ''' </summary>
    ''' <remarks></remarks>
    Private mnGoPosition As UInt32
    Private msSelectBookName As String
    ''' <summary>
    ''' 是否跟随原页面设定
    ''' </summary>
    ''' <remarks></remarks>
    Private mbKeepPageOption As Boolean

    ''' <summary>
    ''' 待合并文档集合
    ''' </summary>
    ''' <remarks></remarks>
    Private WithEvents mBooks As New ObjectModel.ObservableCollection(Of CWordMergeBook)

    ''' <summary>
    ''' 上次按列头排序的列与方向（见 lvFiles_ColumnClick）
    ''' </summary>
    ''' <remarks></remarks>
    Private mnSortType As Integer
    ''' <summary>
    ''' 列表进行排序时的顺序
    ''' </summary>
    ''' <remarks></remarks>
    Private mSortOrder As SortOrder

    ''' <summary>
    ''' 合并文档的对象
    ''' </summary>
    ''' <remarks></remarks>
    Private mdocMerged As Word.Document

#End Region

#Region "Public Member"

    ''' <summary>
    ''' 合并后的文档的名前
    ''' </summary>
    ''' <remarks></remarks>
    Public Property NewDocName As String

#End Region

#Region "Private Function"

    ''' <summary>
    ''' 更新显示列表
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowDataToList()
        ' Rebuilds every row from mBooks in collection order, which drops the current selection;
        ' the move handlers reselect their rows afterwards for that reason.
        lvFiles.Items.Clear()
        For Each oneItem As CWordMergeBook In Me.mBooks
            ' The row key is the full path, the row text is DocName, and every row uses image
            ' index 0.
            Dim oneListItem As ListViewItem = Me.lvFiles.Items.Add(oneItem.BookFullName, oneItem.DocName, 0)
            ' Subitem 1 shows either the full path or the bare file name, depending on
            ' chbShowFullName; lvFiles_ColumnClick sorts column 1 by the same choice.
            If chbShowFullName.Checked Then
                oneListItem.SubItems.Add(oneItem.BookFullName)
            Else
                oneListItem.SubItems.Add(oneItem.FileName)
            End If
            oneListItem.SubItems.Add(oneItem.PageCount)
            ' Subitem 3 always holds the full path, whatever is displayed. btnOK, btnRemove, btnUp
            ' and btnDown all read index 3, so inserting a column before it would break them.
            oneListItem.SubItems.Add(oneItem.BookFullName)
            oneListItem.ToolTipText = oneItem.ToolTipDesc
        Next

    End Sub

    ''' <summary>
    '''  pageCount属性有时不能读取到信息。
    ''' </summary>
    ''' <param name="filePath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetWordPageCount(ByVal filePath As String) As String
        ' Returns the page count as text, or the literal "errormsg" on any failure; AddFiles then
        ' stores that text as the page count and shows it in the tooltip.
        Dim nPageCount As Integer
        Dim file As DotMaysWind.Office.IOfficeFile = Nothing
        Dim doc As Word.Document = Nothing
        Try

            file = DotMaysWind.Office.OfficeFileFactory.CreateOfficeFile(filePath)
            ' The summary properties are read from the file itself without Word. If "Pages" is
            ' present the method returns at once, so Word is used only when that property is
            ' missing.
            If file.SummaryInformation.TryGetValue("Pages", nPageCount) Then
                '读到信息，返回。
                file = Nothing
                Return nPageCount.ToString
            End If

            '上面的没有读到，那就只有打开文件，读信息。
            mApp.ScreenUpdating = False
            ' In the fallback, the file is opened read-only and hidden in the shared Word
            ' instance, its built-in page property is parsed, and the document is closed without
            ' saving.
            doc = mApp.Documents.Open(filePath, ReadOnly:=True, Visible:=False)
            ' Integer.Parse throws if the property value isn't numeric; that lands in the Catch,
            ' which closes the document, turns updating back on and yields "errormsg".
            Dim nPages As Integer = Integer.Parse(doc.BuiltInDocumentProperties(Word.WdBuiltInProperty.wdPropertyPages).Value)
            doc.Close(False)

            mApp.ScreenUpdating = True
            Return nPages.ToString

        Catch ex As Exception
            If doc IsNot Nothing Then doc.Close(False)
            mApp.ScreenUpdating = True
            Return "errormsg"
        End Try
    End Function

    ''' <summary>
    ''' 添加文档
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddFiles()

        Dim fdlg As Microsoft.Office.Core.FileDialog
        Dim nIndex As Integer

        Try
            ' Uses Word's own file picker rather than a Windows Forms dialog, allowing several
            ' .doc and .docx files to be picked at once.
            fdlg = mApp.FileDialog(MsoFileDialogType.msoFileDialogFilePicker)

            With fdlg
                .AllowMultiSelect = True

                .Filters.Add("Word " & AddinCommon.CommonModule.GetLocalizedResource("Document Files(*.doc,*.docx)"), "*.doc;*.docx")

                ' Show returns -1 if the user clicked OK
                If .Show = -1 Then
                    For nIndex = 1 To .SelectedItems.Count
                        Dim sEachFile As String
                        Dim sPageLabel As String
                        Dim sPageCount As String

                        sEachFile = .SelectedItems(nIndex).ToString
                        sPageLabel = AddinCommon.CommonModule.GetLocalizedResource("Page Count : ")

                        ' Duplicates are skipped by exact comparison of the full path, so picking
                        ' the same file twice adds it once.
                        If (Me.mBooks.FirstOrDefault(Function(b) b.BookFullName = sEachFile) Is Nothing) Then

                            Dim oneItem As CWordMergeBook = New CWordMergeBook
                            With oneItem

                                .BookFullName = sEachFile
                                .DirPath = System.IO.Path.GetDirectoryName(sEachFile)
                                .FileName = System.IO.Path.GetFileName(sEachFile)

                                ' The extension is lowered first, so ".DOC" also takes the legacy
                                ' path; every other extension, in practice .docx, is read as an
                                ' Open XML package.
                                If System.IO.Path.GetExtension(sEachFile).ToLower = ".doc" Then
                                    sPageCount = GetWordPageCount(sEachFile)
                                    ' An empty count is stored as "0" in PageCount, while the
                                    ' tooltip keeps the raw text, for example "Page Count : " with
                                    ' nothing after it.
                                    .PageCount = If(sPageCount = "", "0", sPageCount)
                                    .ToolTipDesc = sPageLabel & sPageCount
                                Else
                                    Dim pkg As WordprocessingDocument = WordprocessingDocument.Open(sEachFile, False)
                                    ' Reads the Pages value from the package's extended
                                    ' properties. A package lacking that part or element throws;
                                    ' the Catch then shows the message and stops the loop, keeping
                                    ' the files already added.
                                    sPageCount = pkg.ExtendedFilePropertiesPart.Properties.Pages.Text
                                    .PageCount = If(sPageCount = "", "0", sPageCount)
                                    .ToolTipDesc = sPageLabel & sPageCount
                                    pkg.Close()
                                End If
                            End With

                            oneItem.DocName = AddinCommon.CommonModule.GetLocalizedResource("文档")
                            ' Each Add raises CollectionChanged, so the list is rebuilt once per
                            ' added file.
                            Me.mBooks.Add(oneItem)
                        End If
                    Next
                End If
            End With


        Catch ex As Exception
            Dialogs.CenteredDialog.CenteredMsgBox(ex.Message, MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
        End Try

    End Sub

    ''' <summary>
    ''' 对文档结构进行检查
    ''' </summary>
    ''' <param name="sDocName"> 文档名 </param>
    ''' <param name="sDocPath"> 文档路径 </param>
    ''' <returns> 文档是否存在 </returns>
    ''' <remarks></remarks>
    Private Function CheckDocumentEixst(ByVal sDocName As String, ByVal sDocPath As String) As Boolean
        ' Matches file name and folder separately against the entries. btnOK_Click uses the result
        ' to tell whether the active Word document is itself one of the files to merge.
        Return Me.mBooks.FirstOrDefault(Function(s) s.FileName = sDocName And s.DirPath = sDocPath) IsNot Nothing
    End Function

#End Region

#Region "Public Function"


#End Region

#Region "Private Event"

    ' 点击合并文档
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' OK stays disabled until bwk1_RunWorkerCompleted re-enables it (or at once when no file is
        ' listed), which keeps RunWorkerAsync from being called while the worker is still busy; a
        ' second call would throw InvalidOperationException.
        Me.btnOK.Enabled = False
        Me.mMemberCollection.Clear()
        For Each cltItem As ListViewItem In Me.lvFiles.Items
            ' Paths are taken from the displayed rows, so mMemberCollection holds them in the
            ' order the user arranged.
            Me.mMemberCollection.Add(cltItem.SubItems(3).Text)
        Next

        If Me.mMemberCollection.Count > 0 Then
            Me.mbKeepPageOption = chbKeepPageOption.Checked
            ' Screen updating is turned off here and turned back on only in
            ' bwk1_RunWorkerCompleted or btnCancel_Click.
            mApp.ScreenUpdating = False
            Try
                ' If the active document is one of the listed files, it becomes the target, and
                ' the selection jumps to the end of its main story so that new content goes after
                ' what is already there.
                If (mApp.Documents.Count > 0 AndAlso Not mApp.ActiveDocument Is Nothing) AndAlso CheckDocumentEixst(mApp.ActiveDocument.Name, mApp.ActiveDocument.Path) Then
                    Me.mdocMerged = mApp.ActiveDocument

                    mApp.Selection.EndKey(Word.WdUnits.wdStory)
                Else
                    ' 取得加载项文件
                    ' 先取得执行程序的目录
                    Dim sPath = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().CodeBase).Replace("file:\", "")

                    ' 再取得加载文件的路径
                    If My.Computer.FileSystem.FileExists(sPath) Then
                        Me.mdocMerged = mApp.Documents.Add(sPath, False, Word.WdNewDocumentType.wdNewBlankDocument)
                    Else
                        Dim sRegDir As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\OBNORIOOfficeTools", "Dir", "")
                        ' The template is looked for under the fld_file subfolder of the assembly
                        ' directory; when it exists, the new document is based on it.
                        sPath = System.IO.Path.Combine(sPath, "fld_file\OBNORIOOfficeTools.Word.doc")

                        If My.Computer.FileSystem.FileExists(sPath) Then
                            Me.mdocMerged = mApp.Documents.Add(sPath, False, Word.WdNewDocumentType.wdNewBlankDocument)
                        Else
                            ' 如果这个文件不存，就先新建一个
                            Me.mdocMerged = mApp.Documents.Add(Visible:=True)
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Any failure while choosing the target falls back to a blank visible document, so
                ' the worker always receives a document.
                Me.mdocMerged = mApp.Documents.Add(Visible:=True)
            End Try

            ' 启动线程操作
            Me.bwk1.RunWorkerAsync(Me.mdocMerged)

        Else
            Me.btnOK.Enabled = True
        End If
    End Sub

    ' 点击取消
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' CancelAsync only sets CancellationPending. The worker stops only where it checks that
        ' flag, and the form closes right after without waiting for it.
        Me.bwk1.CancelAsync()

        If Me.mdocMerged IsNot Nothing Then
            Me.mdocMerged.ActiveWindow.Activate()
            Me.mdocMerged.Activate()
            ' NewDocName gives the caller the name of the document that received the merge.
            Me.NewDocName = Me.mdocMerged.Name
        End If
        mApp.ScreenUpdating = True
        Me.Close()
    End Sub

    ' 打开文件
    Private Sub btnMemberFilePath_Click(sender As Object, e As EventArgs) Handles btnMemberFilePath.Click
        AddFiles()
    End Sub

    ''' <summary>
    ''' 合并文档: each listed file in list order goes to the end of the target, after a page break,
    ''' or a section break when its page setup is kept; with chbAddFileName its name comes first
    ''' as a paragraph of its own (the name without extension with chbUseBookName), and with
    ''' chbAddOutline that paragraph is an outline heading. The target itself is not inserted again.
    ''' </summary>
    Private Sub bwk1_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwk1.DoWork
        Dim docMerged As Word.Document = CType(e.Argument, Word.Document)
        For nIndex As Integer = 0 To Me.mMemberCollection.Count - 1
            If Me.bwk1.CancellationPending Then
                e.Cancel = True
                Exit For
            End If
            Dim sFile As String = CStr(Me.mMemberCollection(nIndex))
            If sFile <> docMerged.FullName Then
                Dim rng As Word.Range = docMerged.Range(docMerged.Content.End - 1, docMerged.Content.End - 1)
                If rng.Start > 0 Then
                    rng.InsertBreak(If(Me.mbKeepPageOption, Word.WdBreakType.wdSectionBreakNextPage, Word.WdBreakType.wdPageBreak))
                End If
                If chbAddFileName.Checked Then
                    rng.InsertAfter(If(chbUseBookName.Checked, Path.GetFileNameWithoutExtension(sFile), Path.GetFileName(sFile)) & vbCr)
                    If chbAddOutline.Checked Then rng.Paragraphs(1).OutlineLevel = Word.WdOutlineLevel.wdOutlineLevel1
                    rng.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                End If
                rng.InsertFile(sFile)
            End If
            Me.bwk1.ReportProgress((nIndex + 1) * 100 \ Me.mMemberCollection.Count)
        Next
    End Sub

    Private Sub bwk1_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bwk1.ProgressChanged
        ' Runs on the UI thread. pgb1 keeps its default range of 0 to 100, and a reported
        ' percentage outside that range throws.
        Me.pgb1.Value = e.ProgressPercentage
    End Sub

    Private Sub bwk1_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwk1.RunWorkerCompleted
        Me.pgb1.Value = 100

        ' Redraws the list from mBooks once the merge has finished.
        ShowDataToList()

        If e.Error IsNot Nothing Then
            Dialogs.CenteredDialog.CenteredMsgBox(e.Error.Message, MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
        Else
            Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource("合并文档操作已成功完成。"), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
        End If
        mApp.ScreenUpdating = True
        Me.btnOK.Enabled = True

    End Sub

    ' 删除文档列表中的所选择的行
    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        If Me.lvFiles.SelectedItems.Count > 0 Then
            ' The confirmation message includes the selected count, and DefaultButton2 makes No
            ' the default answer.
            Dim sResult As MsgBoxResult = Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource("确定要删除所选择的{0}个项目吗？").Replace("{0}", Me.lvFiles.SelectedItems.Count.ToString), MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, Globals.ThisAddIn.GetMsgTitle())
            If sResult = MsgBoxResult.Yes Then
                Dim arrToBeRemove As New List(Of String)
                ' Keys are gathered first because removing from mBooks rebuilds lvFiles and
                ' invalidates SelectedItems.
                For nIndex = Me.lvFiles.SelectedItems.Count - 1 To 0 Step -1
                    Dim oneItem As ListViewItem = Me.lvFiles.SelectedItems(nIndex)
                    arrToBeRemove.Add(oneItem.SubItems(3).Text)
                Next

                For Each oneKey As String In arrToBeRemove

                    For nIndex = Me.mBooks.Count - 1 To 0 Step -1
                        Dim oneItem As CWordMergeBook = Me.mBooks(nIndex)
                        If oneItem.BookFullName = oneKey Then
                            Me.mBooks.RemoveAt(nIndex)
                        End If

                        ' This check runs on every pass of the inner loop, not only on a match.
                        ' The active document is closed when its full path equals the removed key
                        ' and it has no unsaved changes; any error, such as no document being
                        ' open, is swallowed.
                        Try
                            If Not mApp.ActiveDocument Is Nothing Then
                                If mApp.ActiveDocument.FullName = oneKey And mApp.ActiveDocument.Saved Then
                                    mApp.ActiveDocument.Close()
                                End If
                            End If
                        Catch ex As Exception

                        End Try

                    Next
                Next

                If Me.lvFiles.Items.Count = 0 Then
                    Me.lvFiles.Items.Clear()
                End If
            End If

        End If
    End Sub

    'move up
    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        Dim arrToBeMove As New List(Of String)
        For Each nItem As ListViewItem In Me.lvFiles.SelectedItems
            arrToBeMove.Add(nItem.SubItems(3).Text)
        Next

        For Each oneKey As String In arrToBeMove
            ' 向上移动，取当前选择的所有行索引从小到大的顺序
            For nIndex = 0 To Me.mBooks.Count - 1
                Dim oneItem As CWordMergeBook = Me.mBooks(nIndex)
                If oneItem.BookFullName = oneKey Then
                    If nIndex > 0 Then
                        Me.mBooks.Move(nIndex, nIndex - 1)
                    End If
                End If
            Next
        Next

        ' 重新选择刚刚移动后的项目
        For Each oneKey As String In arrToBeMove
            ' The Move rebuilt the list and lost the selection, so each row is found again by its
            ' path. FindItemWithText also searches subitems, which is where the path is kept; the
            ' item text itself is DocName.
            Dim oneItem As ListViewItem = Me.lvFiles.FindItemWithText(oneKey)
            If Not oneItem Is Nothing Then
                oneItem.Selected = True
                oneItem.Focused = True
            End If
        Next
    End Sub

    'move down
    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        Dim arrToBeMove As New List(Of String)
        ' 向下移动，取当前选择的所有行索引从大到小的顺序
        For nIndex = Me.lvFiles.SelectedItems.Count - 1 To 0 Step -1
            Dim oneItem As ListViewItem = Me.lvFiles.SelectedItems(nIndex)
            arrToBeMove.Add(oneItem.SubItems(3).Text)
        Next

        For Each oneKey As String In arrToBeMove
            ' The backward scan mirrors btnUp. With A,B,C and B selected, B at index 1 moves to 2,
            ' giving A,C,B; the scan then checks index 0, so B moves only once. The last entry
            ' stays where it is.
            For nIndex = Me.mBooks.Count - 1 To 0 Step -1
                Dim oneItem As CWordMergeBook = Me.mBooks(nIndex)
                If oneItem.BookFullName = oneKey Then
                    If nIndex < Me.mBooks.Count - 1 Then
                        Me.mBooks.Move(nIndex, nIndex + 1)
                    End If
                End If
            Next
        Next

        ' 重新选择刚刚移动后的项目
        For Each oneKey As String In arrToBeMove
            Dim oneItem As ListViewItem = Me.lvFiles.FindItemWithText(oneKey)
            If Not oneItem Is Nothing Then
                oneItem.Selected = True
                oneItem.Focused = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' 列表中元素的排序
    ''' </summary>
    ''' <param name="nSortBy"> 排序类型 0 按文件名 1 按位置 </param>
    ''' <param name="bAsc"> true 升序 false 降序排序 </param>
    ''' <remarks></remarks>
    Private Sub sortList(ByVal nSortBy As Integer, ByVal bAsc As Boolean)
        ' nSortBy must be 0 or 1; any other value leaves daryTemp as Nothing when the loop below
        ' runs.
        Dim daryTemp() As CWordMergeBook = Nothing
        Select Case nSortBy
            Case 0 ' 按文件名进行
                If bAsc Then
                    ' ToArray is required because OrderBy is lazy; without it, the Clear below
                    ' would empty the source before the sorted items were read.
                    daryTemp = Me.mBooks.OrderBy(Function(o) o.FileName).ToArray
                Else
                    daryTemp = Me.mBooks.OrderByDescending(Function(o) o.FileName).ToArray
                End If

            Case 1 ' 按列表所在位置进行的排序
                If bAsc Then
                    daryTemp = Me.mBooks.OrderBy(Function(o) o.BookFullName).ToArray
                Else
                    daryTemp = Me.mBooks.OrderByDescending(Function(o) o.BookFullName).ToArray
                End If
        End Select

        ' Clear and each Add raise CollectionChanged, so sorting N entries rebuilds the list N+1
        ' times.
        Me.mBooks.Clear()
        For Each oneItem In daryTemp
            Me.mBooks.Add(oneItem)
        Next

    End Sub

    ' 点击弹出菜单-按名前排序
    Private Sub mnuSortByName_Click(sender As Object, e As EventArgs) Handles mnuSortByName.Click
        sortList(0, True)
    End Sub

    ' 点击弹出菜单-按路径排序
    Private Sub mnuSortByPath_Click(sender As Object, e As EventArgs) Handles mnuSortByPath.Click
        sortList(1, True)
    End Sub

    ' 点击弹出菜单-按名前排序（逆序）
    Private Sub mnuOrderByNameDesc_Click(sender As Object, e As EventArgs) Handles mnuOrderByNameDesc.Click
        sortList(0, False)
    End Sub

    ' 点击弹出菜单-按路径排序
    Private Sub mnuOrderByPathDesc_Click(sender As Object, e As EventArgs) Handles mnuOrderByPathDesc.Click
        sortList(1, False)
    End Sub

    ' 是否显示文档全路径名
    Private Sub chbShowFullName_CheckedChanged(sender As Object, e As EventArgs) Handles chbShowFullName.CheckedChanged
        ' Rebuilds the rows so that subitem 1 switches between the full path and the file name.
        ShowDataToList()
    End Sub

    ' ObservableCollectio中元素变更时，更新画面显示
    Private Sub mBooks_CollectionChanged(sender As Object, e As Collections.Specialized.NotifyCollectionChangedEventArgs) Handles mBooks.CollectionChanged
        ShowDataToList()
    End Sub

    ' 系统按钮有效性控制
    Private Sub lvFiles_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles lvFiles.ItemSelectionChanged
        ' Up, Down and Remove are enabled only while a row is selected.
        Me.btnUp.Enabled = Me.lvFiles.SelectedItems.Count > 0
        Me.btnDown.Enabled = Me.lvFiles.SelectedItems.Count > 0
        Me.btnRemove.Enabled = Me.lvFiles.SelectedItems.Count > 0
    End Sub

    ' 在列头上点击触发排序
    Private Sub lvFiles_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lvFiles.ColumnClick
        ' mnSortType records the last header sort, with a pair of values per column: 0/1 for
        ' column 0, 2/3 for column 1 and 4/5 for column 2. If mnSortType holds the column's first
        ' value, the click sorts ascending and stores the second value; otherwise it sorts
        ' descending and stores the first. Example: starting from 0, clicking column 1 sorts
        ' descending (2), a second click sorts ascending (3), and a third sorts descending again
        ' (2).
        Dim arySortItems() As CWordMergeBook = Nothing
        Select Case e.Column
            Case 0
                If mnSortType = 0 Then
                    mnSortType = 1
                    ' AddFiles gives every entry the same DocName, and both OrderBy and
                    ' OrderByDescending are stable, so sorting on column 0 leaves the order
                    ' unchanged.
                    arySortItems = Me.mBooks.OrderBy(Function(o) o.DocName).ToArray
                Else
                    mnSortType = 0
                    arySortItems = Me.mBooks.OrderByDescending(Function(o) o.DocName).ToArray
                End If

            Case 1 ' Name

                If mnSortType = 2 Then
                    mnSortType = 3
                    If Me.chbShowFullName.Checked Then
                        arySortItems = Me.mBooks.OrderBy(Function(o) o.BookFullName).ToArray
                    Else
                        arySortItems = Me.mBooks.OrderBy(Function(o) o.FileName).ToArray
                    End If
                Else
                    mnSortType = 2
                    If Me.chbShowFullName.Checked Then
                        arySortItems = Me.mBooks.OrderByDescending(Function(o) o.BookFullName).ToArray
                    Else
                        arySortItems = Me.mBooks.OrderByDescending(Function(o) o.FileName).ToArray
                    End If
                End If

            Case 2 ' 文档页数排序
                If mnSortType = 4 Then
                    mnSortType = 5
                    arySortItems = Me.mBooks.OrderBy(Function(o) Val(o.PageCount)).ToArray
                Else
                    mnSortType = 4
                    arySortItems = Me.mBooks.OrderByDescending(Function(o) Val(o.PageCount)).ToArray
                End If
        End Select

        ' Clicking column 3 matches no case, leaves arySortItems as Nothing, and changes nothing.
        If arySortItems IsNot Nothing Then
            Me.mBooks.Clear()
            For nIndex = 0 To arySortItems.Length - 1
                Me.mBooks.Add(arySortItems(nIndex))
            Next
        End If

    End Sub


#End Region

End Class
