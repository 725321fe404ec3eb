Imports Microsoft.Office.Interop
Public Class frmVOASetting

    Dim app As Word.Application = Globals.ThisAddIn.Application
    ''' <summary>
    ''' The replace (title) format and the restore format last confirmed in the Font dialog.
    ''' </summary>
    Dim fontvala, fontvalb As Word.Font

    ''' <summary>
    ''' Builds the form, then loads the saved paragraph indent so the spinner opens with the user's
    ''' last value.
    ''' </summary>
    Public Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' The indent is read from the parfmt key. The default 1.5 is used when the key exists but
        ' has no indentSize value; if the key itself is missing, Registry.GetValue returns Nothing
        ' and CSng turns that into 0. btnOK_Click stores the value as text, so "2.5" comes back
        ' here as 2.5.
        Me.nudIndent.Value = CSng(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\parfmt", "indentSize", 1.5))

    End Sub
    ''' <summary>
    ''' Copies public instance property values from _Source onto same-named properties of _Desc by
    ''' reflection. The loop walks the destination's properties, so a source property is copied only
    ''' if _Desc has a property with the same name.
    ''' </summary>
    Public Shared Sub SetEntityObjectPropertyValue(ByRef _Source As Object, ByRef _Desc As Object)
        Dim _Type As Type = _Desc.GetType()
        Dim _SType As Type = _Source.GetType()
        For Each _PropertyInfo As System.Reflection.PropertyInfo In _Type.GetProperties(System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.Public)
            Dim sPropertyInfo = _SType.GetProperty(_PropertyInfo.Name)
            ' A property is copied only when the source has it, its name is not EntityKey and its
            ' type's module reports the scope name "<In Memory Module>". Properties whose types come
            ' from any other module are left untouched. The last two conditions are both evaluated
            ' because the code uses And rather than AndAlso.
            If sPropertyInfo IsNot Nothing AndAlso (Not sPropertyInfo.Name = "EntityKey" And sPropertyInfo.PropertyType.Module.ScopeName = "<In Memory Module>") Then
                Try
                    ' A source value of Nothing is never copied, so the destination keeps whatever
                    ' it already held for that property.
                    If Not sPropertyInfo Is Nothing AndAlso sPropertyInfo.GetValue(_Source, Nothing) IsNot Nothing Then
                        ' If this SetValue fails, for example on a read-only property or a
                        ' mismatched type, the empty Catch drops that one property and the loop
                        ' moves on to the next.
                        _PropertyInfo.SetValue(_Desc, sPropertyInfo.GetValue(_Source, Nothing), Nothing)
                    End If
                Catch ex As Exception
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' The number in a dialog field's text, such as "1.5" in "1.5 磅"; "0" when there is none.
    ''' </summary>
    Private Shared Function ExtractNumber(ByVal strValue As String) As String
        Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(strValue, "-?\d+(\.\d+)?")
        Return If(m.Success, m.Value, "0")
    End Function

    ''' <summary>
    ''' Saves only the indent. The two font formats are written to the registry as soon as their own
    ''' font dialog is confirmed, so cancelling this form does not undo them.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click
        ' A Decimal has no registry type of its own, so it is stored as a string through ToString;
        ' 1.5 is saved as "1.5" and parsed back by CSng in New.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\parfmt", "indentSize", Me.nudIndent.Value)
        ' btnOK's DialogResult is set to Cancel in the designer, so this assignment is what makes
        ' a caller of ShowDialog see OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes with Cancel and writes nothing, so a changed indent is discarded.
    ''' </summary>
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    ''' <summary>
    ''' Opens Word's Font dialog pre-filled with the saved replacefont format and saves the user's
    ''' new choices under that key. The order matters: remember the selection, move to the start of
    ''' the story, snapshot the font there as fallbacks, push the saved values onto the selection,
    ''' show the dialog, save, then restore the selection.
    ''' </summary>
    Private Sub btnFindFont_Click(sender As System.Object, e As System.EventArgs) Handles btnFindFont.Click
        ' A standalone Font object only holds values: it is not attached to any text in the
        ' document.
        ' fontvala is replaced on every click. It collects the fallback defaults first and then
        ' receives the values confirmed in the dialog.
        fontvala = New Word.Font
        ' The selection is captured before HomeKey moves it, so rng.Select at the end can put the
        ' user back where they were.
        Dim rng As Word.Range = app.Selection.Range
        ' Hides the selection jump and the formatting changes below. It is turned back on at the
        ' end whatever happens inside the Try.
        app.ScreenUpdating = False
        Try
            ' Collapses the selection to an insertion point at the start of the story. The
            ' fallbacks below come from the font there, and the formatting pushed next lands on
            ' that insertion point rather than on the user's selected text.
            app.Selection.HomeKey(Word.WdUnits.wdStory)
            ' Only these properties are copied from the document; all other fallbacks keep the new
            ' Font object's own defaults. The colour fallback is fixed to black.
            With fontvala
                .Name = app.Selection.Font.Name
                .NameFarEast = app.Selection.Font.NameFarEast
                .Italic = app.Selection.Font.Italic
                .Bold = app.Selection.Font.Bold
                .Underline = app.Selection.Font.Underline
                .Size = app.Selection.Font.Size
                .ColorIndex = Word.WdColorIndex.wdBlack
            End With

            ' Each saved value overrides the current one; when a value is missing, the fallback
            ' from fontvala is applied instead. The Font dialog shows the selection's formatting,
            ' so this is what makes it open on the stored format.
            With app.Selection.Font
                ' Flag-like Font properties are stored as DWORDs, so CInt reads them back as
                ' Integers.
                .AllCaps = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "AllCaps", fontvala.AllCaps))
                .Bold = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Bold", fontvala.Bold))
                ' Unlike the other properties, the colour falls back to 0, which is black as an
                ' RGB value, instead of a fontvala value.
                .TextColor.RGB = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "TextColor", 0))
                .DoubleStrikeThrough = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "DoubleStrikeThrough", fontvala.DoubleStrikeThrough))
                .Emboss = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Emboss", fontvala.Emboss))
                .Engrave = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Engrave", fontvala.Engrave))
                .Hidden = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Hidden", fontvala.Hidden))
                .Italic = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Italic", fontvala.Italic))
                ' Kerning, Spacing and Size were saved as Singles, which the registry keeps as
                ' strings, so CSng parses the text back; for example "10.5" becomes 10.5.
                .Kerning = CSng(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Kerning", fontvala.Kerning))
                ' Names are strings in the registry and are assigned without conversion.
                .Name = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Name", fontvala.Name)
                .NameFarEast = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "NameFarEast", fontvala.NameFarEast)
                .Outline = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Outline", fontvala.Outline))
                .Shadow = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Shadow", fontvala.Shadow))
                .Spacing = CSng(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Spacing", fontvala.Spacing))
                ' A failure here is swallowed so the remaining properties still get applied.
                ' Without this inner Try, the error would jump to the outer Catch and the dialog
                ' would never open.
                Try
                    .Scaling = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Scaling", fontvala.Scaling))
                Catch ex As Exception

                End Try
                .Position = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Position", fontvala.Position))
                Try
                    ' Size gets the same protection as Scaling, so one bad stored size cannot
                    ' block the dialog.
                    .Size = CSng(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Size", fontvala.Size))
                Catch ex As Exception

                End Try
                .SmallCaps = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "SmallCaps", fontvala.SmallCaps))
                .StrikeThrough = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "StrikeThrough", fontvala.StrikeThrough))
                .Subscript = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Subscript", fontvala.Subscript))
                .Superscript = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Superscript", fontvala.Superscript))
                ' The Underline and UnderlineColor fallbacks go through Integer.Parse, so the
                ' default handed to GetValue is an Integer, just like a stored DWORD.
                .Underline = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Underline", Integer.Parse(fontvala.Underline)))
                .UnderlineColor = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "UnderlineColor", Integer.Parse(fontvala.UnderlineColor)))
            End With
            ' dlg is late bound, so its properties below are resolved at run time by name.
            Dim dlg As Object = app.Dialogs(Word.WdWordDialog.wdDialogFormatFont)
            ' Display shows the dialog without applying its settings to the document and returns
            ' -1 when the user clicks OK; any other result leaves fontvala and the registry
            ' unchanged.
            If dlg.Display = -1 Then
                ' If reading a dialog field or writing a value fails, the rest of this block is
                ' skipped. Values already written stay, so the key can end up holding a mix of new
                ' and old settings.
                Try
                    With fontvala
                        .AllCaps = dlg.AllCaps
                        .Bold = dlg.Bold
                        .ColorIndex = dlg.Color
                        .DoubleStrikeThrough = dlg.DoubleStrikeThrough
                        .Emboss = dlg.Emboss
                        .Engrave = dlg.Engrave
                        .Hidden = dlg.Hidden
                        .Italic = dlg.Italic
                        .Kerning = dlg.Kerning
                        .Name = dlg.Name
                        .NameAscii = dlg.NameAscii
                        .NameFarEast = dlg.NameFarEast
                        .NameOther = dlg.NameOther
                        .Outline = dlg.Outline
                        .Shadow = dlg.Shadow
                        ' Spacing, Scaling and Position are converted to strings and passed
                        ' through ExtractNumber before the cast, while Size is cast directly.
                        .Spacing = CType(ExtractNumber(CStr(dlg.Spacing)), Single)
                        .Scaling = CType(ExtractNumber(CStr(dlg.Scaling)), Integer)
                        .Position = CType(ExtractNumber(CStr(dlg.Position)), Integer)
                        .Size = CType(dlg.Size, Single)
                        .SmallCaps = dlg.SmallCaps
                        .StrikeThrough = dlg.StrikeThrough
                        .Subscript = dlg.Subscript
                        .Superscript = dlg.Superscript
                        .Underline = CType(dlg.Underline, Integer)
                        .UnderlineColor = CType(dlg.UnderlineColor, Integer)

                        ' From here every field in fontvala is saved. Integer values become DWORDs
                        ' and Single values become strings, which matches the CInt and CSng reads
                        ' in the pre-fill step.
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "AllCaps", .AllCaps)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Bold", .Bold)
                        ' TextColor.RGB goes through Integer.Parse, so it is stored as a DWORD
                        ' that the CInt read above accepts.
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "TextColor", Integer.Parse(.TextColor.RGB))
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "DoubleStrikeThrough", .DoubleStrikeThrough)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Emboss", .Emboss)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Engrave", .Engrave)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Hidden", .Hidden)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Italic", .Italic)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Kerning", .Kerning)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Name", .Name)
                        ' NameAscii and NameOther are saved, but the pre-fill step restores only
                        ' Name and NameFarEast, so these two do not affect how the dialog opens.
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "NameAscii", .NameAscii)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "NameFarEast", .NameFarEast)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "NameOther", .NameOther)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Outline", .Outline)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Shadow", .Shadow)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Spacing", .Spacing)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Scaling", .Scaling)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Position", .Position)
                        ' Size is a Single, so it is saved as text; 12 is stored as "12".
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Size", .Size)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "SmallCaps", .SmallCaps)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "StrikeThrough", .StrikeThrough)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Subscript", .Subscript)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Superscript", .Superscript)
                        ' Underline and UnderlineColor are parsed to Integers so they are stored
                        ' as DWORDs rather than strings.
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "Underline", Integer.Parse(.Underline))
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\replacefont", "UnderlineColor", Integer.Parse(.UnderlineColor))
                    End With
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception

        End Try

        ' Put back the selection captured before HomeKey. This has its own Try, so a failure here
        ' cannot stop screen updating from being switched back on.
        Try
            rng.Select()
        Catch ex As Exception

        End Try
        ' Always reached, because every earlier step that could throw is inside a Try.
        app.ScreenUpdating = True
    End Sub

    ''' <summary>
    ''' Works the same way as btnFindFont_Click, but for the restore format: it uses fontvalb and
    ''' the restorefont key, and it does not force the colour fallback to black.
    ''' </summary>
    Private Sub btnRepFont_Click(sender As System.Object, e As System.EventArgs) Handles btnRepFont.Click
        ' fontvalb is replaced on each click, so values from a previous click never leak into this
        ' one.
        fontvalb = New Word.Font
        ' Saved before the selection is moved, so the user's position can be restored at the end.
        Dim rng As Word.Range = app.Selection.Range
        app.ScreenUpdating = False
        Try
            ' Collapses the selection to the start of the story. The font fallbacks are read
            ' there, and the pre-fill formatting is applied there.
            app.Selection.HomeKey(Word.WdUnits.wdStory)
            ' Unlike the highlight path, no ColorIndex is set here, so the colour fallback comes
            ' only from the literal 0 used when TextColor is read.
            With fontvalb
                .Name = app.Selection.Font.Name
                .NameFarEast = app.Selection.Font.NameFarEast
                .Italic = app.Selection.Font.Italic
                .Bold = app.Selection.Font.Bold
                .Underline = app.Selection.Font.Underline
                .Size = app.Selection.Font.Size
            End With

            ' Saved restorefont values are pushed onto the insertion point so the Font dialog
            ' opens showing them; any missing value falls back to the fontvalb snapshot.
            With app.Selection.Font
                .AllCaps = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "AllCaps", fontvalb.AllCaps))
                .Bold = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Bold", fontvalb.Bold))
                ' The colour again falls back to 0, which is black in RGB terms.
                .TextColor.RGB = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "TextColor", 0))
                .DoubleStrikeThrough = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "DoubleStrikeThrough", fontvalb.DoubleStrikeThrough))
                .Emboss = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Emboss", fontvalb.Emboss))
                .Engrave = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Engrave", fontvalb.Engrave))
                .Hidden = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Hidden", fontvalb.Hidden))
                .Italic = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Italic", fontvalb.Italic))
                ' These Single values were saved as strings, so CSng parses them back.
                .Kerning = CSng(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Kerning", fontvalb.Kerning))
                .Name = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Name", fontvalb.Name)
                .NameFarEast = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "NameFarEast", fontvalb.NameFarEast)
                .Outline = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Outline", fontvalb.Outline))
                .Shadow = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Shadow", fontvalb.Shadow))
                .Spacing = CSng(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Spacing", fontvalb.Spacing))
                ' Swallowing a Scaling failure keeps the outer Catch from skipping the dialog.
                Try
                    .Scaling = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Scaling", fontvalb.Scaling))
                Catch ex As Exception

                End Try
                .Position = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Position", fontvalb.Position))
                ' Size is guarded for the same reason as Scaling.
                Try
                    .Size = CSng(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Size", fontvalb.Size))
                Catch ex As Exception

                End Try
                .SmallCaps = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "SmallCaps", fontvalb.SmallCaps))
                .StrikeThrough = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "StrikeThrough", fontvalb.StrikeThrough))
                .Subscript = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Subscript", fontvalb.Subscript))
                .Superscript = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Superscript", fontvalb.Superscript))
                ' The Integer.Parse fallbacks give these enum-valued properties an Integer default
                ' that matches the stored DWORD.
                .Underline = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Underline", Integer.Parse(fontvalb.Underline)))
                .UnderlineColor = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "UnderlineColor", Integer.Parse(fontvalb.UnderlineColor)))
            End With
            ' A fresh late-bound Font dialog, built the same way as in the highlight path.
            Dim dlg As Object = app.Dialogs(Word.WdWordDialog.wdDialogFormatFont)
            ' Only an OK result (-1) replaces fontvalb and rewrites the restorefont values.
            If dlg.Display = -1 Then
                ' A failure part-way through leaves earlier writes in place and skips the rest.
                Try
                    With fontvalb
                        .AllCaps = dlg.AllCaps
                        .Bold = dlg.Bold
                        .ColorIndex = dlg.Color
                        .DoubleStrikeThrough = dlg.DoubleStrikeThrough
                        .Emboss = dlg.Emboss
                        .Engrave = dlg.Engrave
                        .Hidden = dlg.Hidden
                        .Italic = dlg.Italic
                        .Kerning = dlg.Kerning
                        .Name = dlg.Name
                        .NameAscii = dlg.NameAscii
                        .NameFarEast = dlg.NameFarEast
                        .NameOther = dlg.NameOther
                        .Outline = dlg.Outline
                        .Shadow = dlg.Shadow
                        ' Spacing, Scaling and Position go through ExtractNumber as strings before
                        ' being cast to numbers.
                        .Spacing = CType(ExtractNumber(CStr(dlg.Spacing)), Single)
                        .Scaling = CType(ExtractNumber(CStr(dlg.Scaling)), Integer)
                        .Position = CType(ExtractNumber(CStr(dlg.Position)), Integer)
                        .Size = CType(dlg.Size, Single)
                        .SmallCaps = dlg.SmallCaps
                        .StrikeThrough = dlg.StrikeThrough
                        .Subscript = dlg.Subscript
                        .Superscript = dlg.Superscript
                        .Underline = CType(dlg.Underline, Integer)
                        .UnderlineColor = CType(dlg.UnderlineColor, Integer)

                        ' Saves every field under restorefont, using the same value kinds the
                        ' pre-fill step reads back.
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "AllCaps", .AllCaps)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Bold", .Bold)
                        ' The colour is stored as an Integer DWORD.
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "TextColor", Integer.Parse(.TextColor.RGB))
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "DoubleStrikeThrough", .DoubleStrikeThrough)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Emboss", .Emboss)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Engrave", .Engrave)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Hidden", .Hidden)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Italic", .Italic)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Kerning", .Kerning)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Name", .Name)
                        ' NameAscii and NameOther are stored but never read back by the pre-fill
                        ' above.
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "NameAscii", .NameAscii)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "NameFarEast", .NameFarEast)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "NameOther", .NameOther)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Outline", .Outline)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Shadow", .Shadow)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Spacing", .Spacing)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Scaling", .Scaling)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Position", .Position)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Size", .Size)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "SmallCaps", .SmallCaps)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "StrikeThrough", .StrikeThrough)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Subscript", .Subscript)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Superscript", .Superscript)
                        ' Stored as DWORDs so that CInt reads them back unchanged.
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "Underline", Integer.Parse(.Underline))
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\" & My.Application.Info.CompanyName & "\zaltavel\setting\restorefont", "UnderlineColor", Integer.Parse(.UnderlineColor))
                    End With
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception

        End Try

        ' Returns the user to the selection captured before the story-start jump; any error is
        ' ignored.
        Try
            rng.Select()
        Catch ex As Exception

        End Try
        ' Re-enables screen updating. This line is reached on every path through the handler.
        app.ScreenUpdating = True
    End Sub

End Class
