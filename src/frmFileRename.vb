Imports Microsoft.Office.Interop

Public Class frmFileRename

    ''' <summary>
    ''' Holds the format the caller assigned. Only a click on OK overwrites it, so after Cancel the
    ''' getter returns the caller's value unchanged.
    ''' </summary>
    Private _FileFormat As Word.WdSaveFormat
    Public Property FileFormat() As Word.WdSaveFormat
        Get
            Return _FileFormat
        End Get
        Set(ByVal value As Word.WdSaveFormat)
            _FileFormat = value

            ' Clearing first lets the property be set more than once without adding the same
            ' entries again.
            cobFileType.Items.Clear()
            Select Case _FileFormat
                ' For the four XML formats the list holds four entries: index 0 is the document, 1
                ' the macro-enabled document, 2 the template and 3 the macro-enabled template. The
                ' second Select below and btnOK_Click both rely on this order, so a reordering
                ' here must be made in all three places.
                Case Word.WdSaveFormat.wdFormatXMLDocument, _
                    Word.WdSaveFormat.wdFormatXMLDocumentMacroEnabled, _
                    Word.WdSaveFormat.wdFormatXMLTemplate, _
                    Word.WdSaveFormat.wdFormatXMLTemplateMacroEnabled
                    cobFileType.Items.Add(AddinCommon.CommonModule.GetLocalizedResource("strFileTypeName") + " " + _
                                          AddinCommon.CommonModule.GetLocalizedResource(Word.WdSaveFormat.wdFormatXMLDocument.ToString()) + _
                                          AddinCommon.CommonModule.GetLocalizedResource("strFileTypeOpen"))
                    cobFileType.Items.Add(AddinCommon.CommonModule.GetLocalizedResource(Word.WdSaveFormat.wdFormatXMLDocumentMacroEnabled.ToString()) + _
                                          AddinCommon.CommonModule.GetLocalizedResource("strFileTypeName") + " " + _
                                          AddinCommon.CommonModule.GetLocalizedResource("strFileTypeOpen"))
                    cobFileType.Items.Add(AddinCommon.CommonModule.GetLocalizedResource("strFileTypeName") + " " + _
                                          AddinCommon.CommonModule.GetLocalizedResource(Word.WdSaveFormat.wdFormatXMLTemplate.ToString()) + _
                                          AddinCommon.CommonModule.GetLocalizedResource("strFileTypeTem"))
                    cobFileType.Items.Add(AddinCommon.CommonModule.GetLocalizedResource(Word.WdSaveFormat.wdFormatXMLTemplateMacroEnabled.ToString()) + _
                                          AddinCommon.CommonModule.GetLocalizedResource("strFileTypeName") + " " + _
                                          AddinCommon.CommonModule.GetLocalizedResource("strFileTypeTem"))
                ' Every other incoming format, for example wdFormatDocument, is offered only one
                ' entry, the standard document at index 0.
                Case Else
                    cobFileType.Items.Add(AddinCommon.CommonModule.GetLocalizedResource("strFileTypeName") + " " + _
                                          AddinCommon.CommonModule.GetLocalizedResource(Word.WdSaveFormat.wdFormatXMLDocument.ToString()) + _
                                          AddinCommon.CommonModule.GetLocalizedResource("strFileTypeOpen"))
            End Select

            ' Selects the entry that matches the incoming format. For example, wdFormatXMLTemplate
            ' selects index 2.
            Select Case _FileFormat
                Case Word.WdSaveFormat.wdFormatXMLTemplate
                    cobFileType.SelectedIndex = 2
                Case Word.WdSaveFormat.wdFormatXMLTemplateMacroEnabled
                    cobFileType.SelectedIndex = 3
                Case Word.WdSaveFormat.wdFormatXMLDocument
                    cobFileType.SelectedIndex = 0
                Case Word.WdSaveFormat.wdFormatXMLDocumentMacroEnabled
                    cobFileType.SelectedIndex = 1
                ' For this case only index 0 exists, so it is the only possible choice.
                Case Else
                    cobFileType.SelectedIndex = 0
            End Select
        End Set
    End Property

    Private _FileName As String
    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal value As String)
            _FileName = value
            ' Typing in the box does not change _FileName. The getter returns the typed name only
            ' after OK copies the text back.
            txtFileName.Text = _FileName
        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        _FileName = txtFileName.Text
        ' If FileFormat was never set, the list is empty and SelectedIndex is -1. No case then
        ' matches, and _FileFormat keeps its previous value.
        Select Case cobFileType.SelectedIndex
            Case 0
                ' Index 0 keeps wdFormatDocument when that was the incoming format. Any other
                ' format becomes wdFormatXMLDocument, so an incoming wdFormatRTF comes back as
                ' wdFormatXMLDocument.
                If _FileFormat <> Word.WdSaveFormat.wdFormatDocument Then
                    _FileFormat = Word.WdSaveFormat.wdFormatXMLDocument
                End If
            Case 1
                _FileFormat = Word.WdSaveFormat.wdFormatXMLDocumentMacroEnabled
            Case 2
                _FileFormat = Word.WdSaveFormat.wdFormatXMLTemplate
            Case 3
                _FileFormat = Word.WdSaveFormat.wdFormatXMLTemplateMacroEnabled
        End Select
        ' btnOK has no DialogResult set in the designer, so this assignment is what closes the
        ' modal dialog with OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmFileRename_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Selecting the whole name means that the first key the user types replaces it.
        txtFileName.SelectAll()
    End Sub
End Class
