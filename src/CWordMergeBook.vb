''' <summary>
''' One file waiting in the merge dialog: its full path, folder and file name, the label and page
''' count shown in the list, and the row's tooltip.
''' </summary>
Public Class CWordMergeBook
    Public Property BookFullName As String
    Public Property DirPath As String
    Public Property FileName As String
    Public Property DocName As String
    Public Property PageCount As String
    Public Property ToolTipDesc As String
End Class
