''' <summary>Texts the transcoding window shows.</summary>
Public Module gConst
    Public Const gNoTextSelected As String = "请先选择要转换的文本"
    Public Const gFinishClipboard As String = "已复制到系统剪贴板"
    Public Const gTitleNews As String = "提示"
End Module
