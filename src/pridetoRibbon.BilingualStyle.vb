Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Word
Imports Word = Microsoft.Office.Interop.Word
Imports Office = Microsoft.Office.Core
Imports System.Web
Imports System.Drawing.Text
Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.Office.Tools.Ribbon
Imports DotMaysWind.Office
Imports System.Linq
Imports PowerToolCenter

Partial Public Class pridetoRibbon
    Implements Office.IRibbonExtensibility

#Region "选项设置"

#Region "样式 排序前"

    ''' <summary>
    ''' Formats the selection as alternating Chinese and Western paragraphs and records every edit
    ''' in one custom undo entry. It reads per-property font settings from the registry into the
    ''' CommonModule.CustomFont and CustomFont2 fields, with each fallback taken from the selection's current
    ''' font. It then resets spacing on every selected paragraph and applies one font or the other
    ''' by paragraph parity. StartCustomRecord and EndCustomRecord bracket all the edits, so any new
    ''' document change must go between them to be undone with the rest. Nothing is changed when
    ''' flag 428 is False.
    ''' </summary>
    Private Sub ApplyBilingualStyle()
        If StringProtection.StringTable.IsEnabled(428) = False Then Exit Sub
        Dim i As Integer
        Dim pairSpaceAfter As Single
        Dim Undo As Word.UndoRecord = Globals.ThisAddIn.Application.UndoRecord
        Undo.StartCustomRecord(StringProtection.StringTable.GetString(&HCDFA))
        ' The default of 1.5 applies when the value name is absent; the result later becomes the
        ' space after each even paragraph, in line units.
        pairSpaceAfter = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HCE0A), StringProtection.StringTable.GetString(&HCE70), 1.5), Single)
        With Globals.ThisAddIn.Application.ActiveDocument
            ''如果编辑区没有任何文字就全选
            If .ActiveWindow.Selection.Characters.Count = 1 Then
                ' A collapsed selection still reports one character, so a selection of exactly one
                ' real character also expands to the whole story.
                .ActiveWindow.Selection.WholeStory()
            End If
            ''关闭系统默认格式检查
            .ShowGrammaticalErrors = False
            ' These are document-wide display settings and stay off after the command ends.
            .ShowSpellingErrors = False
            ''中文段落
            AddinCommon.CommonModule.CustomFont = New Word.Font
            ' Each property is seeded from the selection so that the registry reads below can fall
            ' back to it when a value name is absent. If the key itself is missing, GetValue
            ' returns Nothing, which converts to 0 or Nothing rather than to the seed.
            With AddinCommon.CommonModule.CustomFont
                .Name = Globals.ThisAddIn.Application.Selection.Font.Name
                .NameFarEast = Globals.ThisAddIn.Application.Selection.Font.NameFarEast
                .Italic = Globals.ThisAddIn.Application.Selection.Font.Italic
                .Bold = Globals.ThisAddIn.Application.Selection.Font.Bold
                .Underline = Globals.ThisAddIn.Application.Selection.Font.Underline
                .Scaling = Globals.ThisAddIn.Application.Selection.Font.Scaling
                .Position = Globals.ThisAddIn.Application.Selection.Font.Position
                .Size = Globals.ThisAddIn.Application.Selection.Font.Size
                .ColorIndex = WdColorIndex.wdBlack
            End With
            With AddinCommon.CommonModule.CustomFont
                ' The Boolean-like properties are read and written as Integers, matching how Word
                ' exposes them.
                .AllCaps = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HCED4), StringProtection.StringTable.GetString(&HCF4C), AddinCommon.CommonModule.CustomFont.AllCaps), Integer)
                .Bold = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HCF5E), StringProtection.StringTable.GetString(&HCFD6), AddinCommon.CommonModule.CustomFont.Bold), Integer)
                ' Unlike its neighbours, this read falls back to the literal RGB 0, which is
                ' black, rather than to the seeded color.
                .TextColor.RGB = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HCFE2), StringProtection.StringTable.GetString(&HD05A), 0), Integer)
                .DoubleStrikeThrough = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HD072), StringProtection.StringTable.GetString(&HD0EA), AddinCommon.CommonModule.CustomFont.DoubleStrikeThrough), Integer)
                .Emboss = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HD114), StringProtection.StringTable.GetString(&HD18C), AddinCommon.CommonModule.CustomFont.Emboss), Integer)
                .Engrave = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HD19C), StringProtection.StringTable.GetString(&HD214), AddinCommon.CommonModule.CustomFont.Engrave), Integer)
                .Hidden = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HD226), StringProtection.StringTable.GetString(&HD29E), AddinCommon.CommonModule.CustomFont.Hidden), Integer)
                .Italic = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HD2AE), StringProtection.StringTable.GetString(&HD326), AddinCommon.CommonModule.CustomFont.Italic), Integer)
                .Kerning = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HD336), StringProtection.StringTable.GetString(&HD3AE), AddinCommon.CommonModule.CustomFont.Kerning), Single)
                .Name = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HD3C0), StringProtection.StringTable.GetString(&HD438), AddinCommon.CommonModule.CustomFont.Name), String)
                .NameFarEast = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HD444), StringProtection.StringTable.GetString(&HD4BC), AddinCommon.CommonModule.CustomFont.NameFarEast), String)
                .Outline = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HD4D6), StringProtection.StringTable.GetString(&HD54E), AddinCommon.CommonModule.CustomFont.Outline), Integer)
                .Shadow = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HD560), StringProtection.StringTable.GetString(&HD5D8), AddinCommon.CommonModule.CustomFont.Shadow), Integer)
                .Spacing = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HD5E8), StringProtection.StringTable.GetString(&HD660), AddinCommon.CommonModule.CustomFont.Spacing), Single)
                ' If the conversion or assignment throws, the exception is swallowed and the
                ' Scaling seeded from the selection stays.
                Try
                    .Scaling = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HD672), StringProtection.StringTable.GetString(&HD6EA), AddinCommon.CommonModule.CustomFont.Scaling), Integer)
                Catch ex As Exception

                End Try
                .Position = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HD6FC), StringProtection.StringTable.GetString(&HD774), AddinCommon.CommonModule.CustomFont.Position), Integer)
                ' The same swallow-and-keep-seed rule applies to Size.
                Try
                    .Size = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HD788), StringProtection.StringTable.GetString(&HD800), AddinCommon.CommonModule.CustomFont.Size), Single)
                Catch ex As Exception

                End Try
                .SmallCaps = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HD80C), StringProtection.StringTable.GetString(&HD884), AddinCommon.CommonModule.CustomFont.SmallCaps), Integer)
                .StrikeThrough = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HD89A), StringProtection.StringTable.GetString(&HD912), AddinCommon.CommonModule.CustomFont.StrikeThrough), Integer)
                .Subscript = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HD930), StringProtection.StringTable.GetString(&HD9A8), AddinCommon.CommonModule.CustomFont.Subscript), Integer)
                .Superscript = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HD9BE), StringProtection.StringTable.GetString(&HDA36), AddinCommon.CommonModule.CustomFont.Superscript), Integer)
                ' The enum default is turned into a plain Integer so it matches the stored number,
                ' and the result is cast back to WdUnderline. For example, wdUnderlineSingle
                ' becomes 1, then "1", then 1 again.
                .Underline = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HDA50), StringProtection.StringTable.GetString(&HDAC8), System.Int32.Parse(CStr(CType(AddinCommon.CommonModule.CustomFont.Underline, Integer)))), WdUnderline)
                ' UnderlineColor takes the same Integer round trip, and the value read is cast
                ' back to WdColor.
                .UnderlineColor = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HDADE), StringProtection.StringTable.GetString(&HDB56), System.Int32.Parse(CStr(CType(AddinCommon.CommonModule.CustomFont.UnderlineColor, Integer)))), WdColor)
            End With
            ''西文段落
            AddinCommon.CommonModule.CustomFont2 = New Word.Font
            With AddinCommon.CommonModule.CustomFont2
                .Name = Globals.ThisAddIn.Application.Selection.Font.Name
                .NameFarEast = Globals.ThisAddIn.Application.Selection.Font.NameFarEast
                .Italic = Globals.ThisAddIn.Application.Selection.Font.Italic
                .Bold = Globals.ThisAddIn.Application.Selection.Font.Bold
                .Underline = Globals.ThisAddIn.Application.Selection.Font.Underline
                .Scaling = Globals.ThisAddIn.Application.Selection.Font.Scaling
                .Position = Globals.ThisAddIn.Application.Selection.Font.Position
                .Size = Globals.ThisAddIn.Application.Selection.Font.Size
                ' The Western seed uses theme color Dark 1 at brightness 0.35. The RGB read below
                ' falls back to whatever RGB that produces.
                .TextColor.ObjectThemeColor = WdThemeColorIndex.wdThemeColorMainDark1
                .TextColor.Brightness = CType(0.35, Single)
            End With
            With AddinCommon.CommonModule.CustomFont2
                .AllCaps = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HDBC2), StringProtection.StringTable.GetString(&HDC3A), AddinCommon.CommonModule.CustomFont2.AllCaps), Integer)
                .Bold = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HDC4C), StringProtection.StringTable.GetString(&HDCC4), AddinCommon.CommonModule.CustomFont2.Bold), Integer)
                ' Here the fallback is the theme-derived RGB, so a missing value keeps the
                ' lightened dark text and not black.
                .TextColor.RGB = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HDCD0), StringProtection.StringTable.GetString(&HDD48), AddinCommon.CommonModule.CustomFont2.TextColor.RGB), Integer)
                .DoubleStrikeThrough = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HDD60), StringProtection.StringTable.GetString(&HDDD8), AddinCommon.CommonModule.CustomFont2.DoubleStrikeThrough), Integer)
                .Emboss = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HDE02), StringProtection.StringTable.GetString(&HDE7A), AddinCommon.CommonModule.CustomFont2.Emboss), Integer)
                .Engrave = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HDE8A), StringProtection.StringTable.GetString(&HDF02), AddinCommon.CommonModule.CustomFont2.Engrave), Integer)
                .Hidden = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HDF14), StringProtection.StringTable.GetString(&HDF8C), AddinCommon.CommonModule.CustomFont2.Hidden), Integer)
                .Italic = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HDF9C), StringProtection.StringTable.GetString(&HE014), AddinCommon.CommonModule.CustomFont2.Italic), Integer)
                .Kerning = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HE024), StringProtection.StringTable.GetString(&HE09C), AddinCommon.CommonModule.CustomFont2.Kerning), Single)
                .Name = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HE0AE), StringProtection.StringTable.GetString(&HE126), AddinCommon.CommonModule.CustomFont2.Name), String)
                .NameFarEast = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HE132), StringProtection.StringTable.GetString(&HE1AA), AddinCommon.CommonModule.CustomFont2.NameFarEast), String)
                .Outline = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HE1C4), StringProtection.StringTable.GetString(&HE23C), AddinCommon.CommonModule.CustomFont2.Outline), Integer)
                .Shadow = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HE24E), StringProtection.StringTable.GetString(&HE2C6), AddinCommon.CommonModule.CustomFont2.Shadow), Integer)
                .Spacing = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HE2D6), StringProtection.StringTable.GetString(&HE34E), AddinCommon.CommonModule.CustomFont2.Spacing), Single)
                Try
                    .Scaling = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HE360), StringProtection.StringTable.GetString(&HE3D8), AddinCommon.CommonModule.CustomFont2.Scaling), Integer)
                Catch ex As Exception

                End Try
                .Position = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HE3EA), StringProtection.StringTable.GetString(&HE462), AddinCommon.CommonModule.CustomFont2.Position), Integer)
                Try
                    .Size = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HE476), StringProtection.StringTable.GetString(&HE4EE), AddinCommon.CommonModule.CustomFont2.Size), Single)
                Catch ex As Exception

                End Try
                .SmallCaps = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HE4FA), StringProtection.StringTable.GetString(&HE572), AddinCommon.CommonModule.CustomFont2.SmallCaps), Integer)
                .StrikeThrough = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HE588), StringProtection.StringTable.GetString(&HE600), AddinCommon.CommonModule.CustomFont2.StrikeThrough), Integer)
                .Subscript = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HE61E), StringProtection.StringTable.GetString(&HE696), AddinCommon.CommonModule.CustomFont2.Subscript), Integer)
                .Superscript = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HE6AC), StringProtection.StringTable.GetString(&HE724), AddinCommon.CommonModule.CustomFont2.Superscript), Integer)
                .Underline = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HE73E), StringProtection.StringTable.GetString(&HE7B6), System.Int32.Parse(CStr(CType(AddinCommon.CommonModule.CustomFont2.Underline, Integer)))), WdUnderline)
                .UnderlineColor = CType(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(&HE7CC), StringProtection.StringTable.GetString(&HE844), System.Int32.Parse(CStr(CType(AddinCommon.CommonModule.CustomFont2.UnderlineColor, Integer)))), WdColor)
            End With

            ''开始设置段落 并取消左右缩进 间距
            For i = 1 To .ActiveWindow.Selection.Paragraphs.Count
                ' Paragraph indexes are 1-based and relative to the selection, so parity depends
                ' on where the selection starts. With four selected paragraphs, 1 and 3 get the
                ' Chinese font and 2 and 4 get the Western font.
                With .ActiveWindow.Selection.Paragraphs(i)
                    ' Every paragraph is first reset to a common base: no tabs, no auto spacing,
                    ' zero space before and after. Only then do the parity-specific values below
                    ' take effect.
                    .TabStops.ClearAll()
                    .AutoAdjustRightIndent = 0
                    ' -1 is the COM value for True, so the paragraph ignores the document grid for
                    ' line height.
                    .DisableLineHeightGrid = -1
                    ' These zeroes are overwritten in both branches below, but they still clear
                    ' any earlier value before the point-based spacing is reset.
                    .LineUnitBefore = 0.0
                    .LineUnitAfter = 0.0
                    .SpaceBefore = 0.0
                    .SpaceBeforeAuto = False
                    .SpaceAfter = 0.0
                    .SpaceAfterAuto = False
                    ' With at-least spacing of 12 points, lines still grow to fit larger fonts
                    ' instead of clipping them.
                    .LineSpacingRule = WdLineSpacing.wdLineSpaceAtLeast
                    .LineSpacing = 12.0
                    ' Even positions are treated as the Western half of each pair.
                    If i Mod 2 = 0 Then
                        ' Assigning the Font object applies all of its settings to the paragraph's
                        ' range in one step.
                        .Range.Font = AddinCommon.CommonModule.CustomFont2
                        .LineUnitBefore = 0.0
                        ' The gap after each pair comes from the registry value read into
                        ' pairSpaceAfter, 1.5 lines by default.
                        .LineUnitAfter = pairSpaceAfter
                    Else
                        .Range.Font = AddinCommon.CommonModule.CustomFont
                        ' Each odd paragraph gets half a line before it and nothing after, so it
                        ' stays close to the Western paragraph that follows.
                        .LineUnitBefore = CType(0.5, Single)
                        .LineUnitAfter = 0.0
                    End If
                End With
            Next i
        End With
        ' Closing the record makes the whole run revert with one undo.
        Undo.EndCustomRecord()
    End Sub

#End Region


#End Region


End Class
