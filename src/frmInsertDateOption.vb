''' <summary>
''' Lists today's date in several formats, in the interface's language; OK types the chosen one at
''' the selection, in one undo record.
''' </summary>
Public Class frmInsertDateOption

    Private ReadOnly formats() As String = {"yyyy年M月d日", "yyyy年M月d日 dddd", "yyyy-MM-dd", "yyyy/M/d", "yyyy.MM.dd", "yyyy年M月d日 HH:mm"}

    Public Sub New()
        InitializeComponent()
        Dim culture As Globalization.CultureInfo = Globalization.CultureInfo.GetCultureInfo(AddinCommon.CommonModule.GetUILanguage())
        For Each f As String In formats
            lstFormats.Items.Add(New ListItem(Now.ToString(f, culture), f))
        Next
        lstFormats.SelectedIndex = 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click, lstFormats.DoubleClick
        With Globals.ThisAddIn.Application
            .UndoRecord.StartCustomRecord(Me.Text)
            .Selection.TypeText(lstFormats.SelectedItem.ToString())
            .UndoRecord.EndCustomRecord()
        End With
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

End Class
