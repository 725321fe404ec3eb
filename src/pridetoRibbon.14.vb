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
    ''' Set_Font_cn and Set_Font_en fields, with each fallback taken from the selection's current
    ''' font. It then resets spacing on every selected paragraph and applies one font or the other
    ''' by paragraph parity. StartCustomRecord and EndCustomRecord bracket all the edits, so any new
    ''' document change must go between them to be undone with the rest. Nothing is changed when
    ''' GetFlag(428) is False.
    ''' </summary>
    Private Sub buttonStyleA01()
        If GetFlag(428) = False Then Exit Sub
        Dim i As Integer
        Dim WaitingTime As Single
        Dim Undo As Word.UndoRecord = WordApp.UndoRecord
        Undo.StartCustomRecord(GetText(&HCDFA))
        ' The default of 1.5 applies when the value name is absent; the result later becomes the
        ' space after each even paragraph, in line units.
        WaitingTime = CType(My.Computer.Registry.GetValue(GetText(&HCE0A), GetText(&HCE70), 1.5), Single)
        With WordApp.ActiveDocument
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
            Set_Font_cn = New Word.Font
            ' Each property is seeded from the selection so that the registry reads below can fall
            ' back to it when a value name is absent. If the key itself is missing, GetValue
            ' returns Nothing, which converts to 0 or Nothing rather than to the seed.
            With Set_Font_cn
                .Name = WordApp.Selection.Font.Name
                .NameFarEast = WordApp.Selection.Font.NameFarEast
                .Italic = WordApp.Selection.Font.Italic
                .Bold = WordApp.Selection.Font.Bold
                .Underline = WordApp.Selection.Font.Underline
                .Scaling = WordApp.Selection.Font.Scaling
                .Position = WordApp.Selection.Font.Position
                .Size = WordApp.Selection.Font.Size
                .ColorIndex = WdColorIndex.wdBlack
            End With
            With Set_Font_cn
                ' The Boolean-like properties are read and written as Integers, matching how Word
                ' exposes them.
                .AllCaps = CType(My.Computer.Registry.GetValue(GetText(&HCED4), GetText(&HCF4C), Set_Font_cn.AllCaps), Integer)
                .Bold = CType(My.Computer.Registry.GetValue(GetText(&HCF5E), GetText(&HCFD6), Set_Font_cn.Bold), Integer)
                ' Unlike its neighbours, this read falls back to the literal RGB 0, which is
                ' black, rather than to the seeded color.
                .TextColor.RGB = CType(My.Computer.Registry.GetValue(GetText(&HCFE2), GetText(&HD05A), 0), Integer)
                .DoubleStrikeThrough = CType(My.Computer.Registry.GetValue(GetText(&HD072), GetText(&HD0EA), Set_Font_cn.DoubleStrikeThrough), Integer)
                .Emboss = CType(My.Computer.Registry.GetValue(GetText(&HD114), GetText(&HD18C), Set_Font_cn.Emboss), Integer)
                .Engrave = CType(My.Computer.Registry.GetValue(GetText(&HD19C), GetText(&HD214), Set_Font_cn.Engrave), Integer)
                .Hidden = CType(My.Computer.Registry.GetValue(GetText(&HD226), GetText(&HD29E), Set_Font_cn.Hidden), Integer)
                .Italic = CType(My.Computer.Registry.GetValue(GetText(&HD2AE), GetText(&HD326), Set_Font_cn.Italic), Integer)
                .Kerning = CType(My.Computer.Registry.GetValue(GetText(&HD336), GetText(&HD3AE), Set_Font_cn.Kerning), Single)
                .Name = CType(My.Computer.Registry.GetValue(GetText(&HD3C0), GetText(&HD438), Set_Font_cn.Name), String)
                .NameFarEast = CType(My.Computer.Registry.GetValue(GetText(&HD444), GetText(&HD4BC), Set_Font_cn.NameFarEast), String)
                .Outline = CType(My.Computer.Registry.GetValue(GetText(&HD4D6), GetText(&HD54E), Set_Font_cn.Outline), Integer)
                .Shadow = CType(My.Computer.Registry.GetValue(GetText(&HD560), GetText(&HD5D8), Set_Font_cn.Shadow), Integer)
                .Spacing = CType(My.Computer.Registry.GetValue(GetText(&HD5E8), GetText(&HD660), Set_Font_cn.Spacing), Single)
                ' If the conversion or assignment throws, the exception is swallowed and the
                ' Scaling seeded from the selection stays.
                Try
                    .Scaling = CType(My.Computer.Registry.GetValue(GetText(&HD672), GetText(&HD6EA), Set_Font_cn.Scaling), Integer)
                Catch ex As Exception

                End Try
                .Position = CType(My.Computer.Registry.GetValue(GetText(&HD6FC), GetText(&HD774), Set_Font_cn.Position), Integer)
                ' The same swallow-and-keep-seed rule applies to Size.
                Try
                    .Size = CType(My.Computer.Registry.GetValue(GetText(&HD788), GetText(&HD800), Set_Font_cn.Size), Single)
                Catch ex As Exception

                End Try
                .SmallCaps = CType(My.Computer.Registry.GetValue(GetText(&HD80C), GetText(&HD884), Set_Font_cn.SmallCaps), Integer)
                .StrikeThrough = CType(My.Computer.Registry.GetValue(GetText(&HD89A), GetText(&HD912), Set_Font_cn.StrikeThrough), Integer)
                .Subscript = CType(My.Computer.Registry.GetValue(GetText(&HD930), GetText(&HD9A8), Set_Font_cn.Subscript), Integer)
                .Superscript = CType(My.Computer.Registry.GetValue(GetText(&HD9BE), GetText(&HDA36), Set_Font_cn.Superscript), Integer)
                ' The enum default is turned into a plain Integer so it matches the stored number,
                ' and the result is cast back to WdUnderline. For example, wdUnderlineSingle
                ' becomes 1, then "1", then 1 again.
                .Underline = CType(My.Computer.Registry.GetValue(GetText(&HDA50), GetText(&HDAC8), CType(System.Int32.Parse(CStr(CType(Set_Font_cn.Underline, Integer))), Integer)), WdUnderline)
                ' UnderlineColor takes the same Integer round trip, and the value read is cast
                ' back to WdColor.
                .UnderlineColor = CType(My.Computer.Registry.GetValue(GetText(&HDADE), GetText(&HDB56), CType(System.Int32.Parse(CStr(CType(Set_Font_cn.UnderlineColor, Integer))), Integer)), WdColor)
            End With
            ''西文段落
            Set_Font_en = New Word.Font
            With Set_Font_en
                .Name = WordApp.Selection.Font.Name
                .NameFarEast = WordApp.Selection.Font.NameFarEast
                .Italic = WordApp.Selection.Font.Italic
                .Bold = WordApp.Selection.Font.Bold
                .Underline = WordApp.Selection.Font.Underline
                .Scaling = WordApp.Selection.Font.Scaling
                .Position = WordApp.Selection.Font.Position
                .Size = WordApp.Selection.Font.Size
                ' The Western seed uses theme color Dark 1 at brightness 0.35. The RGB read below
                ' falls back to whatever RGB that produces.
                .TextColor.ObjectThemeColor = WdThemeColorIndex.wdThemeColorMainDark1
                .TextColor.Brightness = CType(0.35, Single)
            End With
            With Set_Font_en
                .AllCaps = CType(My.Computer.Registry.GetValue(GetText(&HDBC2), GetText(&HDC3A), Set_Font_en.AllCaps), Integer)
                .Bold = CType(My.Computer.Registry.GetValue(GetText(&HDC4C), GetText(&HDCC4), Set_Font_en.Bold), Integer)
                ' Here the fallback is the theme-derived RGB, so a missing value keeps the
                ' lightened dark text and not black.
                .TextColor.RGB = CType(My.Computer.Registry.GetValue(GetText(&HDCD0), GetText(&HDD48), Set_Font_en.TextColor.RGB), Integer)
                .DoubleStrikeThrough = CType(My.Computer.Registry.GetValue(GetText(&HDD60), GetText(&HDDD8), Set_Font_en.DoubleStrikeThrough), Integer)
                .Emboss = CType(My.Computer.Registry.GetValue(GetText(&HDE02), GetText(&HDE7A), Set_Font_en.Emboss), Integer)
                .Engrave = CType(My.Computer.Registry.GetValue(GetText(&HDE8A), GetText(&HDF02), Set_Font_en.Engrave), Integer)
                .Hidden = CType(My.Computer.Registry.GetValue(GetText(&HDF14), GetText(&HDF8C), Set_Font_en.Hidden), Integer)
                .Italic = CType(My.Computer.Registry.GetValue(GetText(&HDF9C), GetText(&HE014), Set_Font_en.Italic), Integer)
                .Kerning = CType(My.Computer.Registry.GetValue(GetText(&HE024), GetText(&HE09C), Set_Font_en.Kerning), Single)
                .Name = CType(My.Computer.Registry.GetValue(GetText(&HE0AE), GetText(&HE126), Set_Font_en.Name), String)
                .NameFarEast = CType(My.Computer.Registry.GetValue(GetText(&HE132), GetText(&HE1AA), Set_Font_en.NameFarEast), String)
                .Outline = CType(My.Computer.Registry.GetValue(GetText(&HE1C4), GetText(&HE23C), Set_Font_en.Outline), Integer)
                .Shadow = CType(My.Computer.Registry.GetValue(GetText(&HE24E), GetText(&HE2C6), Set_Font_en.Shadow), Integer)
                .Spacing = CType(My.Computer.Registry.GetValue(GetText(&HE2D6), GetText(&HE34E), Set_Font_en.Spacing), Single)
                Try
                    .Scaling = CType(My.Computer.Registry.GetValue(GetText(&HE360), GetText(&HE3D8), Set_Font_en.Scaling), Integer)
                Catch ex As Exception

                End Try
                .Position = CType(My.Computer.Registry.GetValue(GetText(&HE3EA), GetText(&HE462), Set_Font_en.Position), Integer)
                Try
                    .Size = CType(My.Computer.Registry.GetValue(GetText(&HE476), GetText(&HE4EE), Set_Font_en.Size), Single)
                Catch ex As Exception

                End Try
                .SmallCaps = CType(My.Computer.Registry.GetValue(GetText(&HE4FA), GetText(&HE572), Set_Font_en.SmallCaps), Integer)
                .StrikeThrough = CType(My.Computer.Registry.GetValue(GetText(&HE588), GetText(&HE600), Set_Font_en.StrikeThrough), Integer)
                .Subscript = CType(My.Computer.Registry.GetValue(GetText(&HE61E), GetText(&HE696), Set_Font_en.Subscript), Integer)
                .Superscript = CType(My.Computer.Registry.GetValue(GetText(&HE6AC), GetText(&HE724), Set_Font_en.Superscript), Integer)
                .Underline = CType(My.Computer.Registry.GetValue(GetText(&HE73E), GetText(&HE7B6), CType(System.Int32.Parse(CStr(CType(Set_Font_en.Underline, Integer))), Integer)), WdUnderline)
                .UnderlineColor = CType(My.Computer.Registry.GetValue(GetText(&HE7CC), GetText(&HE844), CType(System.Int32.Parse(CStr(CType(Set_Font_en.UnderlineColor, Integer))), Integer)), WdColor)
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
                        .Range.Font = Set_Font_en
                        .LineUnitBefore = 0.0
                        ' The gap after each pair comes from the registry value read into
                        ' WaitingTime, 1.5 lines by default.
                        .LineUnitAfter = CType(WaitingTime, Single)
                    Else
                        .Range.Font = Set_Font_cn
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
