Public Class frmMaintanceStyle

    Private WordApp As Microsoft.Office.Interop.Word.Application = Globals.ThisAddIn.Application
    Private lstStyles As List(Of StyleInfo)

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Dim ss As Microsoft.Office.Interop.Word.Style
        Dim s As StyleInfo
        Try

            lstStyles = New List(Of StyleInfo)
            For Each ss In WordApp.ActiveDocument.Styles
                ' Type values 1 and 2 are Word's paragraph and character style types, so only
                ' those two kinds are listed and table and list styles are skipped.
                If ss.Type < Microsoft.Office.Interop.Word.WdStyleType.wdStyleTypeTable Then
                    s = New StyleInfo
                    s.Name = ss.NameLocal
                    s.Seq = ss.Priority
                    lstStyles.Add(s)
                End If
            Next
            ' Lower Priority values come first. LINQ Order By is a stable sort, so styles with
            ' equal priority keep the order in which the document's Styles collection returned
            ' them.
            lstStyles = (From c As StyleInfo In lstStyles Order By c.Seq Ascending).ToList

            cobFindStyle.Items.Clear()
            cobRepStyle.Items.Clear()
            ' Both boxes get the "无" entry at index 0, ahead of the style names. Every style name
            ' therefore sits one position later in a box than in lstStyles.
            cobRepStyle.Items.Add(AddinCommon.CommonModule.GetLocalizedResource("无"))
            cobFindStyle.Items.Add(AddinCommon.CommonModule.GetLocalizedResource("无"))
            For Each s In lstStyles
                cobFindStyle.Items.Add(s.Name)
                cobRepStyle.Items.Add(s.Name)
            Next
            Try
                ' The find box starts on the style at the insertion point, and the replace box
                ' starts on "无".
                ss = WordApp.Selection.Style
                cobFindStyle.Text = ss.NameLocal
                cobRepStyle.Text = AddinCommon.CommonModule.GetLocalizedResource("无")
                ' The label keeps the far-east font and the Latin font joined by a full-width
                ' comma. For example, "宋体，Arial" is later split at that comma into "宋体" and
                ' "Arial" by the font buttons.
                lblFindFont.Text = ss.Font.NameFarEast & "，" & ss.Font.Name
            Catch ex As Exception
                ' The fallback applies only when reading the selection failed before any find
                ' style was selected.
                If cobFindStyle.SelectedIndex < 0 And cobFindStyle.Items.Count > 0 Then
                    cobFindStyle.Text = AddinCommon.CommonModule.GetLocalizedResource("无")
                    cobRepStyle.Text = AddinCommon.CommonModule.GetLocalizedResource("无")
                End If
            End Try

        Catch ex As Exception
            Dialogs.CenteredDialog.CenteredMsgBox(ex.Message, MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
        End Try

        AddHandler btnOK.Click, AddressOf btnOK_Click
        AddHandler btnReplaceAll.Click, AddressOf btnReplaceAll_Click
    End Sub

    Private Class StyleInfo
        Public Property Name As String
        Public Property Seq As Integer
    End Class

    Private Sub btnCancel_Click(ByVal c As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub rbtnStyle_CheckedChanged(ByVal c As System.Object, ByVal e As System.EventArgs) Handles rbtnStyle.CheckedChanged
        ' This and the matching font handler enable only the group whose radio button is checked.
        gpbStyle.Enabled = rbtnStyle.Checked
    End Sub

    Private Sub rbtnFont_CheckedChanged(ByVal c As System.Object, ByVal e As System.EventArgs) Handles rbtnFont.CheckedChanged
        gpbFont.Enabled = rbtnFont.Checked
    End Sub

    ''' <summary>
    ''' Replaces in the selection, or in the whole document when nothing is selected, as the chosen
    ''' mode says: the paragraphs of the find style get the replace style, or the characters in the
    ''' find fonts get the replace fonts.
    ''' </summary>
    Private Sub btnOK_Click(ByVal c As System.Object, ByVal e As System.EventArgs)
        Dim rng As Microsoft.Office.Interop.Word.Range = WordApp.Selection.Range
        If rng.Start = rng.End Then rng = WordApp.ActiveDocument.Content
        If rbtnStyle.Checked Then ReplaceStyle(rng) Else ReplaceFont(rng)
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    '全部替换：整篇文档中的查找样式替换为替换样式
    Private Sub btnReplaceAll_Click(ByVal c As System.Object, ByVal e As System.EventArgs)
        ReplaceStyle(WordApp.ActiveDocument.Content)
    End Sub

    Private Sub ReplaceStyle(ByVal rng As Microsoft.Office.Interop.Word.Range)
        ' "无" at index 0 names no style, so there is nothing to replace.
        If cobFindStyle.SelectedIndex < 1 OrElse cobRepStyle.SelectedIndex < 1 Then Exit Sub
        WordApp.UndoRecord.StartCustomRecord(Me.Text)
        For Each p As Microsoft.Office.Interop.Word.Paragraph In rng.Paragraphs
            If p.Style.NameLocal = cobFindStyle.Text Then p.Style = cobRepStyle.Text
        Next
        WordApp.UndoRecord.EndCustomRecord()
    End Sub

    Private Sub ReplaceFont(ByVal rng As Microsoft.Office.Interop.Word.Range)
        Dim findFont() As String = lblFindFont.Text.Split("，"c)
        Dim repFont() As String = lblRepFont.Text.Split("，"c)
        WordApp.UndoRecord.StartCustomRecord(Me.Text)
        For Each ch As Microsoft.Office.Interop.Word.Range In rng.Characters
            If ch.Font.NameFarEast = findFont(0) AndAlso ch.Font.Name = findFont(1) Then
                ch.Font.NameFarEast = repFont(0)
                ch.Font.Name = repFont(1)
            End If
        Next
        WordApp.UndoRecord.EndCustomRecord()
    End Sub

    Private Sub btnFindFont_Click(ByVal c As System.Object, ByVal e As System.EventArgs) Handles btnFindFont.Click
        Dim f As New frmChooseFont()

        f.FontEastfar = lblFindFont.Text.Split("，"c)(0)
        f.FontName = lblFindFont.Text.Split("，"c)(1)
        If f.ShowDialog = Windows.Forms.DialogResult.OK Then
            lblFindFont.Text = f.FontEastfar & "，" & f.FontName
        End If
    End Sub

    Private Sub btnRepFont_Click(ByVal c As System.Object, ByVal e As System.EventArgs) Handles btnRepFont.Click
        Dim f As New frmChooseFont()

        ' The replace label uses the same "far-east，Latin" format as the find label, so it is
        ' split the same way.
        f.FontEastfar = lblRepFont.Text.Split("，"c)(0)
        f.FontName = lblRepFont.Text.Split("，"c)(1)
        If f.ShowDialog = Windows.Forms.DialogResult.OK Then
            lblRepFont.Text = f.FontEastfar & "，" & f.FontName
        End If
    End Sub

End Class
