Imports Microsoft.Office.Interop

''' <summary>
''' Dialog form whose working state lives in Word. Load reads the active document's sections to
''' prefill the spinners, style lists and check boxes. btnSet_Click writes section breaks, footers
''' and page numbers back, and btnClearAll_Click undoes the breaks.
''' </summary>
Public Class frmAutoPageNums

#Region "变量定义"
    ''' <summary>
    ''' The Word instance that every handler works on.
    ''' </summary>
    Dim wordapp As Word.Application = Globals.ThisAddIn.Application
    ''' <summary>
    ''' Holds three Word NumberStyle values, one for each numbered section in order. Load fills it
    ''' from the document, and btnSet_Click overwrites it from the three combo boxes before applying
    ''' it.
    ''' </summary>
    Dim pagenumStyles(2) As Integer '每个节的页码格式
    ''' <summary>
    ''' Load starts it as a copy of the first section's footer font; btnFont_Click writes into it
    ''' and btnSet_Click copies it onto every numbered footer.
    ''' </summary>
    Dim ftSection As Word.Font '页码的字体
#End Region

    '装载Form
    Private Sub frmAutoPageNums_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        '手动设置分页视图，第1次不响应
        If wordapp.ActiveWindow.View.SplitSpecial = Word.WdSpecialPane.wdPaneNone Then
            ' When the window is not split, print view is set on the active pane; otherwise it is
            ' set on the window's view. Pages.Count below then reflects page layout.
            wordapp.ActiveWindow.ActivePane.View.Type = Word.WdViewType.wdPrintView
        Else
            wordapp.ActiveWindow.View.Type = Word.WdViewType.wdPrintView
        End If
        '给最大页码控件的最大值赋值
        Me.nudEnd1.Maximum = wordapp.ActiveDocument.ActiveWindow.Panes(1).Pages.Count
        ' Every range spinner shares the page count as its upper bound, so no entered range can
        ' point past the last page.
        Me.nudStart1.Maximum = Me.nudEnd1.Maximum
        Me.nudStart2.Maximum = Me.nudEnd1.Maximum
        Me.nudStart3.Maximum = Me.nudEnd1.Maximum
        Me.nudEnd2.Maximum = Me.nudEnd1.Maximum
        Me.nudEnd3.Maximum = Me.nudEnd1.Maximum
        Me.nudEnd3.Value = Me.nudEnd1.Maximum
        ftSection = wordapp.ActiveDocument.Sections(1).Footers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Font.Duplicate

        '获取每个节的页码格式
        Dim i As Integer     '循环变量
        Dim j As Integer     '查找页码格式计数器
        Dim sectionNums As Integer   '总节数
        Dim ws As Word.Section

        '初始化
        j = 0
        sectionNums = wordapp.ActiveDocument.Sections.Count

        '第1节首页是否有页码
        Dim noFirstPageNumber As Boolean
        ' Styles and ranges are read back only when the document has more than two sections;
        ' otherwise the designer defaults stay.
        If sectionNums > 2 Then
            ws = wordapp.ActiveDocument.Sections(1)
            ' If section 1's first-page footer hides its number, section 1 is treated as the
            ' unnumbered opening and reading starts at section 2.
            If Not ws.Footers(Word.WdHeaderFooterIndex.wdHeaderFooterFirstPage).PageNumbers.ShowFirstPageNumber Then
                i = 2
                noFirstPageNumber = True
            Else
                i = 1
                noFirstPageNumber = False
            End If
            ws = Nothing

            '查找每个节的页码格式，直到奇偶节都找到
            Dim pagenums As Word.PageNumbers
            ' Collects the primary-footer NumberStyle of up to three consecutive sections. For
            ' example, with three sections and i = 2, only two values are read, and
            ' pagenumStyles(2) keeps its default of 0, which maps to index 0.
            For i = i To sectionNums
                ws = wordapp.ActiveDocument.Sections(i)
                pagenums = ws.Footers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).PageNumbers
                Me.pagenumStyles(j) = pagenums.NumberStyle
                pagenums = Nothing
                ws = Nothing
                j = j + 1
                If j > 2 Then Exit For '仅在j<3时运行
            Next

            '初始化第1节首页无页码复选框
            chbNotNumsFirst.Checked = noFirstPageNumber

            '设置第1节页码格式
            Select Case Me.pagenumStyles(0)
                ' Maps Word NumberStyle back to a list index; btnSet_Click applies the inverse.
                ' For example, style 1 selects index 1, and any style not listed falls back to
                ' index 0.
                Case Word.WdPageNumberStyle.wdPageNumberStyleArabic '阿拉伯数字
                    cobStyle1.SelectedIndex = 0
                Case Word.WdPageNumberStyle.wdPageNumberStyleUppercaseRoman '大写罗马数字
                    cobStyle1.SelectedIndex = 1
                Case Word.WdPageNumberStyle.wdPageNumberStyleLowercaseRoman '小写罗马数字
                    cobStyle1.SelectedIndex = 2
                Case Word.WdPageNumberStyle.wdPageNumberStyleUppercaseLetter '大写字母
                    cobStyle1.SelectedIndex = 3
                Case Word.WdPageNumberStyle.wdPageNumberStyleLowercaseLetter '小写字母
                    cobStyle1.SelectedIndex = 4
                Case 39 '汉字数字
                    cobStyle1.SelectedIndex = 5
                Case Else  '其它
                    cobStyle1.SelectedIndex = 0
            End Select

            '设置第2节页码格式
            Select Case Me.pagenumStyles(1)
                Case Word.WdPageNumberStyle.wdPageNumberStyleArabic '阿拉伯数字
                    cobStyle2.SelectedIndex = 0
                Case Word.WdPageNumberStyle.wdPageNumberStyleUppercaseRoman '大写罗马数字
                    cobStyle2.SelectedIndex = 1
                Case Word.WdPageNumberStyle.wdPageNumberStyleLowercaseRoman '小写罗马数字
                    cobStyle2.SelectedIndex = 2
                Case Word.WdPageNumberStyle.wdPageNumberStyleUppercaseLetter '大写字母
                    cobStyle2.SelectedIndex = 3
                Case Word.WdPageNumberStyle.wdPageNumberStyleLowercaseLetter '小写字母
                    cobStyle2.SelectedIndex = 4
                Case 39 '汉字数字
                    cobStyle2.SelectedIndex = 5
                Case Else  '其它
                    cobStyle2.SelectedIndex = 0
            End Select

            '设置第3节页码格式
            Select Case Me.pagenumStyles(2)
                Case Word.WdPageNumberStyle.wdPageNumberStyleArabic '阿拉伯数字
                    cobStyle3.SelectedIndex = 0
                Case Word.WdPageNumberStyle.wdPageNumberStyleUppercaseRoman '大写罗马数字
                    cobStyle3.SelectedIndex = 1
                Case Word.WdPageNumberStyle.wdPageNumberStyleLowercaseRoman '小写罗马数字
                    cobStyle3.SelectedIndex = 2
                Case Word.WdPageNumberStyle.wdPageNumberStyleUppercaseLetter '大写字母
                    cobStyle3.SelectedIndex = 3
                Case Word.WdPageNumberStyle.wdPageNumberStyleLowercaseLetter '小写字母
                    cobStyle3.SelectedIndex = 4
                Case 39 '汉字数字
                    cobStyle3.SelectedIndex = 5
                Case Else  '其它
                    cobStyle3.SelectedIndex = 0
            End Select

            '根据各节的起始页设置页码范围
            Dim k As Integer = 0    '循环变量
            Dim m As Integer '循环变量
            ' Steps through every page and compares the first section index of the range GoTo
            ' returns with the section k stands for (k runs one ahead of the index when the first
            ' page is numbered). For example, with noFirstPageNumber True and sections starting on
            ' pages 1, 2, 5 and 9: page 2 gives k = 2, so nudStart1 = 2; page 5 gives k = 3, so
            ' nudEnd1 = 4 and nudStart2 = 5; page 9 gives nudEnd2 = 8 and nudStart3 = 9.
            For m = 1 To CInt(nudEnd1.Maximum)
                Dim a As Word.Range = wordapp.ActiveDocument.GoTo( _
                   Word.WdGoToItem.wdGoToPage, _
                   Word.WdGoToDirection.wdGoToNext, _
                   m - 1)
                If a.Sections.First.Index <> k - If(noFirstPageNumber, 0, 1) Then
                    k = a.Sections.First.Index
                    If Not noFirstPageNumber Then '第1页有页码
                        k = k + 1
                    End If
                    Select Case k
                        Case 2      '第二节
                            nudStart1.Value = m
                        Case 3      '第3节
                            ' Setting these values raises the ValueChanged handlers below, which
                            ' also push nudStart2 and nudStart3 forward.
                            nudEnd1.Value = m - 1
                            nudStart2.Value = m
                        Case 4      '第4节
                            nudEnd2.Value = m - 1
                            nudStart3.Value = m
                    End Select
                End If
            Next
        End If

        '设置“分节奇偶页不同”复选框
        If wordapp.ActiveDocument.PageSetup.OddAndEvenPagesHeaderFooter = 0 Then
            chbJO1.Checked = False
        Else
            chbJO1.Checked = True
        End If

    End Sub

    '改变结束页码时，自动设置下一节的开始页码
    Private Sub nudEnd1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudEnd1.ValueChanged
        Try
            ' Keeps section 2 starting on the page after section 1 ends. This raises
            ' nudStart2_ValueChanged, which can raise nudEnd2, which in turn moves nudStart3
            ' through nudEnd2_ValueChanged.
            nudStart2.Value = nudEnd1.Value + 1

            '保证结束值不小于开始值
            If nudEnd1.Value < nudStart1.Value Then
                ' Setting nudEnd1 here raises this handler again. If the previous line throws
                ' because End + 1 exceeds the maximum, the Catch swallows it and this clamp is
                ' skipped.
                nudEnd1.Value = nudStart1.Value
            End If
        Catch ex As Exception
        End Try

    End Sub

    '改变结束页码时，自动设置下一节的开始页码
    Private Sub nudEnd2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudEnd2.ValueChanged
        Try
            ' Same cascade as nudEnd1_ValueChanged, one section further on.
            nudStart3.Value = nudEnd2.Value + 1

            '保证结束值不小于开始值
            If nudEnd2.Value < nudStart2.Value Then
                nudEnd2.Value = nudStart2.Value
            End If
        Catch ex As Exception
        End Try

    End Sub

    '插入分节符
    Private Sub setSectionBreak(ByVal iPageNumStart As Integer)
        ' Any COM error ends this call silently, and btnSet_Click carries on with the next step.
        Try

            Dim a As Word.Range
            Dim b As Word.Range

            ' For page 1, the first page is compared with the range GoTo returns for a count of 2.
            ' Only if both lie in the same section is a continuous break inserted at the count-1
            ' position.
            If iPageNumStart = 1 Then '第1次，开始与第二次的位置相同
                a = wordapp.ActiveDocument.GoTo( _
                   Word.WdGoToItem.wdGoToPage, _
                   Word.WdGoToDirection.wdGoToFirst)

                b = wordapp.ActiveDocument.GoTo( _
                   Word.WdGoToItem.wdGoToPage, _
                   Word.WdGoToDirection.wdGoToNext, _
                   iPageNumStart + 1)

                If a.Sections.First.Index = b.Sections.First.Index Then '如果在同一页，再插入一页，且插入点会设定在第一页末
                    a = wordapp.ActiveDocument.GoTo( _
                      Word.WdGoToItem.wdGoToPage, _
                      Word.WdGoToDirection.wdGoToNext, 1)
                    a.InsertBreak(Word.WdBreakType.wdSectionBreakContinuous)

                End If
            Else
                ' A break is inserted at the range for iPageNumStart only when that page and the
                ' next share a section. Where they already differ, nothing is added, so running
                ' again does not stack further breaks.
                a = wordapp.ActiveDocument.GoTo( _
                           Word.WdGoToItem.wdGoToPage, _
                           Word.WdGoToDirection.wdGoToNext, iPageNumStart)

                b = wordapp.ActiveDocument.GoTo(Word.WdGoToItem.wdGoToPage, _
                                                Word.WdGoToDirection.wdGoToNext, iPageNumStart + 1)

                If a.Sections.First.Index = b.Sections.First.Index Then
                    a.InsertBreak(Word.WdBreakType.wdSectionBreakContinuous)
                End If

            End If

        Catch ex As Exception
        End Try
    End Sub

    '保证第3节结束值不小于开始值
    Private Sub nudEnd3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudEnd3.ValueChanged
        ' Raises the end of section 3 to its start when the user lowers it below the start.
        If nudEnd3.Value < nudStart3.Value Then
            nudEnd3.Value = nudStart3.Value
        End If
    End Sub

    '保证第2节结束值不小于开始值
    Private Sub nudStart2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudStart2.ValueChanged
        Try

            ' Runs whenever nudStart2 changes, including the automatic change made from nudEnd1.
            If nudEnd2.Value < nudStart2.Value Then
                nudEnd2.Value = nudStart2.Value
            End If
        Catch ex As Exception

        End Try

    End Sub

    '设置字体
    Private Sub btnFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFont.Click
        Dim fontDlg As New System.Windows.Forms.FontDialog()

        If fontDlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            With fontDlg.Font

                ' The same face name goes into the general, East Asian and ASCII name slots, so
                ' every script in the footer uses it.
                ftSection.Name = .Name
                ftSection.NameFarEast = .Name
                ftSection.NameAscii = .Name

                ftSection.Size = .Size
                ftSection.Bold = .Bold
                ftSection.Italic = .Italic
                ftSection.Underline = .Underline
                ftSection.StrikeThrough = .Strikeout

            End With
        End If


    End Sub

    Private Sub btnClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearAll.Click
        Dim undo As Word.UndoRecord
        ' The custom undo record groups everything up to EndCustomRecord into one undo step, so
        ' Start must come before any edit.
        undo = wordapp.UndoRecord
        undo.StartCustomRecord("清除所有页码")

        '清除页码
        clearpagenumSub()
        ' With the continuous breaks gone, section 1's primary footer is told not to show a number
        ' on its first page.
        With wordapp.ActiveDocument.Sections(1)
            .Footers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).PageNumbers.ShowFirstPageNumber = False
            .Footers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Text = ""
        End With
        undo.EndCustomRecord()
    End Sub

    '关闭窗口
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    '设置自动页码
    Private Sub btnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSet.Click
        ' Same single-undo-step wrapping as btnClearAll_Click. The record is ended just before the
        ' form closes.
        Dim undo As Word.UndoRecord
        undo = wordapp.UndoRecord
        undo.StartCustomRecord("插入自动页码")

        '光标定位到文档头部
        With wordapp.ActiveWindow.Selection
            ' The cursor is moved to the start of the document before breaks are inserted.
            .HomeKey(Word.WdUnits.wdStory)
        End With

        '第1节无首页页码处理
        If chbNotNumsFirst.Checked Then
            ' The breaks must exist before the footer loop, because that loop runs over the
            ' section count read after insertion.
            setSectionBreak(1)
        End If

        '插入分节符
        setSectionBreak(CInt(nudEnd1.Value))

        setSectionBreak(CInt(nudEnd2.Value))

        '反插入分节符后，光标定位到文档头部
        With wordapp.ActiveWindow.Selection
            .HomeKey(Word.WdUnits.wdStory)
        End With

        wordapp.CommandBars.ExecuteMso("")

        If chbNotNumsFirst.Checked Then
            wordapp.ActiveWindow.ActivePane.View.NextHeaderFooter() '第1页不插入页码
        End If

        ' Maps each list index to a Word NumberStyle; Load applies the inverse. For example, index
        ' 5 becomes 39 and index 4 becomes 4.
        Select Case cobStyle1.SelectedIndex
            Case 0
                Me.pagenumStyles(0) = Word.WdPageNumberStyle.wdPageNumberStyleArabic '阿拉伯数字
            Case 1
                Me.pagenumStyles(0) = Word.WdPageNumberStyle.wdPageNumberStyleUppercaseRoman '大写罗马数字
            Case 2
                Me.pagenumStyles(0) = Word.WdPageNumberStyle.wdPageNumberStyleLowercaseRoman '小写罗马数字
            Case 3
                Me.pagenumStyles(0) = Word.WdPageNumberStyle.wdPageNumberStyleUppercaseLetter '大写字母
            Case 4
                Me.pagenumStyles(0) = Word.WdPageNumberStyle.wdPageNumberStyleLowercaseLetter '小写字母
            Case 5
                Me.pagenumStyles(0) = 39 '汉字数字
            Case Else
                Me.pagenumStyles(0) = 0
        End Select

        Select Case cobStyle2.SelectedIndex
            Case 0
                Me.pagenumStyles(1) = Word.WdPageNumberStyle.wdPageNumberStyleArabic '阿拉伯数字
            Case 1
                Me.pagenumStyles(1) = Word.WdPageNumberStyle.wdPageNumberStyleUppercaseRoman '大写罗马数字
            Case 2
                Me.pagenumStyles(1) = Word.WdPageNumberStyle.wdPageNumberStyleLowercaseRoman '小写罗马数字
            Case 3
                Me.pagenumStyles(1) = Word.WdPageNumberStyle.wdPageNumberStyleUppercaseLetter '大写字母
            Case 4
                Me.pagenumStyles(1) = Word.WdPageNumberStyle.wdPageNumberStyleLowercaseLetter '小写字母
            Case 5
                Me.pagenumStyles(1) = 39 '汉字数字
            Case Else
                Me.pagenumStyles(1) = 0
        End Select

        Select Case cobStyle3.SelectedIndex
            Case 0
                Me.pagenumStyles(2) = Word.WdPageNumberStyle.wdPageNumberStyleArabic '阿拉伯数字
            Case 1
                Me.pagenumStyles(2) = Word.WdPageNumberStyle.wdPageNumberStyleUppercaseRoman '大写罗马数字
            Case 2
                Me.pagenumStyles(2) = Word.WdPageNumberStyle.wdPageNumberStyleLowercaseRoman '小写罗马数字
            Case 3
                Me.pagenumStyles(2) = Word.WdPageNumberStyle.wdPageNumberStyleUppercaseLetter '大写字母
            Case 4
                Me.pagenumStyles(2) = Word.WdPageNumberStyle.wdPageNumberStyleLowercaseLetter '小写字母
            Case 5
                Me.pagenumStyles(2) = 39 '汉字数字
            Case Else
                Me.pagenumStyles(2) = 0
        End Select

        Dim iPageStart As Integer '页码起始页
        Dim sectionNums As Integer      '节数                
        ' With the first page unnumbered, section 1 keeps an empty first-page footer and numbering
        ' begins at section 2. For example, with four sections, sections 2, 3 and 4 receive
        ' pagenumStyles(0), (1) and (2).
        If chbNotNumsFirst.Checked Then '第1页无页码
            With wordapp.ActiveDocument.Sections(1)
                .Footers(Word.WdHeaderFooterIndex.wdHeaderFooterFirstPage).PageNumbers.ShowFirstPageNumber = False
                .Footers(Word.WdHeaderFooterIndex.wdHeaderFooterFirstPage).Range.Text = ""
            End With
            iPageStart = 2
        Else
            With wordapp.ActiveDocument.Sections(1)
                .Footers(Word.WdHeaderFooterIndex.wdHeaderFooterFirstPage).PageNumbers.ShowFirstPageNumber = True
            End With
            iPageStart = 1
        End If
        sectionNums = wordapp.ActiveDocument.Sections.Count
        Dim styleIdx As Integer = 0 '页码格式序号
        Dim pageNumAlignment As Integer '页码的选项
        ' 0, 1 and 2 are passed to PageNumbers.Add as left, center and right alignment.
        If rbtnLeft.Checked Then
            pageNumAlignment = Word.WdPageNumberAlignment.wdAlignPageNumberLeft
        ElseIf rbtnCenter.Checked Then
            pageNumAlignment = Word.WdPageNumberAlignment.wdAlignPageNumberCenter
        Else
            pageNumAlignment = Word.WdPageNumberAlignment.wdAlignPageNumberRight '居右
        End If
        ' The first error ends the whole loop. For example, a fourth numbered section makes
        ' pagenumStyles(3) index past the array, so at most three sections get numbers.
        Try
            For i = iPageStart To sectionNums
                With wordapp.ActiveDocument.Sections(i)
                    With .Footers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).PageNumbers

                        .ShowFirstPageNumber = True

                        .NumberStyle = pagenumStyles(styleIdx)

                        .HeadingLevelForChapter = 0
                        .IncludeChapterNumber = False
                        .ChapterPageSeparator = Word.WdSeparatorType.wdSeparatorHyphen
                        ' Each section restarts its numbering at 1 rather than continuing from the
                        ' previous section.
                        .RestartNumberingAtSection = True
                        .StartingNumber = 1
                        '添加页码
                        .Add(pageNumAlignment)
                    End With
                    '为页码添加字体
                    With .Footers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Font
                        ' The chosen font is applied to the whole primary footer range of the
                        ' section, not only to the page number field.
                        .Name = ftSection.Name
                        .NameFarEast = ftSection.NameFarEast
                        .NameAscii = ftSection.NameAscii

                        .Size = ftSection.Size
                        .Bold = ftSection.Bold
                        .Italic = ftSection.Italic
                        .Underline = ftSection.Underline
                        .StrikeThrough = ftSection.StrikeThrough
                    End With

                End With
                styleIdx = styleIdx + 1
            Next
        Catch ex As Exception
        End Try

        '分节奇偶页码不同
        If chbJO1.Checked Then
            ' Word's automation booleans use -1 for True.
            wordapp.ActiveDocument.PageSetup.OddAndEvenPagesHeaderFooter = -1 'True
        Else
            wordapp.ActiveDocument.PageSetup.OddAndEvenPagesHeaderFooter = 0  'False
        End If
        ' The undo record is closed before the form closes, so a single undo removes the breaks
        ' and the footers together.
        undo.EndCustomRecord()
        Me.Close()
    End Sub

    '清除页码
    Private Sub clearpagenumSub()
        Dim sect As Word.Section
        Dim rng As Word.Range

        For Each sect In wordapp.ActiveDocument.Sections
            With sect
                ' Only continuous section breaks are removed, which is the kind setSectionBreak
                ' inserts; page-starting breaks stay.
                If .PageSetup.SectionStart <> Word.WdSectionStart.wdSectionContinuous Then Continue For '只处理连续分节的节

                rng = sect.Range
                ' A section starts continuously by the break just before it, so the range is
                ' narrowed to that break and Delete removes just it.
                rng.SetRange(rng.Start - 1, rng.Start) '分节符

                rng.Delete()
            End With
        Next sect
    End Sub

    Private Sub btnTxt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
End Class
