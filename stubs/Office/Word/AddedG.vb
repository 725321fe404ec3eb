' Stand-in for Word (Microsoft.Office.Interop.Word): the Font dialog starts from the selection's font,
' as Word's does, for the formatting and view jobs.

Namespace Microsoft.Office.Interop.Word

    Partial Public Class Dialogs
        Friend ReadOnly App As Application

        Friend Sub New(ByVal a As Application)
            App = a
        End Sub
    End Class

    Partial Public Class Dialog
        ''' <summary>The Font dialog takes the fields of the selection's font (Name, Size, Bold...) again.</summary>
        Public Sub Update()
            If kind <> WdWordDialog.wdDialogFormatFont OrElse owner.App.Windows.Count = 0 Then Return
            Dim f As Font = owner.App.Selection.Font
            For Each p As System.Reflection.PropertyInfo In GetType(Font).GetProperties()
                If p.GetIndexParameters().Length = 0 AndAlso (p.PropertyType.IsValueType OrElse p.PropertyType Is GetType(String)) Then fields(p.Name) = p.GetValue(f)
            Next
        End Sub
    End Class

End Namespace
