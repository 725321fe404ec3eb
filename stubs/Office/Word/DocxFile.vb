' Stand-in for Word (Microsoft.Office.Interop.Word): reading and writing documents. .docx, .docm,
' .dotx, .dotm (and .doc/.dot, which this Word also writes as Open XML) go through
' DocumentFormat.OpenXml: paragraph text, breaks, tabs, runs' character formats, paragraph formats
' and styles, tables, bookmarks, hyperlinks, inline pictures, section page setup, custom properties
' and the page count in the extended properties. The text formats are plain text.
Imports System.IO
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing

Namespace Microsoft.Office.Interop.Word

    Partial Friend NotInheritable Class DocxFile

        Friend Shared Function FormatOf(ByVal path As String) As WdSaveFormat
            Select Case IO.Path.GetExtension(path).ToLowerInvariant()
                Case ".doc" : Return WdSaveFormat.wdFormatDocument
                Case ".dot" : Return WdSaveFormat.wdFormatTemplate
                Case ".docm" : Return WdSaveFormat.wdFormatXMLDocumentMacroEnabled
                Case ".dotx" : Return WdSaveFormat.wdFormatXMLTemplate
                Case ".dotm" : Return WdSaveFormat.wdFormatXMLTemplateMacroEnabled
                Case ".txt" : Return WdSaveFormat.wdFormatText
                Case ".rtf" : Return WdSaveFormat.wdFormatRTF
                Case Else : Return WdSaveFormat.wdFormatXMLDocument
            End Select
        End Function

        Private Shared Function IsText(ByVal fmt As WdSaveFormat) As Boolean
            Return fmt = WdSaveFormat.wdFormatText OrElse fmt = WdSaveFormat.wdFormatTextLineBreaks OrElse fmt = WdSaveFormat.wdFormatDOSText OrElse fmt = WdSaveFormat.wdFormatUnicodeText
        End Function

#Region "Read"
        Friend Shared Sub Read(ByVal doc As Document, ByVal path As String)
            Dim s As Story = doc.MainStory
            Dim pkg As WordprocessingDocument = Nothing
            Try
                pkg = WordprocessingDocument.Open(path, False)
            Catch ex As Exception
                ' Not an Open XML package: the file is read as text.
                Dim text As String = File.ReadAllText(path, System.Text.Encoding.Default).Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)
                If Not text.EndsWith(vbCr) Then text &= vbCr
                ' A file that does not open as an Open XML package, such as an .rtf or a binary
                ' .doc, has its raw bytes decoded as text with the system code page. RTF control
                ' words or binary bytes therefore end up in the text, while Word converts such
                ' files and keeps their formatting.
                s.Replace(0, s.Length, text, Props.Empty)
                Return
            End Try
            Using pkg
                Dim r As New Reader(doc, pkg)
                s.Replace(0, s.Length, "", Props.Empty)
                ' Only the main body is read in this stub. Headers, footers, footnotes and
                ' comments in the package are left out, whereas Word loads each of them into its
                ' own story.
                r.Block(pkg.MainDocumentPart.Document.Body)
                If s.Length = 0 OrElse s.Text(s.Length - 1) <> vbCr Then r.Append(vbCr, Props.Empty)
                Dim last As W.SectionProperties = pkg.MainDocumentPart.Document.Body.Elements(Of W.SectionProperties)().LastOrDefault()
                If last IsNot Nothing Then ReadSetup(last, doc.LastSetup.PageSetup)
                ' As in Word, a break starts a new page unless the section after it starts continuously.
                Dim secs As IList(Of Section) = doc.Sections.Items()
                For i As Integer = 0 To secs.Count - 2
                    s.SetProp(secs(i).Range.End - 1, secs(i).Range.End, "X.Break", If(secs(i + 1).PageSetup.SectionStart = WdSectionStart.wdSectionContinuous, WdBreakType.wdSectionBreakContinuous, WdBreakType.wdSectionBreakNextPage))
                Next
                If pkg.CustomFilePropertiesPart IsNot Nothing Then
                    For Each p As DocumentFormat.OpenXml.CustomProperties.CustomDocumentProperty In pkg.CustomFilePropertiesPart.Properties.Elements(Of DocumentFormat.OpenXml.CustomProperties.CustomDocumentProperty)()
                        Dim v As String = p.InnerText
                        Dim n As Double
                        doc.CustomDocumentProperties.Add(p.Name.Value, False, If(p.VTInt32 IsNot Nothing OrElse p.VTDouble IsNot Nothing, Microsoft.Office.Core.MsoDocProperties.msoPropertyTypeNumber, Microsoft.Office.Core.MsoDocProperties.msoPropertyTypeString), If(p.VTInt32 IsNot Nothing, CObj(CInt(v)), If(p.VTDouble IsNot Nothing AndAlso Double.TryParse(v, n), CObj(n), CObj(v))))
                    Next
                End If
                doc.HasVBProject = pkg.MainDocumentPart.VbaProjectPart IsNot Nothing
            End Using
        End Sub

        Private Shared Sub ReadSetup(ByVal sp As W.SectionProperties, ByVal ps As PageSetup)
            Dim size As W.PageSize = sp.GetFirstChild(Of W.PageSize)()
            If size IsNot Nothing Then
                If size.Width IsNot Nothing Then ps.PageWidth = size.Width.Value / 20.0!
                If size.Height IsNot Nothing Then ps.PageHeight = size.Height.Value / 20.0!
                If size.Orient IsNot Nothing AndAlso size.Orient.Value = W.PageOrientationValues.Landscape Then ps.Orientation = WdOrientation.wdOrientLandscape
            End If
            Dim mar As W.PageMargin = sp.GetFirstChild(Of W.PageMargin)()
            If mar IsNot Nothing Then
                If mar.Top IsNot Nothing Then ps.TopMargin = mar.Top.Value / 20.0!
                If mar.Bottom IsNot Nothing Then ps.BottomMargin = mar.Bottom.Value / 20.0!
                If mar.Left IsNot Nothing Then ps.LeftMargin = mar.Left.Value / 20.0!
                If mar.Right IsNot Nothing Then ps.RightMargin = mar.Right.Value / 20.0!
                If mar.Header IsNot Nothing Then ps.HeaderDistance = mar.Header.Value / 20.0!
                If mar.Footer IsNot Nothing Then ps.FooterDistance = mar.Footer.Value / 20.0!
            End If
            Dim kind As W.SectionType = sp.GetFirstChild(Of W.SectionType)()
            If kind IsNot Nothing AndAlso kind.Val IsNot Nothing AndAlso kind.Val.Value = W.SectionMarkValues.Continuous Then ps.SectionStart = WdSectionStart.wdSectionContinuous
        End Sub

        Private Class Reader
            Private ReadOnly doc As Document
            Private ReadOnly pkg As WordprocessingDocument
            Private ReadOnly s As Story
            Private ReadOnly openMarks As New Dictionary(Of String, KeyValuePair(Of String, Integer))
            Private ReadOnly styleNames As New Dictionary(Of String, String)

            Friend Sub New(ByVal d As Document, ByVal p As WordprocessingDocument)
                doc = d
                pkg = p
                s = d.MainStory
                If p.MainDocumentPart.StyleDefinitionsPart IsNot Nothing Then
                    For Each st As W.Style In p.MainDocumentPart.StyleDefinitionsPart.Styles.Elements(Of W.Style)()
                        If st.StyleId IsNot Nothing AndAlso st.StyleName IsNot Nothing Then styleNames(st.StyleId.Value) = st.StyleName.Val.Value
                    Next
                End If
            End Sub

            Friend Sub Append(ByVal text As String, ByVal fmt As Props)
                Dim a As Integer = s.Length
                s.Text.Append(text)
                For i As Integer = 1 To text.Length
                    s.Fmt.Add(fmt)
                Next
            End Sub

            Friend Sub Block(ByVal parent As OpenXmlElement)
                For Each e As OpenXmlElement In parent.ChildElements
                    If TypeOf e Is W.Paragraph Then
                        Para(CType(e, W.Paragraph))
                    ElseIf TypeOf e Is W.Table Then
                        Table(CType(e, W.Table))
                    ElseIf TypeOf e Is W.SdtBlock Then
                        Dim content As W.SdtContentBlock = CType(e, W.SdtBlock).SdtContentBlock
                        If content IsNot Nothing Then Block(content)
                    ElseIf TypeOf e Is W.BookmarkStart OrElse TypeOf e Is W.BookmarkEnd Then
                        Mark(e)
                    End If
                Next
            End Sub

            Private Sub Table(ByVal t As W.Table)
                Dim start As Integer = s.Length
                For Each tr As W.TableRow In t.Elements(Of W.TableRow)()
                    For Each tc As W.TableCell In tr.Elements(Of W.TableCell)()
                        Dim cellStart As Integer = s.Length
                        Block(tc)
                        ' The cell's last paragraph mark becomes its end mark.
                        If s.Length > cellStart AndAlso s.Text(s.Length - 1) = vbCr Then
                            Append(ChrW(7), s.Fmt(s.Length - 1).CharOnly())
                        Else
                            Append(vbCr & ChrW(7), Props.Empty)
                        End If
                    Next
                    Append(vbCr, Props.Empty)
                    Append(ChrW(7), Props.Empty.WithV("X.RowEnd", True))
                Next
                doc.TableList.Add(New Table(doc, New Range(s, start, s.Length)))
            End Sub

            Private Sub Mark(ByVal e As OpenXmlElement)
                If TypeOf e Is W.BookmarkStart Then
                    Dim b As W.BookmarkStart = CType(e, W.BookmarkStart)
                    If b.Name IsNot Nothing AndAlso b.Name.Value <> "_GoBack" Then openMarks(b.Id.Value) = New KeyValuePair(Of String, Integer)(b.Name.Value, s.Length)
                Else
                    Dim b As W.BookmarkEnd = CType(e, W.BookmarkEnd)
                    Dim opened As KeyValuePair(Of String, Integer) = Nothing
                    If b.Id IsNot Nothing AndAlso openMarks.TryGetValue(b.Id.Value, opened) Then
                        doc.BookmarkList(opened.Key) = New Range(s, opened.Value, s.Length)
                        openMarks.Remove(b.Id.Value)
                    End If
                End If
            End Sub

            Private Sub Para(ByVal p As W.Paragraph)
                Dim para As Props = Props.Empty
                Dim sect As W.SectionProperties = Nothing
                Dim ppr As W.ParagraphProperties = p.ParagraphProperties
                If ppr IsNot Nothing Then
                    If ppr.ParagraphStyleId IsNot Nothing Then
                        Dim id As String = ppr.ParagraphStyleId.Val.Value
                        Dim name As String = If(styleNames.ContainsKey(id), styleNames(id), id)
                        name = Style.LocalName(If(name.StartsWith("heading ", StringComparison.OrdinalIgnoreCase), "Heading " & name.Substring(8), If(id.StartsWith("Heading") AndAlso id.Length = 8, "Heading " & id.Substring(7), name)))
                        If Not doc.Styles.Any(Function(x) String.Equals(x.NameLocal, name, StringComparison.OrdinalIgnoreCase)) Then doc.Styles.Add(name)
                        para = para.WithV("P.Style", doc.Styles(name).NameLocal)
                    End If
                    If ppr.Justification IsNot Nothing Then para = para.WithV("P.Alignment", AlignOf(ppr.Justification.Val.Value))
                    If ppr.OutlineLevel IsNot Nothing Then para = para.WithV("P.OutlineLevel", CType(ppr.OutlineLevel.Val.Value + 1, WdOutlineLevel))
                    If ppr.Indentation IsNot Nothing Then
                        If ppr.Indentation.Left IsNot Nothing Then para = para.WithV("P.LeftIndent", CSng(Val(ppr.Indentation.Left.Value) / 20))
                        If ppr.Indentation.Right IsNot Nothing Then para = para.WithV("P.RightIndent", CSng(Val(ppr.Indentation.Right.Value) / 20))
                        If ppr.Indentation.FirstLine IsNot Nothing Then para = para.WithV("P.FirstLineIndent", CSng(Val(ppr.Indentation.FirstLine.Value) / 20))
                        If ppr.Indentation.Hanging IsNot Nothing Then para = para.WithV("P.FirstLineIndent", -CSng(Val(ppr.Indentation.Hanging.Value) / 20))
                    End If
                    If ppr.SpacingBetweenLines IsNot Nothing Then
                        Dim sp As W.SpacingBetweenLines = ppr.SpacingBetweenLines
                        If sp.Before IsNot Nothing Then para = para.WithV("P.SpaceBefore", CSng(Val(sp.Before.Value) / 20))
                        If sp.After IsNot Nothing Then para = para.WithV("P.SpaceAfter", CSng(Val(sp.After.Value) / 20))
                        If sp.Line IsNot Nothing Then
                            Dim rule As WdLineSpacing = WdLineSpacing.wdLineSpaceMultiple
                            If sp.LineRule IsNot Nothing AndAlso sp.LineRule.Value = W.LineSpacingRuleValues.Exact Then rule = WdLineSpacing.wdLineSpaceExactly
                            If sp.LineRule IsNot Nothing AndAlso sp.LineRule.Value = W.LineSpacingRuleValues.AtLeast Then rule = WdLineSpacing.wdLineSpaceAtLeast
                            para = para.WithV("P.LineSpacingRule", rule).WithV("P.LineSpacing", If(rule = WdLineSpacing.wdLineSpaceMultiple, CSng(Val(sp.Line.Value) / 240 * 12), CSng(Val(sp.Line.Value) / 20)))
                        End If
                    End If
                    ' Every numbered or bulleted paragraph gets the fixed list string "1." here,
                    ' whatever its level, number format or place in the list. Word computes each
                    ' item's own number or bullet.
                    If ppr.NumberingProperties IsNot Nothing Then para = para.WithV("P.ListString", "1.")
                    sect = ppr.SectionProperties
                End If
                Inline(p, Nothing)
                Append(vbCr, para)
                If sect IsNot Nothing Then
                    Dim setup As New SectionSetup(doc)
                    ReadSetup(sect, setup.PageSetup)
                    Dim kind As WdBreakType = If(setup.PageSetup.SectionStart = WdSectionStart.wdSectionContinuous, WdBreakType.wdSectionBreakContinuous, WdBreakType.wdSectionBreakNextPage)
                    Append(ChrW(12), Props.Empty.WithV("X.Break", kind).WithV("X.Section", setup))
                    Append(vbCr, para)
                End If
            End Sub

            Private Shared Function AlignOf(ByVal j As W.JustificationValues) As WdParagraphAlignment
                Select Case j
                    Case W.JustificationValues.Center : Return WdParagraphAlignment.wdAlignParagraphCenter
                    Case W.JustificationValues.Right, W.JustificationValues.End : Return WdParagraphAlignment.wdAlignParagraphRight
                    Case W.JustificationValues.Both : Return WdParagraphAlignment.wdAlignParagraphJustify
                    Case W.JustificationValues.Distribute : Return WdParagraphAlignment.wdAlignParagraphDistribute
                    Case Else : Return WdParagraphAlignment.wdAlignParagraphLeft
                End Select
            End Function

            ''' <summary>Runs, hyperlinks, bookmarks, fields' results and inline pictures of a paragraph.</summary>
            Private Sub Inline(ByVal parent As OpenXmlElement, ByVal link As Hyperlink)
                For Each e As OpenXmlElement In parent.ChildElements
                    If TypeOf e Is W.Run Then
                        Run(CType(e, W.Run))
                    ElseIf TypeOf e Is W.Hyperlink Then
                        Dim h As W.Hyperlink = CType(e, W.Hyperlink)
                        Dim start As Integer = s.Length
                        Inline(h, Nothing)
                        Dim address As String = ""
                        If h.Id IsNot Nothing Then
                            Dim rel As HyperlinkRelationship = pkg.MainDocumentPart.HyperlinkRelationships.FirstOrDefault(Function(x) x.Id = h.Id.Value)
                            If rel IsNot Nothing Then address = rel.Uri.OriginalString
                        End If
                        doc.HyperlinkList.Add(New Hyperlink(doc, New Range(s, start, s.Length)) With {.Address = address, .SubAddress = If(h.Anchor Is Nothing, "", h.Anchor.Value)})
                    ElseIf TypeOf e Is W.BookmarkStart OrElse TypeOf e Is W.BookmarkEnd Then
                        Mark(e)
                    ElseIf TypeOf e Is W.SimpleField OrElse TypeOf e Is W.SdtRun OrElse TypeOf e Is W.SdtContentRun OrElse TypeOf e Is W.InsertedRun Then
                        Inline(e, Nothing)
                    End If
                Next
            End Sub

            Private Sub Run(ByVal r As W.Run)
                Dim f As Props = RunProps(r.RunProperties)
                For Each c As OpenXmlElement In r.ChildElements
                    If TypeOf c Is W.Text Then
                        Append(c.InnerText, f)
                    ElseIf TypeOf c Is W.TabChar Then
                        Append(vbTab, f)
                    ElseIf TypeOf c Is W.Break Then
                        Dim br As W.Break = CType(c, W.Break)
                        Append(If(br.Type IsNot Nothing AndAlso br.Type.Value = W.BreakValues.Page, ChrW(12), If(br.Type IsNot Nothing AndAlso br.Type.Value = W.BreakValues.Column, ChrW(14), ChrW(11))), f)
                    ElseIf TypeOf c Is W.CarriageReturn Then
                        Append(ChrW(11), f)
                    ElseIf TypeOf c Is W.NoBreakHyphen Then
                        Append(ChrW(30), f)
                    ElseIf TypeOf c Is W.SoftHyphen Then
                        Append(ChrW(31), f)
                    ElseIf TypeOf c Is W.SymbolChar Then
                        Dim sym As W.SymbolChar = CType(c, W.SymbolChar)
                        Append(ChrW(Convert.ToInt32(sym.Char.Value, 16) And &HFFFF), If(sym.Font Is Nothing, f, f.WithV("F.Name", sym.Font.Value)))
                    ElseIf TypeOf c Is W.Drawing Then
                        Picture(CType(c, W.Drawing), f)
                    End If
                Next
            End Sub

            Private Sub Picture(ByVal d As W.Drawing, ByVal f As Props)
                Dim inl As DocumentFormat.OpenXml.Drawing.Wordprocessing.Inline = d.Inline
                ' An anchored (floating) drawing has no Inline element, so it is dropped here and
                ' only inline pictures become InlineShapes. Word keeps floating pictures as
                ' Shapes.
                If inl Is Nothing Then Return
                Dim w As Single = 100, h As Single = 100
                If inl.Extent IsNot Nothing Then
                    w = inl.Extent.Cx.Value / 12700.0!
                    h = inl.Extent.Cy.Value / 12700.0!
                End If
                Dim shape As New InlineShape(s, WdInlineShapeType.wdInlineShapePicture, w, h)
                Dim blip As DocumentFormat.OpenXml.Drawing.Blip = inl.Descendants(Of DocumentFormat.OpenXml.Drawing.Blip)().FirstOrDefault()
                If blip IsNot Nothing AndAlso blip.Embed IsNot Nothing Then
                    Dim part As ImagePart = TryCast(pkg.MainDocumentPart.GetPartById(blip.Embed.Value), ImagePart)
                    If part IsNot Nothing Then
                        Using st As Stream = part.GetStream(), ms As New MemoryStream()
                            st.CopyTo(ms)
                            shape.Data = ms.ToArray()
                        End Using
                    End If
                End If
                Append(ChrW(1), f.WithV("X.Shape", shape))
            End Sub

            Private Shared Function RunProps(ByVal rp As W.RunProperties) As Props
                Dim f As Props = Props.Empty
                If rp Is Nothing Then Return f
                If rp.Bold IsNot Nothing Then f = f.WithV("F.Bold", If(rp.Bold.Val Is Nothing OrElse rp.Bold.Val.Value, -1, 0))
                If rp.Italic IsNot Nothing Then f = f.WithV("F.Italic", If(rp.Italic.Val Is Nothing OrElse rp.Italic.Val.Value, -1, 0))
                If rp.Vanish IsNot Nothing Then f = f.WithV("F.Hidden", -1)
                If rp.Strike IsNot Nothing Then f = f.WithV("F.StrikeThrough", -1)
                ' Every underline kind other than none is read as single underline here. Word
                ' keeps the kind, such as double or dotted.
                If rp.Underline IsNot Nothing AndAlso rp.Underline.Val IsNot Nothing AndAlso rp.Underline.Val.Value <> W.UnderlineValues.None Then f = f.WithV("F.Underline", WdUnderline.wdUnderlineSingle)
                If rp.FontSize IsNot Nothing Then f = f.WithV("F.Size", CSng(Val(rp.FontSize.Val.Value) / 2))
                If rp.RunFonts IsNot Nothing Then
                    If rp.RunFonts.Ascii IsNot Nothing Then f = f.WithV("F.Name", rp.RunFonts.Ascii.Value)
                    If rp.RunFonts.EastAsia IsNot Nothing Then f = f.WithV("F.NameFarEast", rp.RunFonts.EastAsia.Value)
                End If
                If rp.Color IsNot Nothing AndAlso rp.Color.Val IsNot Nothing AndAlso rp.Color.Val.Value <> "auto" Then
                    Dim rgb As Integer = Convert.ToInt32(rp.Color.Val.Value, 16)
                    f = f.WithV("F.Color", CType(((rgb And &HFF) << 16) Or (rgb And &HFF00) Or ((rgb >> 16) And &HFF), WdColor))
                End If
                If rp.VerticalTextAlignment IsNot Nothing Then
                    If rp.VerticalTextAlignment.Val.Value = W.VerticalPositionValues.Superscript Then f = f.WithV("F.Superscript", -1)
                    If rp.VerticalTextAlignment.Val.Value = W.VerticalPositionValues.Subscript Then f = f.WithV("F.Subscript", -1)
                End If
                Return f
            End Function
        End Class
#End Region

#Region "Write"
        Friend Shared Sub Write(ByVal doc As Document, ByVal path As String, ByVal fmt As WdSaveFormat, Optional ByVal enc As System.Text.Encoding = Nothing)
            Dim dir As String = IO.Path.GetDirectoryName(path)
            ' The stub throws a DirectoryNotFoundException for a missing folder, while Word's
            ' SaveAs reports such a failure as a COMException.
            If dir <> "" AndAlso Not Directory.Exists(dir) Then Throw New DirectoryNotFoundException("Word cannot save to " & dir)
            If IsText(fmt) Then
                If enc Is Nothing Then enc = If(fmt = WdSaveFormat.wdFormatUnicodeText, System.Text.Encoding.Unicode, System.Text.Encoding.Default)
                File.WriteAllText(path, PlainText(doc), enc)
                Return
            End If
            If fmt = WdSaveFormat.wdFormatRTF Then
                Dim sb As New System.Text.StringBuilder("{\rtf1\ansi\deff0 ")
                For Each c As Char In doc.Content.Text
                    If c = vbCr Then
                        sb.Append("\par ")
                    ElseIf AscW(c) > 127 OrElse c = "\"c OrElse c = "{"c OrElse c = "}"c Then
                        sb.Append("\u" & CShort(AscW(c) - If(AscW(c) > 32767, 65536, 0)).ToString() & "?")
                    ElseIf AscW(c) >= 32 OrElse c = vbTab Then
                        sb.Append(c)
                    End If
                Next
                File.WriteAllText(path, sb.Append("}").ToString(), System.Text.Encoding.ASCII)
                Return
            End If
            ' wdFormatDocument and wdFormatTemplate (.doc and .dot) are saved as Open XML packages
            ' in this stub, whereas Word writes them in its binary Word 97-2003 format.
            Dim kind As WordprocessingDocumentType = WordprocessingDocumentType.Document
            Select Case fmt
                ' No VBA project part is ever added, so a macro-enabled save carries no macros
                ' even when the document was read with a project. Word saves the project into
                ' .docm and .dotm files.
                Case WdSaveFormat.wdFormatXMLDocumentMacroEnabled : kind = WordprocessingDocumentType.MacroEnabledDocument
                Case WdSaveFormat.wdFormatXMLTemplate, WdSaveFormat.wdFormatTemplate : kind = WordprocessingDocumentType.Template
                Case WdSaveFormat.wdFormatXMLTemplateMacroEnabled : kind = WordprocessingDocumentType.MacroEnabledTemplate
            End Select
            Using ms As New MemoryStream()
                Using pkg As WordprocessingDocument = WordprocessingDocument.Create(ms, kind)
                    Dim main As MainDocumentPart = pkg.AddMainDocumentPart()
                    Dim wr As New Writer(doc, main)
                    main.Document = New W.Document(wr.Body())
                    Dim styles As StyleDefinitionsPart = main.AddNewPart(Of StyleDefinitionsPart)()
                    ' Each style is written with just a name, an id and the paragraph type, with
                    ' no formatting or base style, so character or table styles also come out as
                    ' paragraph styles. Word writes each style's full definition.
                    styles.Styles = New W.Styles(doc.Styles.Select(Function(st) New W.Style(New W.StyleName With {.Val = EnglishName(st.NameLocal)}) With {.StyleId = StyleId(st.NameLocal), .Type = W.StyleValues.Paragraph}))
                    Dim ext As ExtendedFilePropertiesPart = pkg.AddExtendedFilePropertiesPart()
                    ext.Properties = New DocumentFormat.OpenXml.ExtendedProperties.Properties(
                        New DocumentFormat.OpenXml.ExtendedProperties.Application("Microsoft Office Word"),
                        New DocumentFormat.OpenXml.ExtendedProperties.Pages(CStr(doc.Content.Information(WdInformation.wdNumberOfPagesInDocument))),
                        New DocumentFormat.OpenXml.ExtendedProperties.Words(CStr(doc.ComputeStatistics(0))),
                        New DocumentFormat.OpenXml.ExtendedProperties.Characters(CStr(doc.ComputeStatistics(3))),
                        New DocumentFormat.OpenXml.ExtendedProperties.Paragraphs(CStr(doc.Paragraphs.Count)))
                    If doc.CustomDocumentProperties.Count > 0 Then
                        Dim cust As CustomFilePropertiesPart = pkg.AddCustomFilePropertiesPart()
                        Dim props As New DocumentFormat.OpenXml.CustomProperties.Properties()
                        Dim pid As Integer = 2
                        For Each p As Microsoft.Office.Core.DocumentProperty In doc.CustomDocumentProperties
                            Dim cp As New DocumentFormat.OpenXml.CustomProperties.CustomDocumentProperty With {.Name = p.Name, .FormatId = "{D5CDD505-2E9C-101B-9397-08002B2CF9AE}", .PropertyId = pid}
                            If TypeOf p.Value Is Integer OrElse TypeOf p.Value Is Short OrElse TypeOf p.Value Is Long Then
                                cp.VTInt32 = New DocumentFormat.OpenXml.VariantTypes.VTInt32(CStr(p.Value))
                            ElseIf TypeOf p.Value Is Double OrElse TypeOf p.Value Is Single OrElse TypeOf p.Value Is Decimal Then
                                cp.VTDouble = New DocumentFormat.OpenXml.VariantTypes.VTDouble(CDbl(p.Value).ToString(Globalization.CultureInfo.InvariantCulture))
                            Else
                                cp.VTLPWSTR = New DocumentFormat.OpenXml.VariantTypes.VTLPWSTR(CStr(p.Value))
                            End If
                            props.AppendChild(cp)
                            pid += 1
                        Next
                        cust.Properties = props
                    End If
                End Using
                File.WriteAllBytes(path, ms.ToArray())
            End Using
        End Sub

        Friend Shared Function PlainText(ByVal doc As Document) As String
            Dim t As String = doc.Content.Text
            If t.EndsWith(vbCr) Then t = t.Substring(0, t.Length - 1)
            Return t.Replace(vbCr & ChrW(7), vbTab).Replace(ChrW(7), "").Replace(vbCr, vbCrLf).Replace(ChrW(11), vbCrLf).Replace(ChrW(12), vbCrLf).Replace(ChrW(1), "")
        End Function

        Private Shared Function StyleId(ByVal local As String) As String
            Return EnglishName(local).Replace(" ", "")
        End Function

        Private Shared Function EnglishName(ByVal local As String) As String
            If local = "正文" Then Return "Normal"
            If local = "标题" Then Return "Title"
            If local.StartsWith("标题 ") Then Return "heading " & local.Substring(3)
            Return local
        End Function

        Private Class Writer
            Private ReadOnly doc As Document
            Private ReadOnly main As MainDocumentPart
            Private ReadOnly s As Story
            Private bookmarkId As Integer
            Private ReadOnly bookmarkIds As New Dictionary(Of String, Integer)

            Friend Sub New(ByVal d As Document, ByVal m As MainDocumentPart)
                doc = d
                main = m
                s = d.MainStory
            End Sub

            Friend Function Body() As W.Body
                Dim b As New W.Body()
                Dim tables As List(Of Table) = doc.Tables.ToList()
                Dim p As Integer = 0
                While p < s.Length
                    Dim t As Table = tables.FirstOrDefault(Function(x) x.Range.Start = p)
                    If t IsNot Nothing AndAlso t.Range.End > p Then
                        b.AppendChild(TableXml(t))
                        p = t.Range.End
                        Continue While
                    End If
                    Dim e As Integer = s.ParaEnd(p)
                    For Each x As OpenXmlElement In Paragraphs(p, e)
                        b.AppendChild(x)
                    Next
                    p = e
                End While
                b.AppendChild(Setup(doc.LastSetup.PageSetup))
                Return b
            End Function

            Private Function TableXml(ByVal t As Table) As W.Table
                ' Every table is written with single borders of size 4 on all edges and inside
                ' lines, whatever borders it had. Word writes the table's own borders.
                Dim tbl As New W.Table(New W.TableProperties(New W.TableBorders(New W.TopBorder With {.Val = W.BorderValues.Single, .Size = 4}, New W.LeftBorder With {.Val = W.BorderValues.Single, .Size = 4}, New W.BottomBorder With {.Val = W.BorderValues.Single, .Size = 4}, New W.RightBorder With {.Val = W.BorderValues.Single, .Size = 4}, New W.InsideHorizontalBorder With {.Val = W.BorderValues.Single, .Size = 4}, New W.InsideVerticalBorder With {.Val = W.BorderValues.Single, .Size = 4})))
                For Each row As List(Of Cell) In t.Grid()
                    Dim tr As New W.TableRow()
                    For Each c As Cell In row
                        Dim tc As New W.TableCell(New W.TableCellProperties(New W.TableCellWidth With {.Width = CStr(CInt(c.Width * 20)), .Type = W.TableWidthUnitValues.Dxa}))
                        Dim a As Integer = c.Range.Start, e As Integer = c.Range.End - 1
                        Dim q As Integer = a
                        Do
                            Dim pe As Integer = System.Math.Min(s.ParaEnd(q), e)
                            For Each x As OpenXmlElement In Paragraphs(q, pe)
                                tc.AppendChild(x)
                            Next
                            q = pe
                        Loop While q < e
                        tr.AppendChild(tc)
                    Next
                    tbl.AppendChild(tr)
                Next
                Return tbl
            End Function

            Private Shared Function Setup(ByVal ps As PageSetup) As W.SectionProperties
                ' Only page size, margins and a continuous start are written. Orientation, columns
                ' and header or footer references are left out, so Orientation is not restored
                ' when the file is read again, though width and height keep their values. Word
                ' writes all of these.
                Dim sp As New W.SectionProperties(
                    New W.PageSize With {.Width = CUInt(ps.PageWidth * 20), .Height = CUInt(ps.PageHeight * 20)},
                    New W.PageMargin With {.Top = CInt(ps.TopMargin * 20), .Bottom = CInt(ps.BottomMargin * 20), .Left = CUInt(ps.LeftMargin * 20), .Right = CUInt(ps.RightMargin * 20), .Header = CUInt(ps.HeaderDistance * 20), .Footer = CUInt(ps.FooterDistance * 20)})
                If ps.SectionStart = WdSectionStart.wdSectionContinuous Then sp.PrependChild(New W.SectionType With {.Val = W.SectionMarkValues.Continuous})
                Return sp
            End Function

            ''' <summary>The paragraph [a, e) (ending in its mark, or in a section break) as Open XML.</summary>
            Private Function Paragraphs(ByVal a As Integer, ByVal e As Integer) As List(Of OpenXmlElement)
                Dim result As New List(Of OpenXmlElement)
                Dim para As New W.Paragraph()
                Dim markAt As Integer = If(e > a AndAlso s.Text(e - 1) = vbCr, e - 1, e)
                para.AppendChild(ParaProps(If(markAt < s.Length, s.Fmt(System.Math.Min(markAt, s.Length - 1)), Props.Empty)))
                Dim i As Integer = a
                While i < markAt
                    Dim c As Char = s.Text(i)
                    Dim sect As SectionSetup = TryCast(s.Fmt(i).GetV("X.Section"), SectionSetup)
                    If c = ChrW(12) AndAlso sect IsNot Nothing Then
                        ' A section break ends the paragraph holding the section's setup.
                        para.ParagraphProperties.AppendChild(Setup(sect.PageSetup))
                        result.Add(para)
                        para = New W.Paragraph()
                        para.AppendChild(ParaProps(If(markAt < s.Length, s.Fmt(markAt), Props.Empty)))
                        i += 1
                        If i < markAt AndAlso s.Text(i) = vbCr Then i += 1
                        Continue While
                    End If
                    Dim link As Hyperlink = doc.HyperlinkList.FirstOrDefault(Function(h) h.Range.Start = i AndAlso h.Range.End > i)
                    For Each kv As KeyValuePair(Of String, Range) In doc.BookmarkList.Where(Function(x) x.Value.Start = i)
                        bookmarkId += 1
                        bookmarkIds(kv.Key) = bookmarkId
                        para.AppendChild(New W.BookmarkStart With {.Name = kv.Key, .Id = CStr(bookmarkId)})
                        If kv.Value.End = i Then para.AppendChild(New W.BookmarkEnd With {.Id = CStr(bookmarkId)})
                    Next
                    If link IsNot Nothing Then
                        Dim xl As New W.Hyperlink()
                        If link.Address <> "" Then
                            Dim rel As HyperlinkRelationship = main.AddHyperlinkRelationship(New Uri(link.Address, UriKind.RelativeOrAbsolute), True)
                            xl.Id = rel.Id
                        End If
                        If link.SubAddress <> "" Then xl.Anchor = link.SubAddress
                        Dim stop2 As Integer = System.Math.Min(link.Range.End, markAt)
                        While i < stop2
                            i = AddRun(xl, i, stop2)
                        End While
                        para.AppendChild(xl)
                    Else
                        Dim stopAt As Integer = markAt
                        Dim nextLink As Hyperlink = doc.HyperlinkList.Where(Function(h) h.Range.Start > i AndAlso h.Range.Start < markAt).OrderBy(Function(h) h.Range.Start).FirstOrDefault()
                        If nextLink IsNot Nothing Then stopAt = nextLink.Range.Start
                        Dim nextMark As Integer = doc.BookmarkList.Values.SelectMany(Function(r) {r.Start, r.End}).Where(Function(x) x > i AndAlso x < stopAt).DefaultIfEmpty(stopAt).Min()
                        Dim nextBreak As Integer = Enumerable.Range(i, nextMark - i).Where(Function(x) s.Text(x) = ChrW(12) AndAlso s.Fmt(x).GetV("X.Section") IsNot Nothing).DefaultIfEmpty(nextMark).Min()
                        If nextBreak = i Then Continue While
                        i = AddRun(para, i, nextBreak)
                    End If
                    For Each kv As KeyValuePair(Of String, Range) In doc.BookmarkList.Where(Function(x) x.Value.End = i AndAlso x.Value.Start < i)
                        If bookmarkIds.ContainsKey(kv.Key) Then para.AppendChild(New W.BookmarkEnd With {.Id = CStr(bookmarkIds(kv.Key))})
                    Next
                End While
                result.Add(para)
                Return result
            End Function

            Private Shared Function ParaProps(ByVal p As Props) As W.ParagraphProperties
                Dim ppr As New W.ParagraphProperties()
                Dim twips As Func(Of String, String) = Function(key) CStr(CInt(CSng(p.GetV(key)) * 20))
                Dim styleName As String = CStr(p.GetV("P.Style"))
                If styleName IsNot Nothing Then ppr.ParagraphStyleId = New W.ParagraphStyleId With {.Val = StyleId(styleName)}
                Dim align As Object = p.GetV("P.Alignment")
                If align IsNot Nothing Then
                    Dim j As W.JustificationValues = W.JustificationValues.Both
                    Select Case CType(align, WdParagraphAlignment)
                        Case WdParagraphAlignment.wdAlignParagraphLeft : j = W.JustificationValues.Left
                        Case WdParagraphAlignment.wdAlignParagraphCenter : j = W.JustificationValues.Center
                        Case WdParagraphAlignment.wdAlignParagraphRight : j = W.JustificationValues.Right
                        Case WdParagraphAlignment.wdAlignParagraphDistribute : j = W.JustificationValues.Distribute
                    End Select
                    ppr.Justification = New W.Justification With {.Val = j}
                End If
                If p.Has("P.SpaceBefore") OrElse p.Has("P.SpaceAfter") OrElse p.Has("P.LineSpacing") Then
                    Dim sp As New W.SpacingBetweenLines()
                    If p.Has("P.SpaceBefore") Then sp.Before = twips("P.SpaceBefore")
                    If p.Has("P.SpaceAfter") Then sp.After = twips("P.SpaceAfter")
                    If p.Has("P.LineSpacing") Then
                        Dim rule As WdLineSpacing = If(p.Has("P.LineSpacingRule"), CType(p.GetV("P.LineSpacingRule"), WdLineSpacing), WdLineSpacing.wdLineSpaceExactly)
                        Select Case rule
                            Case WdLineSpacing.wdLineSpaceAtLeast
                                sp.Line = twips("P.LineSpacing") : sp.LineRule = W.LineSpacingRuleValues.AtLeast
                            Case WdLineSpacing.wdLineSpaceExactly
                                sp.Line = twips("P.LineSpacing") : sp.LineRule = W.LineSpacingRuleValues.Exact
                            Case Else
                                sp.Line = CStr(CInt(CSng(p.GetV("P.LineSpacing")) / 12 * 240)) : sp.LineRule = W.LineSpacingRuleValues.Auto
                        End Select
                    End If
                    ppr.SpacingBetweenLines = sp
                End If
                If p.Has("P.LeftIndent") OrElse p.Has("P.RightIndent") OrElse p.Has("P.FirstLineIndent") Then
                    Dim ind As New W.Indentation()
                    If p.Has("P.LeftIndent") Then ind.Left = twips("P.LeftIndent")
                    If p.Has("P.RightIndent") Then ind.Right = twips("P.RightIndent")
                    If p.Has("P.FirstLineIndent") Then
                        Dim fl As Single = CSng(p.GetV("P.FirstLineIndent"))
                        If fl >= 0 Then ind.FirstLine = CStr(CInt(fl * 20)) Else ind.Hanging = CStr(CInt(-fl * 20))
                    End If
                    ppr.Indentation = ind
                End If
                If p.Has("P.OutlineLevel") Then
                    Dim lvl As Integer = CInt(p.GetV("P.OutlineLevel"))
                    If lvl >= 1 AndAlso lvl <= 9 Then ppr.OutlineLevel = New W.OutlineLevel With {.Val = lvl - 1}
                End If
                Return ppr
            End Function

            ''' <summary>Adds one run of equal format from i (not past stopAt); returns where it ended.</summary>
            Private Function AddRun(ByVal parent As OpenXmlElement, ByVal i As Integer, ByVal stopAt As Integer) As Integer
                Dim f As Props = s.Fmt(i)
                If s.Text(i) = ChrW(1) AndAlso f.GetV("X.Shape") IsNot Nothing Then
                    Dim pic As OpenXmlElement = PictureRun(CType(f.GetV("X.Shape"), InlineShape))
                    If pic IsNot Nothing Then parent.AppendChild(pic)
                    Return i + 1
                End If
                Dim j As Integer = i
                Dim cf As Props = f.CharOnly()
                While j < stopAt AndAlso s.Fmt(j).CharOnly() Is cf AndAlso s.Text(j) <> ChrW(1) AndAlso Not (s.Text(j) = ChrW(12) AndAlso s.Fmt(j).GetV("X.Section") IsNot Nothing)
                    j += 1
                End While
                If j = i Then j = i + 1
                Dim run As New W.Run()
                Dim rp As W.RunProperties = RunProps(cf)
                If rp.HasChildren Then run.AppendChild(rp)
                Dim buf As New System.Text.StringBuilder
                Dim flush As Action = Sub()
                                          If buf.Length > 0 Then run.AppendChild(New W.Text(buf.ToString()) With {.Space = SpaceProcessingModeValues.Preserve}) : buf.Clear()
                                      End Sub
                For k As Integer = i To j - 1
                    Dim c As Char = s.Text(k)
                    Select Case c
                        Case vbTab(0) : flush() : run.AppendChild(New W.TabChar())
                        Case ChrW(11) : flush() : run.AppendChild(New W.Break())
                        Case ChrW(12) : flush() : run.AppendChild(New W.Break With {.Type = W.BreakValues.Page})
                        Case ChrW(14) : flush() : run.AppendChild(New W.Break With {.Type = W.BreakValues.Column})
                        Case ChrW(30) : flush() : run.AppendChild(New W.NoBreakHyphen())
                        Case ChrW(31) : flush() : run.AppendChild(New W.SoftHyphen())
                        Case ChrW(7), vbCr(0)
                        Case Else
                            If AscW(c) >= 32 OrElse c = vbTab(0) Then buf.Append(c)
                    End Select
                Next
                flush()
                parent.AppendChild(run)
                Return j
            End Function

            Private Shared Function RunProps(ByVal f As Props) As W.RunProperties
                Dim rp As New W.RunProperties()
                Dim name As Object = f.GetV("F.Name"), far As Object = f.GetV("F.NameFarEast")
                If name IsNot Nothing OrElse far IsNot Nothing Then rp.AppendChild(New W.RunFonts With {.Ascii = CStr(If(f.GetV("F.NameAscii"), name)), .HighAnsi = CStr(name), .EastAsia = CStr(far)})
                If CInt(If(f.GetV("F.Bold"), 0)) <> 0 Then rp.AppendChild(New W.Bold())
                If CInt(If(f.GetV("F.Italic"), 0)) <> 0 Then rp.AppendChild(New W.Italic())
                If CInt(If(f.GetV("F.StrikeThrough"), 0)) <> 0 Then rp.AppendChild(New W.Strike())
                If CInt(If(f.GetV("F.Hidden"), 0)) <> 0 Then rp.AppendChild(New W.Vanish())
                If f.Has("F.Color") AndAlso CInt(f.GetV("F.Color")) <> WdColor.wdColorAutomatic Then
                    Dim bgr As Integer = CInt(f.GetV("F.Color"))
                    rp.AppendChild(New W.Color With {.Val = ((bgr And &HFF) << 16 Or (bgr And &HFF00) Or (bgr >> 16 And &HFF)).ToString("X6")})
                End If
                If f.Has("F.Size") Then rp.AppendChild(New W.FontSize With {.Val = CStr(CInt(CSng(f.GetV("F.Size")) * 2))})
                If CInt(If(f.GetV("F.Underline"), 0)) <> 0 Then rp.AppendChild(New W.Underline With {.Val = W.UnderlineValues.Single})
                If CInt(If(f.GetV("F.Superscript"), 0)) <> 0 Then rp.AppendChild(New W.VerticalTextAlignment With {.Val = W.VerticalPositionValues.Superscript})
                If CInt(If(f.GetV("F.Subscript"), 0)) <> 0 Then rp.AppendChild(New W.VerticalTextAlignment With {.Val = W.VerticalPositionValues.Subscript})
                Return rp
            End Function

            ''' <summary>An inline picture with its image part; Nothing where it holds no image.</summary>
            Private Function PictureRun(ByVal shape As InlineShape) As OpenXmlElement
                If shape.Data Is Nothing Then Return Nothing
                ' Each picture's bytes go into a PNG part whatever image format they hold. Word
                ' stores an image under its own type, such as JPEG.
                Dim part As ImagePart = main.AddImagePart(ImagePartType.Png)
                Using ms As New MemoryStream(shape.Data)
                    part.FeedData(ms)
                End Using
                Dim id As String = main.GetIdOfPart(part)
                Dim cx As Long = CLng(shape.Width * 12700), cy As Long = CLng(shape.Height * 12700)
                Dim pic As New DocumentFormat.OpenXml.Drawing.Pictures.Picture(
                    New DocumentFormat.OpenXml.Drawing.Pictures.NonVisualPictureProperties(New DocumentFormat.OpenXml.Drawing.Pictures.NonVisualDrawingProperties With {.Id = 0UI, .Name = "picture"}, New DocumentFormat.OpenXml.Drawing.Pictures.NonVisualPictureDrawingProperties()),
                    New DocumentFormat.OpenXml.Drawing.Pictures.BlipFill(New DocumentFormat.OpenXml.Drawing.Blip With {.Embed = id}, New DocumentFormat.OpenXml.Drawing.Stretch(New DocumentFormat.OpenXml.Drawing.FillRectangle())),
                    New DocumentFormat.OpenXml.Drawing.Pictures.ShapeProperties(New DocumentFormat.OpenXml.Drawing.Transform2D(New DocumentFormat.OpenXml.Drawing.Offset With {.X = 0, .Y = 0}, New DocumentFormat.OpenXml.Drawing.Extents With {.Cx = cx, .Cy = cy}), New DocumentFormat.OpenXml.Drawing.PresetGeometry With {.Preset = DocumentFormat.OpenXml.Drawing.ShapeTypeValues.Rectangle}))
                Dim inline As New DocumentFormat.OpenXml.Drawing.Wordprocessing.Inline(
                    New DocumentFormat.OpenXml.Drawing.Wordprocessing.Extent With {.Cx = cx, .Cy = cy},
                    New DocumentFormat.OpenXml.Drawing.Wordprocessing.DocProperties With {.Id = CUInt(System.Math.Abs(id.GetHashCode()) Mod 100000 + 1), .Name = "picture"},
                    New DocumentFormat.OpenXml.Drawing.Graphic(New DocumentFormat.OpenXml.Drawing.GraphicData(pic) With {.Uri = "http://schemas.openxmlformats.org/drawingml/2006/picture"}))
                Return New W.Run(New W.Drawing(inline))
            End Function
        End Class
#End Region

    End Class

End Namespace
