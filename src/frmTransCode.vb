''' <summary>
''' Previews six code-page conversions of the current Word selection and then either writes the
''' chosen one back into the document or copies it to the clipboard. ShowData fills lblP1 to lblP6
''' when the form is built and again each time it is activated, so the previews follow the selection
''' between showings. btnOK_Click runs the chosen conversion again on the live selection, while
''' btnCopy_Click takes the text already shown in the matching label. The radio buttons pair with
''' the labels in one fixed order, from rbtnGBKToBIG5 with lblP1 down to rbtnUTFToBIG with lblP6.
''' </summary>
Public Class frmTransCode

    ''' <summary>
    ''' Field initializers run before the constructor body, so the Word application reference is
    ''' already set when New calls ShowData.
    ''' </summary>
    Dim oApp As Microsoft.Office.Interop.Word.Application = Globals.ThisAddIn.Application
    ''' <summary>
    ''' encCodeF and encCodeT are set only in btnOK_Click; ShowData declares locals with the same
    ''' names, so it never reads or changes these fields.
    ''' </summary>
    Dim encCodeF As System.Text.Encoding
    Dim encCodeT As System.Text.Encoding
    ''' <summary>
    ''' The ANSI code page the text is read and shown in: GBK, that of the Chinese Windows the
    ''' conversions are made for (Encoding.Default is UTF-8 elsewhere).
    ''' </summary>
    Dim encAnsi As System.Text.Encoding = System.Text.Encoding.GetEncoding(936)

    Public Sub New()
        InitializeComponent()
        ShowData()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The whole body, including Hide, sits inside this check, so without an active document a
        ' click changes nothing and the form stays shown.
        If Not oApp.ActiveDocument Is Nothing Then
            Dim sInput As String = oApp.Selection.Text

            ' The branches use code pages 936, 950 and 65001 for GBK, BIG5 and UTF-8, matching the
            ' radio button captions.
            If rbtnGBKToBIG5.Checked = True Then '简体转繁体
                encCodeF = System.Text.Encoding.GetEncoding(936)
                encCodeT = System.Text.Encoding.GetEncoding(950)
            ElseIf rbtnGBKToUTF.Checked = True Then
                encCodeF = System.Text.Encoding.GetEncoding(936)
                encCodeT = System.Text.Encoding.GetEncoding(65001)
            ElseIf rbtnBIGToGBK.Checked = True Then
                encCodeF = System.Text.Encoding.GetEncoding(950)
                encCodeT = System.Text.Encoding.GetEncoding(936)
            ElseIf rbtnBIGToUTF.Checked = True Then
                encCodeF = System.Text.Encoding.GetEncoding(950)
                encCodeT = System.Text.Encoding.GetEncoding(65001)
            ElseIf rbtnUTFToGBK.Checked = True Then
                encCodeF = System.Text.Encoding.GetEncoding(65001)
                encCodeT = System.Text.Encoding.GetEncoding(936)
            ElseIf rbtnUTFToBIG.Checked = True Then
                encCodeF = System.Text.Encoding.GetEncoding(65001)
                encCodeT = System.Text.Encoding.GetEncoding(950)
            End If

            ' The empty Catch swallows any error without a message, and Finally hides the form
            ' whether or not the selection was replaced.
            Try
                ' The selection becomes bytes in the ANSI code page, those bytes are converted from
                ' encCodeF to encCodeT, and the result is decoded with the ANSI code page again
                ' before it replaces the selection.
                Dim byteSource As Byte() = encAnsi.GetBytes(sInput)
                Dim byteResult As Byte() = System.Text.Encoding.Convert(encCodeF, encCodeT, byteSource)
                oApp.Selection.Text = encAnsi.GetString(byteResult)
            Catch ex As Exception
            Finally
                ' Hide keeps this instance alive, unlike Close in btnCancel_Click, so it can be
                ' shown again and refresh its previews through Activated.
                Hide()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Activated fires each time the form regains focus, so the selection is read again and the
    ''' previews match it.
    ''' </summary>
    Private Sub frmTransCode_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ShowData()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    Private Sub ShowData()
        If Not oApp.ActiveDocument Is Nothing Then
            Dim sInput As String = oApp.Selection.Text
            Dim encCodeF As System.Text.Encoding
            Dim encCodeT As System.Text.Encoding

            ' byteSource is built once and reused as the input to all six conversions below.
            If sInput <> "" Then
                encCodeF = System.Text.Encoding.GetEncoding(936)
                encCodeT = System.Text.Encoding.GetEncoding(950)
                Dim byteSource As Byte() = encAnsi.GetBytes(sInput)
                Dim byteResult As Byte() = System.Text.Encoding.Convert(encCodeF, encCodeT, byteSource)
                lblP1.Text = encAnsi.GetString(byteResult)

                encCodeF = System.Text.Encoding.GetEncoding(936)
                encCodeT = System.Text.Encoding.GetEncoding(65001)
                byteResult = System.Text.Encoding.Convert(encCodeF, encCodeT, byteSource)
                lblP2.Text = encAnsi.GetString(byteResult)

                encCodeF = System.Text.Encoding.GetEncoding(950)
                encCodeT = System.Text.Encoding.GetEncoding(936)
                byteResult = System.Text.Encoding.Convert(encCodeF, encCodeT, byteSource)
                lblP3.Text = encAnsi.GetString(byteResult)

                encCodeF = System.Text.Encoding.GetEncoding(950)
                encCodeT = System.Text.Encoding.GetEncoding(65001)
                byteResult = System.Text.Encoding.Convert(encCodeF, encCodeT, byteSource)
                lblP4.Text = encAnsi.GetString(byteResult)

                encCodeF = System.Text.Encoding.GetEncoding(65001)
                encCodeT = System.Text.Encoding.GetEncoding(936)
                byteResult = System.Text.Encoding.Convert(encCodeF, encCodeT, byteSource)
                lblP5.Text = encAnsi.GetString(byteResult)

                encCodeF = System.Text.Encoding.GetEncoding(65001)
                encCodeT = System.Text.Encoding.GetEncoding(950)
                byteResult = System.Text.Encoding.Convert(encCodeF, encCodeT, byteSource)
                lblP6.Text = encAnsi.GetString(byteResult)
            Else
                ' With an empty selection every label shows the same notice, and btnCopy_Click
                ' would then copy that notice.
                sInput = gConst.gNoTextSelected
                lblP1.Text = sInput
                lblP2.Text = sInput
                lblP3.Text = sInput
                lblP4.Text = sInput
                lblP5.Text = sInput
                lblP6.Text = sInput
            End If
        End If
    End Sub

    ''' <summary>
    ''' The text comes from the preview labels rather than the document, so nothing is converted
    ''' here, and the copy reflects the selection as it was when the previews were last filled.
    ''' </summary>
    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        Dim sCopy As String = ""
        If rbtnGBKToBIG5.Checked = True Then '简体转繁体
            sCopy = lblP1.Text
        ElseIf rbtnGBKToUTF.Checked = True Then
            sCopy = lblP2.Text
        ElseIf rbtnBIGToGBK.Checked = True Then
            sCopy = lblP3.Text
        ElseIf rbtnBIGToUTF.Checked = True Then
            sCopy = lblP4.Text
        ElseIf rbtnUTFToGBK.Checked = True Then
            sCopy = lblP5.Text
        ElseIf rbtnUTFToBIG.Checked = True Then
            sCopy = lblP6.Text
        End If
        Clipboard.SetText(sCopy)
        MsgBox(gConst.gFinishClipboard, MsgBoxStyle.Information, gConst.gTitleNews)
    End Sub

End Class
