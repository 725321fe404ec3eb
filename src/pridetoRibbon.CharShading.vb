Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports System
Imports System.Drawing
Imports System.Windows.Forms

Partial Public Class pridetoRibbon

    ''' <summary>
    ''' LineUnitBefore of the first selected paragraph, saved before it is set to 1 and written back
    ''' when shading is removed.
    ''' </summary>
    Dim savedLineUnitBefore As Single
    ''' <summary>
    ''' LineUnitAfter of the last selected paragraph, saved before it is set to 0.5 and written back
    ''' when shading is removed.
    ''' </summary>
    Dim savedLineUnitAfter As Single
    ''' <summary>
    ''' Holds the value passed to the last toggle, or True after a colour is picked in
    ''' btnSetShadingColor_Click.
    ''' </summary>
    Dim lastShadingValue As Boolean

    ''' <summary>
    ''' SpaceBefore of the first selected paragraph. It is saved together with savedLineUnitBefore, which
    ''' holds that paragraph's LineUnitBefore, and both are restored on removal.
    ''' </summary>
    Dim savedSpaceBefore As Single
    ''' <summary>
    ''' SpaceAfter of the last selected paragraph, paired with savedLineUnitAfter.
    ''' </summary>
    Dim savedSpaceAfter As Single
    ''' <summary>
    ''' Colour used for both the shading and the four borders. It is stored as a WdColor integer
    ''' converted from the dialog colour with ColorTranslator.ToOle.
    ''' </summary>
    Dim shadingColor As WdColor
    ''' <summary>
    ''' Pressed state reported while lastShadingControlId is empty or "ShadingAutomatic".
    ''' </summary>
    Dim automaticShadingPressed As Boolean
    ''' <summary>
    ''' Pressed state reported for any other remembered control Id.
    ''' </summary>
    Dim pictureShadingPressed As Boolean
    ''' <summary>
    ''' Id of the last control clicked, other than "图片底纹". It starts empty, and empty is treated the
    ''' same as "ShadingAutomatic" in every Select below.
    ''' </summary>
    Dim lastShadingControlId As String

    '开发时隐藏：开发时的开关，发布时关闭
    Private Const 开发时隐藏 As Boolean = False

    '本插件设置在注册表中的根路径
    Private ReadOnly Property aAppRegRootPath As String
        Get
            Return "HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting"
        End Get
    End Property

    '字底纹按钮的图片：最近一次选中的底纹控件的图片
    Private ReadOnly Property aBtnSetStyleShadingImg As String
        Get
            Return lastShadingControlId
        End Get
    End Property

#Region "字底纹"
    ''' <summary>
    ''' Toggle handler shared by several controls. The control Id and the remembered Id choose
    ''' between real paragraph formatting and the image branch, and either path runs inside one
    ''' custom undo record.
    ''' </summary>
    Public Sub btnCharShading_Click(ByVal control As Microsoft.Office.Core.IRibbonControl, ByVal value As Boolean)
        If 开发时隐藏 Then Return

        Dim imageFlag As Integer = 0
        ' Example: after the user clicks a control with Id "X", lastShadingControlId is "X". A later click
        ' on "图片底纹" then sets imageFlag to 1 and takes the image branch. If "ShadingAutomatic" was
        ' clicked last, or nothing has been clicked yet, it takes the formatting branch.
        Select Case control.Id
            Case "图片底纹"
                Select Case lastShadingControlId
                    Case "", "ShadingAutomatic"
                        imageFlag = 0
                    Case Else
                        imageFlag = 1
                End Select
            Case "ShadingAutomatic"
                imageFlag = 0
                lastShadingControlId = control.Id
            Case Else
                lastShadingControlId = control.Id
                imageFlag = 1
        End Select


        ' Everything between StartCustomRecord here and EndCustomRecord at the end of the method
        ' is undone as a single step, so both branches must open the record before editing.
        Dim urCustom As UndoRecord = Globals.ThisAddIn.Application.UndoRecord

        If imageFlag = 0 Then
            urCustom.StartCustomRecord(AddinCommon.CommonModule.GetLocalizedResource("设置字底纹与边框"))

            If value Then

                ' Indents are set both in points (2 cm) and in character units (4) on every
                ' selected paragraph.
                With Globals.ThisAddIn.Application.Selection.ParagraphFormat
                    .LeftIndent = Globals.ThisAddIn.Application.CentimetersToPoints(2)
                    .RightIndent = Globals.ThisAddIn.Application.CentimetersToPoints(2)
                    .CharacterUnitLeftIndent = 4
                    .CharacterUnitRightIndent = 4

                    With .Shading
                        ' Only when the colour equals exactly 15066597 is a 10 percent texture
                        ' used, with an automatic foreground and a fixed background value. Every
                        ' other colour gets a solid fill in that colour.
                        If shadingColor = 15066597 Then
                            .Texture = Word.WdTextureIndex.wdTexture10Percent
                            .ForegroundPatternColor = WdColor.wdColorAutomatic
                            .BackgroundPatternColor = -603914241
                        Else
                            .Texture = Word.WdTextureIndex.wdTextureSolid
                            .ForegroundPatternColor = shadingColor
                            .BackgroundPatternColor = WdColor.wdColorAutomatic
                        End If
                    End With

                    ' The four outer borders get a single 6 pt line in the shading colour.
                    With .Borders(Word.WdBorderType.wdBorderLeft)

                        .LineStyle = Word.WdLineStyle.wdLineStyleSingle
                        .LineWidth = Word.WdLineWidth.wdLineWidth600pt
                        .Color = shadingColor
                    End With

                    With .Borders(Word.WdBorderType.wdBorderRight)

                        .LineStyle = Word.WdLineStyle.wdLineStyleSingle
                        .LineWidth = Word.WdLineWidth.wdLineWidth600pt
                        .Color = shadingColor
                    End With

                    With .Borders(Word.WdBorderType.wdBorderTop)

                        .LineStyle = Word.WdLineStyle.wdLineStyleSingle
                        .LineWidth = Word.WdLineWidth.wdLineWidth600pt
                        .Color = shadingColor
                    End With

                    With .Borders(Word.WdBorderType.wdBorderBottom)

                        .LineStyle = Word.WdLineStyle.wdLineStyleSingle
                        .LineWidth = Word.WdLineWidth.wdLineWidth600pt
                        .Color = shadingColor
                    End With

                    ' Clearing the horizontal border keeps a multi-paragraph selection inside one
                    ' box, with no rules between its paragraphs.
                    .Borders(Word.WdBorderType.wdBorderHorizontal).LineStyle = Word.WdLineStyle.wdLineStyleNone

                    ' Gaps between text and border are in points: 1 at top and bottom, 4 at the
                    ' sides.
                    With .Borders
                        .DistanceFromTop = 1
                        .DistanceFromLeft = 4
                        .DistanceFromBottom = 1
                        .DistanceFromRight = 4
                        .Shadow = False
                    End With
                End With

                ' The old spacing is captured before it is overwritten, so removal can put it
                ' back. Only the first paragraph's space before and the last paragraph's space
                ' after are changed; Paragraphs(Count) is the last paragraph.
                savedLineUnitBefore = Globals.ThisAddIn.Application.Selection.Paragraphs(1).LineUnitBefore
                savedSpaceBefore = Globals.ThisAddIn.Application.Selection.Paragraphs(1).SpaceBefore
                Globals.ThisAddIn.Application.Selection.Paragraphs(1).LineUnitBefore = 1
                savedLineUnitAfter = Globals.ThisAddIn.Application.Selection.Paragraphs(Globals.ThisAddIn.Application.Selection.Paragraphs.Count).LineUnitAfter
                savedSpaceAfter = Globals.ThisAddIn.Application.Selection.Paragraphs(Globals.ThisAddIn.Application.Selection.Paragraphs.Count).SpaceAfter
                Globals.ThisAddIn.Application.Selection.Paragraphs(Globals.ThisAddIn.Application.Selection.Paragraphs.Count).LineUnitAfter = 0.5

            Else

                ' Removal clears all five borders, zeroes both kinds of indent and drops the
                ' texture, whatever colour was used.
                With Globals.ThisAddIn.Application.Selection.ParagraphFormat

                    .Borders(Word.WdBorderType.wdBorderLeft).LineStyle = Word.WdLineStyle.wdLineStyleNone
                    .Borders(Word.WdBorderType.wdBorderRight).LineStyle = Word.WdLineStyle.wdLineStyleNone
                    .Borders(Word.WdBorderType.wdBorderTop).LineStyle = Word.WdLineStyle.wdLineStyleNone
                    .Borders(Word.WdBorderType.wdBorderBottom).LineStyle = Word.WdLineStyle.wdLineStyleNone
                    .Borders(Word.WdBorderType.wdBorderHorizontal).LineStyle = Word.WdLineStyle.wdLineStyleNone

                    .CharacterUnitLeftIndent = 0
                    .CharacterUnitRightIndent = 0
                    .LeftIndent = Globals.ThisAddIn.Application.CentimetersToPoints(0)
                    .RightIndent = Globals.ThisAddIn.Application.CentimetersToPoints(0)

                    With .Shading
                        .Texture = Word.WdTextureIndex.wdTextureNone

                    End With


                End With

                ' The values written back are those saved by the most recent apply in either
                ' handler. If no apply has run, the fields still hold their defaults.
                ' FirstLineIndent of the first paragraph is also reset to 0.
                Globals.ThisAddIn.Application.Selection.Paragraphs(1).LineUnitBefore = savedLineUnitBefore
                Globals.ThisAddIn.Application.Selection.Paragraphs(1).FirstLineIndent = Globals.ThisAddIn.Application.CentimetersToPoints(0)
                Globals.ThisAddIn.Application.Selection.Paragraphs(1).SpaceBefore = savedSpaceBefore
                Globals.ThisAddIn.Application.Selection.Paragraphs(Globals.ThisAddIn.Application.Selection.Paragraphs.Count).LineUnitAfter = savedLineUnitAfter
                Globals.ThisAddIn.Application.Selection.Paragraphs(Globals.ThisAddIn.Application.Selection.Paragraphs.Count).SpaceAfter = savedSpaceAfter

            End If

            ' Stores the new pressed state and refreshes the two controls.
            SetCharShadingPress(value)

        Else

            ' The image branch changes no paragraph formatting. It only runs the
            ' "ShowFormatRibbonTab" command and updates pictureShadingPressed, though it still opens and
            ' closes an undo record.
            urCustom.StartCustomRecord(AddinCommon.CommonModule.GetLocalizedResource("设置字底色图"))
            Globals.ThisAddIn.Application.CommandBars.ExecuteMso("ShowFormatRibbonTab")
            SetPictureShadingPress(value)

        End If

        urCustom.EndCustomRecord()

        lastShadingValue = value

    End Sub
    ''' <summary>
    ''' The colour picker is seeded with the current colour. Cancel changes nothing. OK applies the
    ''' same shading, borders and spacing as the apply branch and marks the toggle pressed.
    ''' </summary>
    Public Sub btnSetShadingColor_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        If 开发时隐藏 Then Return

        Dim dlg As New ColorDialog()
        ' FromOle and ToOle convert between the integer form stored in the field and a
        ' System.Drawing.Color, so the dialog opens on the colour last used.
        dlg.Color = ColorTranslator.FromOle(CInt(shadingColor))
        If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            shadingColor = ColorTranslator.ToOle(dlg.Color)

            Dim urCustom As UndoRecord = Globals.ThisAddIn.Application.UndoRecord

            urCustom.StartCustomRecord(AddinCommon.CommonModule.GetLocalizedResource("设置段落边框底纹"))

            With Globals.ThisAddIn.Application.Selection.ParagraphFormat

                .LeftIndent = Globals.ThisAddIn.Application.CentimetersToPoints(2)
                .RightIndent = Globals.ThisAddIn.Application.CentimetersToPoints(2)
                .CharacterUnitLeftIndent = 4
                .CharacterUnitRightIndent = 4

                With .Shading
                    If shadingColor = 15066597 Then
                        .Texture = Word.WdTextureIndex.wdTexture10Percent
                        .ForegroundPatternColor = WdColor.wdColorAutomatic
                        .BackgroundPatternColor = -603914241
                    Else
                        .Texture = Word.WdTextureIndex.wdTextureSolid
                        .ForegroundPatternColor = shadingColor
                        .BackgroundPatternColor = WdColor.wdColorAutomatic
                    End If
                End With

                With .Borders(Word.WdBorderType.wdBorderLeft)

                    .LineStyle = Word.WdLineStyle.wdLineStyleSingle
                    .LineWidth = Word.WdLineWidth.wdLineWidth600pt
                    .Color = shadingColor
                End With

                With .Borders(Word.WdBorderType.wdBorderRight)

                    .LineStyle = Word.WdLineStyle.wdLineStyleSingle
                    .LineWidth = Word.WdLineWidth.wdLineWidth600pt
                    .Color = shadingColor
                End With

                With .Borders(Word.WdBorderType.wdBorderTop)

                    .LineStyle = Word.WdLineStyle.wdLineStyleSingle
                    .LineWidth = Word.WdLineWidth.wdLineWidth600pt
                    .Color = shadingColor
                End With

                With .Borders(Word.WdBorderType.wdBorderBottom)

                    .LineStyle = Word.WdLineStyle.wdLineStyleSingle
                    .LineWidth = Word.WdLineWidth.wdLineWidth600pt
                    .Color = shadingColor
                End With

                .Borders(Word.WdBorderType.wdBorderHorizontal).LineStyle = Word.WdLineStyle.wdLineStyleNone

                With .Borders
                    .DistanceFromTop = 1
                    .DistanceFromLeft = 4
                    .DistanceFromBottom = 1
                    .DistanceFromRight = 4
                    .Shadow = False
                End With

            End With

            ' This overwrites the saved spacing again, so a later removal restores what was
            ' captured here rather than from an earlier toggle.
            savedLineUnitBefore = Globals.ThisAddIn.Application.Selection.Paragraphs(1).LineUnitBefore
            savedSpaceBefore = Globals.ThisAddIn.Application.Selection.Paragraphs(1).SpaceBefore
            Globals.ThisAddIn.Application.Selection.Paragraphs(1).LineUnitBefore = 1
            savedLineUnitAfter = Globals.ThisAddIn.Application.Selection.Paragraphs(Globals.ThisAddIn.Application.Selection.Paragraphs.Count).LineUnitAfter
            savedSpaceAfter = Globals.ThisAddIn.Application.Selection.Paragraphs(Globals.ThisAddIn.Application.Selection.Paragraphs.Count).SpaceAfter
            Globals.ThisAddIn.Application.Selection.Paragraphs(Globals.ThisAddIn.Application.Selection.Paragraphs.Count).LineUnitAfter = 0.5

            SetCharShadingPress(True)

            urCustom.EndCustomRecord()
            lastShadingValue = True

        End If


    End Sub

    ''' <summary>
    ''' getImage callback. It returns the fixed image name while no other control Id is remembered;
    ''' otherwise it returns aBtnSetStyleShadingImg.
    ''' </summary>
    Public Function SetCharShadingImage(ByVal control As Microsoft.Office.Core.IRibbonControl) As String

        Select Case lastShadingControlId
            Case "ShadingAutomatic", ""
                Return "字符底纹_压透"

            Case Else
                Return aBtnSetStyleShadingImg

        End Select

    End Function

    ''' <summary>
    ''' Invalidating the two controls makes Word call btnCharShading_getPress and
    ''' SetCharShadingImage for them again.
    ''' </summary>
    Public Sub SetCharShadingPress(ByVal setvalue As Boolean)

        automaticShadingPressed = setvalue
        ribbon.InvalidateControl("图片底纹")
        ribbon.InvalidateControl("ShadingAutomatic")

    End Sub
    Public Sub SetPictureShadingPress(ByVal setvalue As Boolean)

        pictureShadingPressed = setvalue
        ribbon.InvalidateControl("字底色")
        ribbon.InvalidateControl("设置底纹颜色")

    End Sub
    ''' <summary>
    ''' getPressed callback. Which flag it returns depends on lastShadingControlId, so the same control can
    ''' show a different state after the remembered Id changes.
    ''' </summary>
    Public Function btnCharShading_getPress(ByVal control As Microsoft.Office.Core.IRibbonControl) As Boolean

        Select Case lastShadingControlId
            Case "ShadingAutomatic", ""
                Return automaticShadingPressed
            Case Else
                Return pictureShadingPressed
        End Select


    End Function
#End Region

    Public Sub btnStylePane_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)

        If 开发时隐藏 Then Return

        ' The registry value "所见样式列表" defaults to 1 (styles in use) when it is absent. Values 0 to
        ' 3 each choose a filter, and any other number leaves the document's current filter
        ' unchanged.
        Select Case CInt(My.Computer.Registry.GetValue(aAppRegRootPath, "所见样式列表", 1))
            Case 0
                Globals.ThisAddIn.Application.ActiveDocument.FormattingShowFilter = Word.WdShowFilter.wdShowFilterFormattingRecommended
            Case 1
                Globals.ThisAddIn.Application.ActiveDocument.FormattingShowFilter = Word.WdShowFilter.wdShowFilterStylesInUse
            Case 2
                Globals.ThisAddIn.Application.ActiveDocument.FormattingShowFilter = Word.WdShowFilter.wdShowFilterStylesAvailable
            Case 3
                Globals.ThisAddIn.Application.ActiveDocument.FormattingShowFilter = Word.WdShowFilter.wdShowFilterStylesAll
        End Select

        ' The filter is set on the active document before the styles pane is opened, and the two
        ' TaskPaneHelper calls run after it opens.
        Globals.ThisAddIn.Application.CommandBars.ExecuteMso("ApplyStyles")
        TaskPanes.TaskPaneHelper.ToggleFormattingPaneOption()
        TaskPanes.TaskPaneHelper.ClickFormattingPaneButton()
    End Sub

End Class
