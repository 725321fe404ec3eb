Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop

''' <summary>
''' Dialog that turns the lines of txtNameList into name-card pages in the document held in aDoc,
''' using the company text, font, bold setting and optional logo chosen on the form.
''' </summary>
Public Class frmMeetingLabel
    Inherits melvavan.WindowWrapper

#Region "私有变量"
    ''' <summary>
    ''' Target document. It is set by New or through ActiveDoc and is used by btnOK for the page setup,
    ''' the selection, page breaks and final window activation.
    ''' </summary>
    Private aDoc As Word.Document
    ''' <summary>
    ''' Logo file path. An empty string means no logo is placed. It is set by btnGetPic, cleared by
    ''' btnClearPic, or preset through LogoPath.
    ''' </summary>
    Private sLogoPath As String

    ''' <summary>
    ''' Word application whose Options and CentimetersToPoints are used during layout.
    ''' </summary>
    Private wordApp As Word.Application
#End Region

#Region "公共属性"
    ''' <summary>
    ''' The form for the cards made in doc: Word's options are those of doc's application, and the
    ''' font list holds the installed fonts, starting at the document's East Asian font.
    ''' </summary>
    Public Sub New(ByVal doc As Word.Document)
        InitializeComponent()
        aDoc = doc
        wordApp = doc.Application
        For Each family As System.Drawing.FontFamily In New System.Drawing.Text.InstalledFontCollection().Families
            cobFontName.Items.Add(family.Name)
        Next
        cobFontName.Text = doc.Content.Font.NameFarEast
    End Sub

    Public Property ActiveDoc() As Word.Document
        Get
            Return aDoc
        End Get
        Set(ByVal value As Word.Document)
            aDoc = value
        End Set
    End Property

    Public Property LogoPath() As String
        Get
            Return sLogoPath
        End Get
        Set(ByVal value As String)
            sLogoPath = value
        End Set
    End Property
#End Region

#Region "按钮事件"
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds one name card per non-empty line of txtNameList, then always restores the option,
    ''' reactivates the document and closes the dialog in Finally.
    ''' </summary>
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Dim curP As Integer
        Dim aShape As Word.Shape
        Try
            '开始排版
            wordApp.Options.UseCharacterUnit = False
            Me.Hide()

            aDoc.ActiveWindow.Selection.Font.Size = 96

            '页面配置
            With aDoc.PageSetup
                ' The page becomes portrait A4 (21 x 29.7 cm) with 1.5 cm top and bottom margins
                ' and 2 cm side margins. The shapes below are placed at fixed point coordinates
                ' that assume this page.
                .LineNumbering.Active = 0 '行号默认为0
                .Orientation = Word.WdOrientation.wdOrientPortrait '页面方向－纵向
                .TopMargin = wordApp.CentimetersToPoints(1.5F)  '页边距顶部
                .BottomMargin = wordApp.CentimetersToPoints(1.5F) '页边距底部
                .LeftMargin = wordApp.CentimetersToPoints(2.0F)  '页边距左边
                .RightMargin = wordApp.CentimetersToPoints(2.0F)  '页边距右边
                .Gutter = wordApp.CentimetersToPoints(0.0F) '装订线
                .HeaderDistance = wordApp.CentimetersToPoints(1.25F) '页眉
                .FooterDistance = wordApp.CentimetersToPoints(1.25F) '页脚
                .PageWidth = wordApp.CentimetersToPoints(21.0) '纸张宽度
                .PageHeight = wordApp.CentimetersToPoints(29.7) '纸张高度
                .FirstPageTray = Word.WdPaperTray.wdPrinterDefaultBin
                .OtherPagesTray = Word.WdPaperTray.wdPrinterDefaultBin
                .SectionStart = Word.WdSectionStart.wdSectionNewPage 'wdSectionNewPage章节开始位置：新建页
                .OddAndEvenPagesHeaderFooter = False '奇偶页不同
                .DifferentFirstPageHeaderFooter = False  '首页不同
                .VerticalAlignment = Word.WdVerticalAlignment.wdAlignVerticalTop '垂直对齐方式：靠上
                .SuppressEndnotes = False '取消尾注
                .MirrorMargins = False '对称页边距
                .TwoPagesOnOne = False '每页两版
                .BookFoldPrinting = False '书籍折页印刷
                .BookFoldRevPrinting = False '书籍折页装订
                .BookFoldPrintingSheets = 1 '印刷后页数
                .GutterPos = Word.WdGutterStyle.wdGutterPosLeft 'wdGutterPosLeft装订处：内侧
                .LayoutMode = Word.WdLayoutMode.wdLayoutModeDefault
            End With
            '排版结束
            Dim _strings As New List(Of String)
            ' Walks the lines from last to first, so _strings holds the names in reverse order of
            ' entry. Only zero-length lines are skipped, so a line holding only spaces still
            ' produces a card.
            For curP = txtNameList.Lines.Count - 1 To 0 Step -1
                If txtNameList.Lines(curP).Length > 0 Then
                    _strings.Add(txtNameList.Lines(curP))
                End If
            Next
            If _strings.Count > 0 Then
                Dim nextLine As String
                For curP = 0 To _strings.Count - 1
                    If _strings(curP).Length = 2 Then
                        nextLine = _strings(curP).Substring(0, 1) & "　　" & _strings(curP).Substring(1)
                    Else
                        nextLine = _strings(curP)
                    End If

                    ' Moves the selection to the start of the document before each card's shapes
                    ' are added. The page break for this card is also inserted at that point.
                    aDoc.ActiveWindow.Selection.HomeKey(Word.WdUnits.wdStory)

                    ' Upper half, upside down: the company text box at (50, 40), 300 x 40 points,
                    ' is rotated 180 degrees so it reads correctly once the sheet is folded.
                    aShape = Globals.ThisAddIn.Application.ActiveDocument.Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, 50, 40, 300, 40)
                    aShape.IncrementRotation(180)

                    aShape.TextFrame.TextRange.Font.Size = 20
                    aShape.TextFrame.TextRange.Font.Fill.ForeColor.RGB = RGB(255, 51, 0)
                    aShape.TextFrame.TextRange.Text = txtCompany.Text.Trim '单位
                    aShape.TextFrame.TextRange.ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphRight
                    aShape.Line.Visible = MsoTriState.msoFalse

                    ' The upside-down name box sits above the fold line and is wider and taller
                    ' than the company box.
                    aShape = Globals.ThisAddIn.Application.ActiveDocument.Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, 50, 100, 470, 140)
                    aShape.IncrementRotation(180)
                    aShape.TextFrame.TextRange.Font.Size = 96
                    '控制文字长度
                    If nextLine.Length > 3 Then
                        aShape.TextFrame.TextRange.Font.Spacing = 10 '间距
                    Else
                        aShape.TextFrame.TextRange.Font.Spacing = 32 '长间距
                    End If
                    aShape.TextFrame.TextRange.Font.Bold = rbtnBold.Checked '粗体
                    aShape.TextFrame.TextRange.Font.NameFarEast = cobFontName.Text  '字体
                    aShape.TextFrame.TextRange.Text = nextLine  '名字
                    aShape.TextFrame.TextRange.ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                    aShape.Line.Visible = MsoTriState.msoFalse

                    ' The upside-down logo is added only when a path is set. AddPicture reads the
                    ' file at this moment, so a moved or deleted file makes the call fail.
                    If sLogoPath <> "" Then
                        aShape = Globals.ThisAddIn.Application.ActiveDocument.Shapes.AddPicture(sLogoPath, False, True, 310, 200)
                        aShape.IncrementRotation(180)
                        aShape.Line.Visible = MsoTriState.msoFalse 'LOGO
                    End If

                    ' A dashed line across the page at y = 325 marks the fold between the two
                    ' halves.
                    aShape = Globals.ThisAddIn.Application.ActiveDocument.Shapes.AddLine(50, 325, 530, 325)
                    aShape.Line.DashStyle = MsoLineDashStyle.msoLineSysDash

                    If sLogoPath <> "" Then
                        ' The upright copy of the logo for the lower half.
                        aShape = Globals.ThisAddIn.Application.ActiveDocument.Shapes.AddPicture(sLogoPath, False, True, 0, 310)
                        aShape.Line.Visible = MsoTriState.msoFalse 'LOGO
                    End If

                    ' Lower half: the same name, upright, with the same spacing rule, bold flag
                    ' and East Asian font as the upside-down copy.
                    aShape = Globals.ThisAddIn.Application.ActiveDocument.Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, 60, 410, 480, 140)
                    aShape.TextFrame.TextRange.Font.Size = 96
                    '控制文字长度
                    If nextLine.Length > 3 Then
                        aShape.TextFrame.TextRange.Font.Spacing = 10 '间距
                    Else
                        aShape.TextFrame.TextRange.Font.Spacing = 32 '长间距
                    End If
                    aShape.TextFrame.TextRange.Font.Bold = rbtnBold.Checked
                    aShape.TextFrame.TextRange.Font.NameFarEast = cobFontName.Text
                    aShape.TextFrame.TextRange.Text = nextLine
                    aShape.TextFrame.TextRange.ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
                    aShape.Line.Visible = MsoTriState.msoFalse

                    ' The upright company text, right-aligned below the name.
                    aShape = Globals.ThisAddIn.Application.ActiveDocument.Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, 230, 575, 300, 40)

                    aShape.TextFrame.TextRange.Font.Size = 20
                    aShape.TextFrame.TextRange.Font.Fill.ForeColor.RGB = RGB(255, 51, 0)
                    aShape.TextFrame.TextRange.Text = txtCompany.Text.Trim '单位
                    aShape.TextFrame.TextRange.ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphRight
                    aShape.Line.Visible = MsoTriState.msoFalse

                    ' A second dashed line at y = 650 marks the lower edge of the card.
                    aShape = Globals.ThisAddIn.Application.ActiveDocument.Shapes.AddLine(50, 650, 530, 650)
                    aShape.Line.DashStyle = MsoLineDashStyle.msoLineSysDash

                    ' A page break is inserted only between cards, so the last name adds no
                    ' trailing break.
                    If curP < _strings.Count - 1 Then
                        aDoc.ActiveWindow.Selection.InsertBreak(Word.WdBreakType.wdPageBreak)
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
        Finally
            wordApp.Options.UseCharacterUnit = True
            aDoc.ActiveWindow.Activate()
            Me.Close()
        End Try
    End Sub

#Region "LOGO"
    ''' <summary>
    ''' Clearing both the preview and the path makes btnOK skip both logo placements.
    ''' </summary>
    Private Sub btnClearPic_Click(sender As System.Object, e As System.EventArgs) Handles btnClearPic.Click
        picLogo.Image = Nothing
        sLogoPath = ""
    End Sub

    ''' <summary>
    ''' Cancelling the file dialog also clears any logo chosen earlier, because the path is reset to
    ''' empty.
    ''' </summary>
    Private Sub btnGetPic_Click(sender As System.Object, e As System.EventArgs) Handles btnGetPic.Click
        Dim OpenFileDialog1 As New OpenFileDialog
        With OpenFileDialog1
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
            .AddExtension = True
            ' The translated filter label, followed by the accepted image extensions.
            .Filter = AddinCommon.CommonModule.GetLocalizedResource("图片文件") & "|*.bmp;*.gif;*.ico;*.jpg;*.jpeg;*.png;*.tif;*.tiff"
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                sLogoPath = .FileName
            Else
                sLogoPath = ""
            End If
        End With

        If sLogoPath <> "" Then
            ' The preview loads the image from the chosen path, while an empty path blanks the
            ' preview.
            picLogo.ImageLocation = sLogoPath
        Else
            picLogo.Image = Nothing
        End If
    End Sub
#End Region
#End Region
End Class
