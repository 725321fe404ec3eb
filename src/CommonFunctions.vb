' Shared helpers for a Word add-in: dialog wrappers that return a chosen path or an empty string,
' regex validation keyed by RegexType, parsing of numbers written with StringTable characters into
' digit strings, Word menu customization file resets steered by registry flags, update and logon
' calls to the registration service, task pane management, and file encryption. The number parsers
' form a chain: ChiStr2FloatStr calls ChiInt2FloatInt, then ChiIntBelowYi2FloatInt, then
' ChiIntBelowWan2FloatInt, each splitting on a unit string and reading single characters through
' OneChiStr2One. The task pane helpers share the currentTaskPane field and find each pane by its
' title together with the active Word window. FileConverToBreakFormat writes a 16-byte header, an
' optional 2048-byte encrypted name block, an AES body and one checksum byte. GetBreakFileFormat
' recognizes that layout, and BreakFileConverToNewFormat reverses it with the same
' password-derived key.
Option Explicit On
Imports System.Windows.Forms
Imports Word = Microsoft.Office.Interop.Word
Imports Office = Microsoft.Office.Core
Imports System.IO
Imports System.Text.RegularExpressions
Imports Microsoft.Win32
Imports System.Reflection
Imports System.Xml.Linq
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Every member is Shared, so callers use these helpers through the class name and never need an
''' instance. Apart from registry values, the only state kept between calls is currentTaskPane.
''' </summary>
Public Class CommonFunctions
    Inherits pridetoRibbon
    ''' <summary>
    ''' Chooses which pattern IsValid applies. Custom accepts any text without running a regex.
    ''' FileName is the one value whose result is inverted, so text passes when its pattern does not
    ''' match.
    ''' </summary>
    Public Enum RegexType
        Custom '自定义 
        Number '数字
        CNString '汉字
        Zip 'ZIP 编码
        Email 'E-mail
        Phone '固定电话
        CNPhone '中文格式固定电话
        Mobile '手机号码
        iInteger '整数或负整数
        NInteger '非负数
        Float '浮点数
        NNFloat '非负浮点数
        PFloat '正浮点数
        NPFloat '非正浮点数
        NFloat '负浮点数
        ENChar '英文字母
        ENUChar '大写字母
        ENLChar '小写字母
        MixChar '英文字母和数字
        MixLineChar '英文字母, 数字和下划线
        Url 'URL
        QQ 'QQ号码
        DCard '身份证
        IP 'IP地址
        DateTime '日期 时间
        iDate '一般日期
        Year '年
        Month '月
        Day '日
        Time '时间
        DateTimeAm '时间 上下午标记 XP
        Date2 '日期，使用-、/、.分隔符 XP
        FileName
    End Enum

    ''' <summary>
    ''' Window show states for the nCmdShow argument of ShowWindowAsync: 0 hides the window, 1 shows
    ''' it at normal size, 2 minimizes it and 3 maximizes it.
    ''' </summary>
    Private Class ShowWindowCommands
        Public Const SW_SHOWNORMAL As Int32 = 1
        Public Const SW_HIDE As Int32 = 0
        Public Const SW_SHOWMINIMIZED As Int32 = 2
        Public Const SW_SHOWMAXIMIZED As Int32 = 3
    End Class

    ''' <summary>
    ''' Same value as ShowWindowCommands.SW_SHOWNORMAL. OpenSettingCenter passes it so that a
    ''' minimized settings window is restored before it is brought to the foreground.
    ''' </summary>
    Private Const SW_NORMAL As Integer = 1
#Region "API"
    '检测网络连接状态 
    <DllImport("wininet.dll", EntryPoint:="InternetGetConnectedState")>
    Public Shared Function InternetGetConnectedState(ByRef lpdwFlags As UInteger, ByVal dwReserved As UInteger) As Boolean
    End Function

    '激活窗口 
    Private Declare Function ShowWindowAsync Lib "user32" _
    (ByVal hwnd As IntPtr, ByVal nCmdShow As Integer) As Integer
    '设置激活于程序前 
    Private Declare Function SetForegroundWindow Lib "user32" _
    (ByVal hwnd As IntPtr) As Long
    '获取窗口文本 
    Public Declare Function GetWindowText Lib "user32.dll" Alias "GetWindowTextA" (ByVal hWnd As IntPtr, ByVal prmstrString As String, ByVal nMaxCount As Integer) As Integer

    ''' <summary>
    ''' Holds the pane that ShowCustomTaskPane last looked at, created or changed, and is the value
    ''' that method returns. The field is Private and Shared, so every call overwrites it, and a
    ''' caller only gets a pane through the return value.
    ''' </summary>
    Private Shared WithEvents currentTaskPane As Microsoft.Office.Tools.CustomTaskPane
    '关闭文件
    Public Shared Sub CloseDocument(ByVal hDocument As Word.Window, ByVal hSave As Boolean)
        ' Closes one Word window. A document that was never saved has an empty Path, and that
        ' decides the branch: a saved document closes directly and lets Word write changes when
        ' hSave is True, while an unsaved one needs a path chosen first.
        Dim wordApp As Word.Application = Globals.ThisAddIn.Application
        Dim strFilePath As String = hDocument.Document.Path
        If strFilePath.Trim <> "" Then '文件已存盘
            hDocument.Close(hSave)
        Else
            If hSave Then '如果没有存盘，先要求存盘
                Dim dia As Office.FileDialog = wordApp.FileDialog(Office.MsoFileDialogType.msoFileDialogSaveAs)
                dia.InitialFileName = hDocument.Document.Name
                dia.Show()
                ' SelectedItems is empty when the user cancels the Save As dialog. The window is
                ' then left open and nothing is saved, so cancelling also aborts the close.
                If dia.SelectedItems.Count > 0 Then
                    strFilePath = dia.SelectedItems(1)
                    hDocument.Document.SaveAs2(strFilePath)
                    ' SaveAs2 has just written the file, so the window closes without saving
                    ' again.
                    hDocument.Close(False)
                End If
            Else '不存盘直接关闭
                ' With hSave False, an unsaved document is closed and its content discarded
                ' without a prompt.
                hDocument.Close(False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Trims one character off hStr depending on the text next to the Word selection. hPos must
    ''' equal one of two StringTable entries. The forward check compares the character just before
    ''' the selection, and the backward check compares the selected text itself, each against eight
    ''' entries. Any other hPos returns an empty string.
    ''' </summary>
    Public Shared Function typechkstr(ByVal hStr As String, ByVal hPos As String) As String
        Dim wordApp As Word.Application = Globals.ThisAddIn.Application
        Dim strResult As String = ""
        Dim strPreChar As String = ""
        Select Case hPos
            Case StringProtection.StringTable.GetString(148) '前向检查
                ' Previous returns Nothing at the start of the document, so reading its Text
                ' throws. The catch turns that into an empty string, which matches none of the
                ' eight entries and leaves hStr unchanged.
                Try
                    strPreChar = wordApp.Selection.Range.Previous(Word.WdUnits.wdCharacter, 1).Text
                Catch ex As Exception
                    strPreChar = ""
                End Try
                Select Case strPreChar
                    Case StringProtection.StringTable.GetString(162), StringProtection.StringTable.GetString(168), StringProtection.StringTable.GetString(176), StringProtection.StringTable.GetString(182), StringProtection.StringTable.GetString(188), StringProtection.StringTable.GetString(194), StringProtection.StringTable.GetString(200), StringProtection.StringTable.GetString(206)
                        ' Mid from position 2 drops the first character, so "xabc" becomes "abc";
                        ' an empty hStr stays empty.
                        strResult = Mid(hStr, 2)
                    Case Else
                        strResult = hStr
                End Select
            Case StringProtection.StringTable.GetString(212) '后向检查
                ' The whole selection text is compared here, not a single character, so a longer
                ' selection only matches if an entry has exactly that text. This branch has no
                ' Try, so an error reading the selection reaches the caller.
                strPreChar = wordApp.Selection.Text
                Select Case strPreChar
                    Case StringProtection.StringTable.GetString(224), StringProtection.StringTable.GetString(230), StringProtection.StringTable.GetString(238), StringProtection.StringTable.GetString(244), StringProtection.StringTable.GetString(250), StringProtection.StringTable.GetString(256), StringProtection.StringTable.GetString(262), StringProtection.StringTable.GetString(268)
                        ' Drops the last character, so "abcx" becomes "abc". hStr must not be
                        ' empty here, because Left with a length of -1 raises an
                        ' ArgumentException.
                        strResult = Left(hStr, Len(hStr) - 1)
                    Case Else
                        strResult = hStr
                End Select
        End Select
        Return strResult
    End Function

    ''' <summary>
    ''' Builds the result in three steps on the function's own return variable. It starts from a
    ''' collapsed range at offset 0 of the active document and moves to page iPage. It then goes to
    ''' the bookmark named by a StringTable entry from that position, so the returned range is
    ''' whatever that bookmark covers there.
    ''' </summary>
    Public Shared Function GetPageRange(ByVal iPage As Integer) As Word.Range
        Dim wordApp As Word.Application = Globals.ThisAddIn.Application
        GetPageRange = wordApp.ActiveDocument.Range(0, 0)
        GetPageRange = GetPageRange.GoTo(Word.WdGoToItem.wdGoToPage, , , iPage)
        GetPageRange = GetPageRange.GoTo(Word.WdGoToItem.wdGoToBookmark, , , StringProtection.StringTable.GetString(274))
    End Function
    ''' <summary>
    ''' MSWORD获取Dpi
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetWindowsDpi() As Integer
        ' Returns a registry display value as a whole-number scale relative to 96, not as a DPI.
        ' CInt rounds halves to even: 96 gives 1, 120 gives 1.25 and so 1, 144 gives 1.5 and so 2,
        ' and 192 gives 2.
        Dim realdpi As Single
        ' The default of 96 only applies when the value is missing. If the key itself is absent,
        ' GetValue returns Nothing, which converts to 0 and makes the result 0.
        Dim DefaultDPI As Integer = My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(288), StringProtection.StringTable.GetString(398), 96)
        realdpi = DefaultDPI / 96
        Return CInt(realdpi)
    End Function

    ''' <summary>
    ''' Maps each RegexType to one StringTable pattern and returns Validation's answer. The return
    ''' variable starts False, so a value not listed in the Select returns False. Validation uses
    ''' IsMatch, so whether the whole text or only part of it has to match depends on the anchors
    ''' inside each pattern.
    ''' </summary>
    Public Shared Function IsValid(ByVal [value] As RegexType, ByVal text As String) As Boolean
        IsValid = False
        Select Case [value]
            ' Custom skips matching entirely, so any text, including an empty one, is accepted.
            Case RegexType.Custom
                IsValid = True
            Case RegexType.Number '数字
                IsValid = Validation(text, StringProtection.StringTable.GetString(422))
            Case RegexType.CNString '汉字
                IsValid = Validation(text, StringProtection.StringTable.GetString(436))
            Case RegexType.Zip 'ZIP 编码
                IsValid = Validation(text, StringProtection.StringTable.GetString(474))
            Case RegexType.Email 'E-mail
                IsValid = Validation(text, StringProtection.StringTable.GetString(502))
            Case RegexType.Phone '固定电话
                IsValid = Validation(text, StringProtection.StringTable.GetString(596))
            Case RegexType.CNPhone '中文格式固定电话
                IsValid = Validation(text, StringProtection.StringTable.GetString(754))
            Case RegexType.Mobile '手机号码
                IsValid = Validation(text, StringProtection.StringTable.GetString(808))
            Case RegexType.iInteger '整数或负整数
                IsValid = Validation(text, StringProtection.StringTable.GetString(876))
            Case RegexType.NInteger '非负数
                IsValid = Validation(text, StringProtection.StringTable.GetString(894))
            Case RegexType.Float '浮点数
                IsValid = Validation(text, StringProtection.StringTable.GetString(938))
            Case RegexType.NNFloat '非负浮点数
                IsValid = Validation(text, StringProtection.StringTable.GetString(976))
            Case RegexType.PFloat '正浮点数
                IsValid = Validation(text, StringProtection.StringTable.GetString(1006))
            Case RegexType.NPFloat '非正浮点数
                IsValid = Validation(text, StringProtection.StringTable.GetString(1168))
            Case RegexType.NFloat '负浮点数
                IsValid = Validation(text, StringProtection.StringTable.GetString(1232))
            Case RegexType.ENChar '英文字母
                IsValid = Validation(text, StringProtection.StringTable.GetString(1400))
            Case RegexType.ENUChar '大写字母
                IsValid = Validation(text, StringProtection.StringTable.GetString(1426))
            Case RegexType.ENLChar '小写字母
                IsValid = Validation(text, StringProtection.StringTable.GetString(1446))
            Case RegexType.MixChar '英文字母和数字
                IsValid = Validation(text, StringProtection.StringTable.GetString(1466))
            Case RegexType.MixLineChar '英文字母, 数字和下划线
                IsValid = Validation(text, StringProtection.StringTable.GetString(1498))
            Case RegexType.Url 'URL
                IsValid = Validation(text, StringProtection.StringTable.GetString(1512))
            Case RegexType.QQ 'QQ号码
                IsValid = Validation(text, StringProtection.StringTable.GetString(2336))
            Case RegexType.DCard '身份证
                IsValid = Validation(text, StringProtection.StringTable.GetString(2372))
            Case RegexType.IP 'IP地址
                IsValid = Validation(text, StringProtection.StringTable.GetString(2844))
            Case RegexType.DateTime '日期 时间
                IsValid = Validation(text, StringProtection.StringTable.GetString(3120))
            Case RegexType.iDate '一般日期
                IsValid = Validation(text, StringProtection.StringTable.GetString(3768))
            Case RegexType.Year '年
                IsValid = Validation(text, StringProtection.StringTable.GetString(4334))
            Case RegexType.Month '月
                IsValid = Validation(text, StringProtection.StringTable.GetString(4388))
            Case RegexType.Day '日
                IsValid = Validation(text, StringProtection.StringTable.GetString(4440))
            Case RegexType.Time '时间
                IsValid = Validation(text, StringProtection.StringTable.GetString(4492))
            Case RegexType.DateTimeAm '时间 上下午标记 XP
                IsValid = Validation(text, StringProtection.StringTable.GetString(4580))
            Case RegexType.Date2 '日期，使用-、/、.分隔符 XP
                IsValid = Validation(text, StringProtection.StringTable.GetString(5628))
            Case RegexType.FileName '文件名 XP
                ' This is the only inverted case: a file name is valid when the pattern finds
                ' nothing in it, so the pattern describes text that must not appear. A pattern
                ' that fails to compile makes Validation return False, which this inversion turns
                ' into True.
                IsValid = (Validation(text, StringProtection.StringTable.GetString(6200)) = False)
        End Select
        Return IsValid
    End Function

    ''' <summary>
    ''' Compiles regularExpression on each call and reports whether it matches anywhere in
    ''' validValue. A pattern that cannot be compiled returns False instead of raising, so it reads
    ''' as invalid input. A Nothing validValue is not caught and makes IsMatch throw
    ''' ArgumentNullException.
    ''' </summary>
    Public Shared Function Validation(ByVal validValue As String, ByVal regularExpression As String) As Boolean
        Dim pattern As Regex
        Try
            pattern = New Regex(regularExpression)
        Catch e As Exception
            Return False
        End Try
        Dim IsValid As Boolean
        If pattern.IsMatch(validValue) Then
            IsValid = True
        Else
            IsValid = False
        End If
        Return IsValid
    End Function

#End Region '常用的函数
    ''' <summary>
    ''' 选择文件夹
    ''' </summary>
    ''' <param name="InitFolder"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetFileFolder(Optional ByVal InitFolder As String = "", Optional ByVal Title As String = "") As String
        ' Shows Word's own folder picker modally inside Word. Returns the first entry of the
        ' 1-based SelectedItems, or an empty string when the user cancels, so callers must treat
        ' the empty string as no choice.
        Dim dia As Office.FileDialog
        dia = Globals.ThisAddIn.Application.FileDialog(Office.MsoFileDialogType.msoFileDialogFolderPicker)
        With dia
            .InitialFileName = InitFolder
            .Title = Title
            .Show()
            If .SelectedItems.Count > 0 Then
                Return .SelectedItems(1)
            Else
                Return ""
            End If
        End With
    End Function
    ''' <summary>
    ''' 选择文件夹 2
    ''' </summary>
    ''' <param name="InitFolder"></param>
    ''' <param name="Title"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetFileFolder2(Optional ByVal InitFolder As String = "", Optional ByVal Title As String = "") As String
        ' Uses the WinForms folder browser instead of Word's dialog, rooted at the desktop and
        ' with a new-folder button. InitFolder only sets the initial selection, and cancelling
        ' returns an empty string.
        Dim fp As New FolderBrowserDialog
        With fp
            .ShowNewFolderButton = True
            .Description = Title
            .RootFolder = Environment.SpecialFolder.Desktop
            .SelectedPath = InitFolder
            If .ShowDialog() = DialogResult.OK Then
                Return .SelectedPath
            Else
                Return ""
            End If
        End With
    End Function
    ''' <summary>
    ''' Excel 十大妙用里面的API方法
    ''' </summary>
    ''' <param name="InitFolder"></param>
    ''' <param name="Title"></param>
    ''' <param name="isFolder"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetFilePath(Optional ByVal InitFolder As String = "", Optional ByVal Title As String = "", Optional ByVal isFolder As Boolean = False) As String
        ' Offers either a file picker or a folder picker from Word, chosen by isFolder. Both modes
        ' return the first selection, or an empty string on cancel.
        Dim dia As Office.FileDialog
        If isFolder = True Then
            dia = Globals.ThisAddIn.Application.FileDialog(Office.MsoFileDialogType.msoFileDialogFolderPicker)
        Else
            dia = Globals.ThisAddIn.Application.FileDialog(Office.MsoFileDialogType.msoFileDialogFilePicker)
        End If
        With dia
            .InitialFileName = InitFolder
            .Title = Title
            ' In folder mode the InitFolder just assigned is cleared again, so InitFolder only
            ' sets the starting point when picking a file.
            If isFolder = True Then
                .InitialFileName = ""
            End If
            .Show()
            If .SelectedItems.Count > 0 Then
                Return .SelectedItems(1)
            Else
                Return ""
            End If
        End With
    End Function
    ''' <summary>
    ''' 获得保存文件对话框的路径   FileDialogs , 用这个代码，关闭带DOC后缀名的FILE后，WPS会提示副本
    ''' </summary>
    ''' <param name="InitFolder"></param>
    ''' <param name="Title"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetFileSavePathByWordDialog(Optional ByVal InitFolder As String = "", Optional ByVal Title As String = "") As String
        ' Only asks for a destination through Word's Save As dialog and returns the chosen path.
        ' Nothing is written, so the caller does the saving.
        Dim dia As Office.FileDialog
        dia = Globals.ThisAddIn.Application.FileDialog(Office.MsoFileDialogType.msoFileDialogSaveAs)
        With dia
            .InitialFileName = InitFolder
            .Title = Title
            .Show()
            If .SelectedItems.Count > 0 Then
                Return .SelectedItems(1)
            Else
                Return ""
            End If
        End With
    End Function
    ''' <summary>
    ''' 获得保存文件对话框的路径  中间插入-副本 
    ''' </summary>
    ''' <param name="InitFolder"></param>
    ''' <param name="Title"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetFileSavePath(Optional ByVal InitFolder As String = "", Optional ByVal Title As String = "") As String
        ' InitFolder is treated as a full file path: for C:\docs\a.docx the dialog opens in
        ' C:\docs with a.docx proposed. On .NET Framework an empty InitFolder makes
        ' GetDirectoryName throw, so callers must pass a path.
        Dim mdiallog As New System.Windows.Forms.SaveFileDialog
        Dim dlgResult As System.Windows.Forms.DialogResult
        With mdiallog
            .InitialDirectory = System.IO.Path.GetDirectoryName(InitFolder)
            .FileName = System.IO.Path.GetFileName(InitFolder)
            .DefaultExt = StringProtection.StringTable.GetString(6238)
            ' With AddExtension and the StringTable DefaultExt, a name typed without an extension
            ' gets that extension appended before it is returned.
            .AddExtension = True
            .Filter = StringProtection.StringTable.GetString(6248)
            dlgResult = .ShowDialog()
            If dlgResult = System.Windows.Forms.DialogResult.OK Then
                Return .FileName
            Else
                Return ""
            End If
        End With
    End Function
    ''' <summary>
    ''' 替换指定的字符串
    ''' </summary>
    ''' <param name="RepStr">被替换的字符串</param>
    ''' <param name="PattenRegStr">要替换的匹配项的正则表达式</param>
    ''' <param name="ReplaceRegStr">每个兀配项的替换模式</param>
    ''' <returns></returns>
    Public Shared Function RegReplaceStr(ByVal RepStr As String, ByVal PattenRegStr As String, ByVal ReplaceRegStr As String)
        'RepStr 被替换的字符串
        'PattenRegStr 要替换的匹配项的正则表达式
        'ReplaceRegStr 每个兀配项的替换模式
        Return Regex.Replace(RepStr, PattenRegStr, ReplaceRegStr)
    End Function

    ''' <summary>
    ''' Converts a number written with characters from StringTable entries into a decimal digit
    ''' string in sOut, and returns False for text that breaks its rules. After rejecting malformed
    ''' input it takes one of three paths: a digit-by-digit read when no unit character is present,
    ''' an integer part plus a digit-by-digit fraction when a separator is present, or a full
    ''' integer parse through ChiInt2FloatInt.
    ''' </summary>
    Public Shared Function ChiStr2FloatStr(ByVal sIn As String, ByRef sOut As String) As Boolean
        Dim x As Double
        Dim i, nPos As Byte
        Dim tmp As String
        Dim sDec As String
        tmp = ""
        ' Len(sIn) minus the length after removing a one-character marker counts how often that
        ' marker occurs. For a marker m, "AmBmC" gives 5 - 3 = 2, which is more than 1 and rejects
        ' the input. Input is also refused when it ends with one entry or starts with any of five
        ' others.
        If Len(sIn) - Len(Replace(sIn, StringProtection.StringTable.GetString(6286), "")) > 1 Or Len(sIn) - Len(Replace(sIn, StringProtection.StringTable.GetString(6292), "")) > 1 Or Microsoft.VisualBasic.Right(sIn, 1) = StringProtection.StringTable.GetString(6298) Or Microsoft.VisualBasic.Left(sIn, 1) = StringProtection.StringTable.GetString(6304) Or Microsoft.VisualBasic.Left(sIn, 1) = StringProtection.StringTable.GetString(6310) Or Microsoft.VisualBasic.Left(sIn, 1) = StringProtection.StringTable.GetString(6316) Or Microsoft.VisualBasic.Left(sIn, 1) = StringProtection.StringTable.GetString(6322) Or Microsoft.VisualBasic.Left(sIn, 1) = StringProtection.StringTable.GetString(6328) Then
            ChiStr2FloatStr = False
            Exit Function
        End If

        ' When the text starts with this entry, another entry is put in front of it, so the
        ' parsers further on always see an element before it.
        If Microsoft.VisualBasic.Left(sIn, 1) = StringProtection.StringTable.GetString(6334) Then
            sIn = StringProtection.StringTable.GetString(6340) & sIn
        End If

        ' When none of the five unit entries occurs, each character is a digit on its own: three
        ' characters that OneChiStr2One maps to 2, 0 and 7 give "207". A character missing from
        ' the lookup string maps to 0 and so becomes "0" instead of causing a False result.
        If InStr(sIn, StringProtection.StringTable.GetString(6346)) = 0 And InStr(sIn, StringProtection.StringTable.GetString(6352)) = 0 And InStr(sIn, StringProtection.StringTable.GetString(6358)) = 0 And InStr(sIn, StringProtection.StringTable.GetString(6364)) = 0 And InStr(sIn, StringProtection.StringTable.GetString(6370)) = 0 Then
            sOut = ""
            ' The position of the separator entry splits the input. The separator itself is
            ' written to sOut as a different entry, and the characters on either side are mapped
            ' one by one.
            nPos = InStr(sIn, StringProtection.StringTable.GetString(6376))
            If nPos = 0 Then
                For i = 1 To Len(sIn)
                    sOut = sOut & OneChiStr2One(Mid(sIn, i, 1))
                Next
            Else
                For i = 1 To nPos - 1
                    sOut = sOut & OneChiStr2One(Mid(sIn, i, 1))
                Next
                sOut = sOut & StringProtection.StringTable.GetString(6382)
                For i = nPos + 1 To Len(sIn)
                    sOut = sOut & OneChiStr2One(Mid(sIn, i, 1))
                Next
            End If
            ChiStr2FloatStr = True
            Exit Function
        ElseIf InStr(sIn, StringProtection.StringTable.GetString(6388)) > 0 Then
            If Not ChiInt2FloatInt(Split(sIn, StringProtection.StringTable.GetString(6394))(0), x) Then
                ChiStr2FloatStr = False
                Exit Function
            End If
            sDec = Split(sIn, StringProtection.StringTable.GetString(6400))(1)
            For i = 1 To Len(sDec)
                tmp = tmp & OneChiStr2One(Mid(sDec, i, 1))
            Next
            ' The fraction digits get an entry put in front of them before they are appended to
            ' the integer value. For example, integer 12 and fraction digits 5 and 0 give "12",
            ' then that entry, then "50".
            tmp = StringProtection.StringTable.GetString(6406) & tmp
        Else
            If Not ChiInt2FloatInt(sIn, x) Then
                ChiStr2FloatStr = False
                Exit Function
            End If
        End If
        ChiStr2FloatStr = True
        sOut = x & tmp
    End Function

    ' 全几 转成 常规表示的整数
    Private Shared Function ChiInt2FloatInt(ByVal c As String, ByRef x As Double) As Boolean
        ' Splits on the largest unit entry: the part before it is multiplied by 100000000 and
        ' added to the part after it, and both parts are parsed by ChiIntBelowYi2FloatInt. Parts
        ' worth 3 and 2500 give 300002500. Without the unit, j stays 0 and the whole text is the
        ' low part.
        Dim j As Double
        Dim yy As Double
        If InStr(c, StringProtection.StringTable.GetString(6412)) > 0 Then
            If Not ChiIntBelowYi2FloatInt(Split(c, StringProtection.StringTable.GetString(6418))(0), j) Then
                ChiInt2FloatInt = False
                Exit Function
            End If
            If Not ChiIntBelowYi2FloatInt(Split(c, StringProtection.StringTable.GetString(6424))(1), yy) Then
                ChiInt2FloatInt = False
                Exit Function
            End If
        Else
            j = 0
            If Not ChiIntBelowYi2FloatInt(c, yy) Then
                ChiInt2FloatInt = False
                Exit Function
            End If
        End If
        x = j * 100000000 + yy
        ChiInt2FloatInt = True
    End Function

    ''' <summary>
    ''' Applies the same scheme one level down: the part before the unit entry is multiplied by
    ''' 10000 and added to the rest, with each side read by ChiIntBelowWan2FloatInt, so 12 and 345
    ''' give 120345. Text that starts with one entry, or holds another entry more than once, is
    ''' rejected before splitting.
    ''' </summary>
    Private Shared Function ChiIntBelowYi2FloatInt(ByVal c As String, ByRef x As Double) As Boolean
        Dim j As Double
        Dim yy As Double
        If Microsoft.VisualBasic.Left(c, 1) = StringProtection.StringTable.GetString(6430) Or Len(c) - Len(Replace(c, StringProtection.StringTable.GetString(6436), "")) > 1 Then
            ChiIntBelowYi2FloatInt = False
            Exit Function
        End If
        If InStr(c, StringProtection.StringTable.GetString(6442)) > 0 Then
            If Not ChiIntBelowWan2FloatInt(Split(c, StringProtection.StringTable.GetString(6448))(0), j) Then
                ChiIntBelowYi2FloatInt = False
                Exit Function
            End If
            If Not ChiIntBelowWan2FloatInt(Split(c, StringProtection.StringTable.GetString(6454))(1), yy) Then
                ChiIntBelowYi2FloatInt = False
                Exit Function
            End If
        Else
            j = 0
            If Not ChiIntBelowWan2FloatInt(c, yy) Then
                ChiIntBelowYi2FloatInt = False
                Exit Function
            End If
        End If
        x = j * 10000 + yy
        ChiIntBelowYi2FloatInt = True
    End Function

    ''' <summary>
    ''' Reads one group below 10000 from single characters. Each of three place-marker entries may
    ''' occur at most once. The value for a place is the character just before its marker, Ge is the
    ''' last character, and the result is Qian*1000 + Bai*100 + Shi*10 + Ge, so places worth 3, 0, 4
    ''' and 5 give 3045. A place whose marker is missing keeps an empty string and counts as 0.
    ''' </summary>
    Private Shared Function ChiIntBelowWan2FloatInt(ByVal c As String, ByRef x As Double) As Boolean
        Dim i As Byte
        Dim Qian As String
        Dim Bai As String
        Dim Shi As String
        Dim Ge As String
        Dim nPos As Double

        Qian = ""
        Bai = ""
        Shi = ""
        Ge = ""

        If Len(c) - Len(Replace(c, StringProtection.StringTable.GetString(6460), "")) > 1 Or Len(c) - Len(Replace(c, StringProtection.StringTable.GetString(6466), "")) > 1 Or Len(c) - Len(Replace(c, StringProtection.StringTable.GetString(6472), "")) > 1 Or Microsoft.VisualBasic.Left(c, 1) = StringProtection.StringTable.GetString(6478) Or Microsoft.VisualBasic.Left(c, 1) = StringProtection.StringTable.GetString(6484) Then
            ChiIntBelowWan2FloatInt = False
            Exit Function
        End If
        nPos = 0
        ' nPos counts characters in a row that map to a nonzero value and resets on any that map
        ' to 0. Two such characters side by side, such as values 2 then 3, make nPos 2 and reject
        ' the text, so digits must be separated by characters absent from the lookup string.
        For i = 1 To Len(c)
            If OneChiStr2One(Mid(c, i, 1)) = 0 Then
                nPos = 0
            Else
                nPos = nPos + 1
            End If
            If nPos > 1 Then
                ChiIntBelowWan2FloatInt = False
                Exit Function
            End If
        Next
        ' The first marker must not have either of the other two markers anywhere before it, which
        ' keeps the places in descending order. Qian is then the character directly before that
        ' marker.
        If InStr(c, StringProtection.StringTable.GetString(6490)) > 0 Then
            If InStr(Split(c, StringProtection.StringTable.GetString(6496))(0), StringProtection.StringTable.GetString(6502)) > 0 Or InStr(Split(c, StringProtection.StringTable.GetString(6508))(0), StringProtection.StringTable.GetString(6514)) > 0 Then
                ChiIntBelowWan2FloatInt = False
                Exit Function
            End If
            Qian = Mid(c, InStr(c, StringProtection.StringTable.GetString(6520)) - 1, 1)
        End If
        ' The second marker must not come after the third one, and the character just before it
        ' must not be one particular entry. Bai is then the character before the marker.
        If InStr(c, StringProtection.StringTable.GetString(6526)) > 0 Then
            If InStr(Split(c, StringProtection.StringTable.GetString(6532))(0), StringProtection.StringTable.GetString(6538)) > 0 Then
                ChiIntBelowWan2FloatInt = False
                Exit Function
            End If
            If Mid(c, InStr(c, StringProtection.StringTable.GetString(6544)) - 1, 1) = StringProtection.StringTable.GetString(6550) Then
                ChiIntBelowWan2FloatInt = False
                Exit Function
            End If
            Bai = Mid(c, InStr(c, StringProtection.StringTable.GetString(6556)) - 1, 1)
        End If
        ' The character before the third marker may not be either of two entries. Shi is then that
        ' character.
        If InStr(c, StringProtection.StringTable.GetString(6562)) > 0 Then
            If Mid(c, InStr(c, StringProtection.StringTable.GetString(6568)) - 1, 1) = StringProtection.StringTable.GetString(6574) Or Mid(c, InStr(c, StringProtection.StringTable.GetString(6580)) - 1, 1) = StringProtection.StringTable.GetString(6586) Then
                ChiIntBelowWan2FloatInt = False
                Exit Function
            End If
            Shi = Mid(c, InStr(c, StringProtection.StringTable.GetString(6592)) - 1, 1)
        End If
        ' Ge is the final character, whatever it is. A marker in that position goes through
        ' OneChiStr2One like any other character and adds its lookup position as units.
        Ge = Microsoft.VisualBasic.Right(c, 1)
        x = OneChiStr2One(Qian) * 1000 + OneChiStr2One(Bai) * 100 + OneChiStr2One(Shi) * 10 + OneChiStr2One(Ge)
        ChiIntBelowWan2FloatInt = True
    End Function
    ''' <summary>
    ''' Returns the 1-based position of c inside a lookup string from the StringTable, which serves
    ''' as that character's value, so the third character of the lookup string yields 3. A character
    ''' absent from the lookup string yields 0, because InStr returns 0.
    ''' </summary>
    Private Shared Function OneChiStr2One(ByVal c As String) As Byte
        ' The empty check is needed because InStr with an empty search string returns 1, which
        ' would turn an empty place into 1.
        If c = "" Then
            OneChiStr2One = 0
        Else
            OneChiStr2One = InStr(StringProtection.StringTable.GetString(6598), c)
        End If
    End Function
    ''' <summary>
    ''' 获取用户的授权级别 如果返回的LONG数大于0，要刷新
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetUserAuthLevel() As String
        ' Returns a one-character level taken from the registration text. The value is computed as
        ' an Integer but returned as a String. The character right after the first separator entry
        ' is parsed as decimal, or failing that as hexadecimal, so "7" gives 7 and "b" gives 11.
        ' Callers compare the result with numbers through implicit conversion, so "-1" <= 0 is
        ' True.
        Dim vLong As Integer
        Dim RegInfo As String
        RegInfo = PowerToolCenter.Register.GetRegInfo
        ' Text of one character or less, or text equal to one StringTable entry, means there is no
        ' registration, and the result is -1.
        If RegInfo.Length > 1 And RegInfo <> StringProtection.StringTable.GetString(6620) Then
            Dim serial_number As Int32
            serial_number = RegInfo.IndexOf(StringProtection.StringTable.GetString(6628))
            If serial_number >= 0 And serial_number < RegInfo.Length Then
                ' Substring with length 1 keeps exactly one character, so a valid level is 0 to 9
                ' or, through the hex fallback, 10 to 15. Any other character ends in -1.
                RegInfo = RegInfo.Substring(serial_number + 1, 1)
                If Int32.TryParse(RegInfo, vLong) Then
                    Return vLong
                Else
                    Try
                        vLong = Convert.ToInt32(RegInfo, 16)
                        Return vLong
                    Catch ex As Exception
                        Return -1
                    End Try
                End If
            Else
                Return -1
            End If
        Else
            Return -1
        End If
    End Function
 
    ''' <summary>
    ''' Word菜单自定义保存
    ''' </summary>
    Public Shared Sub AddCustomizationQAT()
        ' Writes the menu customization text held in a resource into a file, inside a folder under
        ' the local application data folder, after asking the user. Nothing happens when that
        ' folder is missing or the resource cannot be loaded. Errors during the check or the write
        ' are reported in a message box.
        Dim boo As Boolean = False
        Dim s As String
        Try
            s = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            s = s & StringProtection.StringTable.GetString(6634)
        Catch ex As Exception
            Exit Sub
        End Try
        If Not My.Computer.FileSystem.DirectoryExists(s) Then
            Exit Sub
        End If
        Dim sb As New StringBuilder
        Dim x As String
        Try
            ' Two StringTable substrings are removed from the resource text before it is used.
            ' ResetCustomizationQAT and ResetCustomizationQAT2 prepare their resource the same way
            ' before comparing it with the file on disk.
            sb = New StringBuilder(My.Resources.ResourceManager.GetObject(StringProtection.StringTable.GetString(6672)).ToString())
            sb = sb.Replace(StringProtection.StringTable.GetString(6688), "")
            sb = sb.Replace(StringProtection.StringTable.GetString(6750), "")
        Catch ex As Exception
            Exit Sub
        End Try
        Try
            '是否存在模板 
            If Not My.Computer.FileSystem.FileExists(s & StringProtection.StringTable.GetString(6812)) Then
                boo = True
            End If
            ' Whether the user is asked depends on this registry value: any value other than the
            ' expected StringTable entry leads to the prompt.
            x = My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(6844), StringProtection.StringTable.GetString(6954), "") '是否已设置
            If x <> StringProtection.StringTable.GetString(6968) Then
                boo = True
            Else
                boo = False
            End If
            If boo Then
                Dim eatAll As MsgBoxResult
                eatAll = Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(6974)), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Globals.ThisAddIn.GetMsgTitle()) 'Question标记
                If eatAll = MsgBoxResult.Yes Then '可以自动设置
                    boo = True
                Else
                    boo = False
                    ' Declining writes a registry value and leaves the customization file
                    ' untouched.
                    My.Computer.Registry.SetValue(StringProtection.StringTable.GetString(7000), StringProtection.StringTable.GetString(7110), StringProtection.StringTable.GetString(7124))
                End If
            End If
            If boo Then
                Dim LastScreenOn As String = ""
                Dim node As XElement = Nothing
                Dim fInfo As FileInfo
                fInfo = New System.IO.FileInfo(s & StringProtection.StringTable.GetString(7130))
                ' FileMode.Create fails on a read-only file, so the attribute is cleared first.
                ' Create also truncates the file, so it ends up holding only the new text.
                If fInfo.Exists = True Then fInfo.IsReadOnly = False
                Dim fs As System.IO.FileStream = New System.IO.FileStream(s & StringProtection.StringTable.GetString(7162), System.IO.FileMode.Create)
                ' Encoding.Default is the system ANSI code page on .NET Framework, so the file
                ' bytes depend on the machine's locale. The reset methods read and write with the
                ' same encoding, which keeps their string comparisons consistent.
                Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(fs, System.Text.Encoding.Default)
                sw.Write(sb)
                sw.Close()
                sw.Dispose()
                fs.Close()
                fs.Dispose()
                ' The registry value is written only after the file has been written and closed. A
                ' failure before that point skips it and goes to the error message instead.
                My.Computer.Registry.SetValue(StringProtection.StringTable.GetString(7194), StringProtection.StringTable.GetString(7304), StringProtection.StringTable.GetString(7318))
            End If
        Catch ex As Exception
            Call Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(7324)) + StringProtection.StringTable.GetString(7350) + ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Globals.ThisAddIn.GetMsgTitle())
        End Try
    End Sub
    ''' <summary>
    ''' Word菜单自定义保存
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub ResetCustomizationQAT()
        ' Restores the default customization file from the resource, with messages to the user. If
        ' the file exists, it is read and compared with the prepared resource text. A difference
        ' asks for confirmation, equal content only reports that nothing needs resetting, and a
        ' missing file is written without asking.
        Dim boo As Boolean = False
        Dim s As String
        Try
            s = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            s = s & StringProtection.StringTable.GetString(7358)
        Catch ex As Exception
            Exit Sub
        End Try
        If Not My.Computer.FileSystem.DirectoryExists(s) Then
            Exit Sub
        End If
        Dim OldSb As New StringBuilder '默认保存的模板
        Dim NowSb As New StringBuilder '当前的模板信息
        Try
            OldSb = New StringBuilder(My.Resources.ResourceManager.GetObject(StringProtection.StringTable.GetString(7396)).ToString())
            OldSb = OldSb.Replace(StringProtection.StringTable.GetString(7412), "")
            OldSb = OldSb.Replace(StringProtection.StringTable.GetString(7474), "")
        Catch ex As Exception
            Exit Sub
        End Try
        Try
            '是否存在模板
            If My.Computer.FileSystem.FileExists(s & StringProtection.StringTable.GetString(7536)) Then
                Dim fInfo As FileInfo
                fInfo = New System.IO.FileInfo(s & StringProtection.StringTable.GetString(7568))
                ' A FileStream opened with only a FileMode gets read and write access, which fails
                ' on a read-only file, so the attribute is cleared even though only reading
                ' follows.
                fInfo.IsReadOnly = False
                Dim fs As System.IO.FileStream = New System.IO.FileStream(s & StringProtection.StringTable.GetString(7600), System.IO.FileMode.Open)
                Dim sr As System.IO.StreamReader = New System.IO.StreamReader(fs, System.Text.Encoding.Default)
                NowSb = New StringBuilder(sr.ReadToEnd)
                sr.Close()
                sr.Dispose()
                fs.Close()
                fs.Dispose()
                ' CompareTo is culture-aware, and any nonzero result counts as a difference. The
                ' whole file content must equal the prepared resource text for the reset to be
                ' skipped.
                If OldSb.ToString().CompareTo(NowSb.ToString()) <> 0 Then '现在的信息和默认的信息不匹配
                    Dim eatAll As MsgBoxResult
                    eatAll = Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(7632)), MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, Globals.ThisAddIn.GetMsgTitle())
                    If eatAll = MsgBoxResult.Ok Then
                        boo = True
                    End If
                Else
                    Call Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(7658)), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
                    Exit Sub
                End If
            Else
                boo = True
            End If
            If boo Then
                Dim LastScreenOn As String = ""
                Dim node As XElement = Nothing
                Dim fInfo As FileInfo
                fInfo = New System.IO.FileInfo(s & StringProtection.StringTable.GetString(7684))
                If fInfo.Exists = True Then fInfo.IsReadOnly = False
                Dim fs As System.IO.FileStream = New System.IO.FileStream(s & StringProtection.StringTable.GetString(7716), System.IO.FileMode.Create)
                Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(fs, System.Text.Encoding.Default)
                sw.Write(OldSb)
                sw.Close()
                sw.Dispose()
                fs.Close()
                fs.Dispose()
                Call Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(7748)), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
                ' The key name includes Word's Version string, so this value is set for the
                ' running Word version only. ResetDefaultQAT writes 0 into a key built the same
                ' way.
                My.Computer.Registry.SetValue(StringProtection.StringTable.GetString(7774) + Globals.ThisAddIn.Application.Version + StringProtection.StringTable.GetString(7866), StringProtection.StringTable.GetString(7912), 1)
                My.Computer.Registry.SetValue(StringProtection.StringTable.GetString(7962), StringProtection.StringTable.GetString(8072), StringProtection.StringTable.GetString(8086))
            End If
        Catch ex As Exception
            Call Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(8092)) + StringProtection.StringTable.GetString(8118) + ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Globals.ThisAddIn.GetMsgTitle())
        End Try
    End Sub
    ''' <summary>
    ''' Word菜单自定义保存
    ''' </summary>
    Public Shared Sub ResetCustomizationQAT2()
        ' Silent variant of ResetCustomizationQAT. It acts only when a registry value equals a
        ' StringTable entry, rewrites the file when it is missing or differs from the prepared
        ' resource text, never prompts, and swallows every exception without any message.
        Dim boo As Boolean = False
        Dim s As String
        Try
            s = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            s = s & StringProtection.StringTable.GetString(8126)
        Catch ex As Exception
            Exit Sub
        End Try
        If Not My.Computer.FileSystem.DirectoryExists(s) Then
            Exit Sub
        End If
        Dim OldSb As New StringBuilder '默认保存的模板
        Dim NowSb As New StringBuilder '当前的模板信息
        Dim x As Object
        Try
            OldSb = New StringBuilder(My.Resources.ResourceManager.GetObject(StringProtection.StringTable.GetString(8164)).ToString())
            OldSb = OldSb.Replace(StringProtection.StringTable.GetString(8180), "")
            OldSb = OldSb.Replace(StringProtection.StringTable.GetString(8242), "")
        Catch ex As Exception
            Exit Sub
        End Try
        Try
            x = My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(8304), StringProtection.StringTable.GetString(8414), "") '是否已设置
            ' Any other registry value ends the method without touching the file.
            If x = StringProtection.StringTable.GetString(8428) Then
                If My.Computer.FileSystem.FileExists(s & StringProtection.StringTable.GetString(8434)) Then
                    Dim fInfo As FileInfo
                    fInfo = New System.IO.FileInfo(s & StringProtection.StringTable.GetString(8466))
                    fInfo.IsReadOnly = False
                    Dim fs As System.IO.FileStream = New System.IO.FileStream(s & StringProtection.StringTable.GetString(8498), System.IO.FileMode.Open)
                    Dim sr As System.IO.StreamReader = New System.IO.StreamReader(fs, System.Text.Encoding.Default)
                    NowSb = New StringBuilder(sr.ReadToEnd)
                    sr.Close()
                    sr.Dispose()
                    fs.Close()
                    fs.Dispose()
                    ' Identical content exits at once, so the registry value at the end is only
                    ' written after an actual rewrite.
                    If OldSb.ToString().CompareTo(NowSb.ToString()) <> 0 Then '现在的信息和默认的信息不匹配
                        boo = True
                    Else
                        boo = False
                        Exit Sub
                    End If
                Else
                    boo = True
                End If
            Else
                Exit Sub
            End If
            If boo = True Then
                Dim LastScreenOn As String = ""
                Dim node As XElement = Nothing
                Dim fInfo As FileInfo
                fInfo = New System.IO.FileInfo(s & StringProtection.StringTable.GetString(8530))
                If fInfo.Exists = True Then fInfo.IsReadOnly = False
                Dim fs As System.IO.FileStream = New System.IO.FileStream(s & StringProtection.StringTable.GetString(8562), System.IO.FileMode.Create)
                Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(fs, System.Text.Encoding.Default)
                sw.Write(OldSb)
                sw.Close()
                sw.Dispose()
                fs.Close()
                fs.Dispose()
                My.Computer.Registry.SetValue(StringProtection.StringTable.GetString(8594), StringProtection.StringTable.GetString(8704), StringProtection.StringTable.GetString(8718))
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' 恢复自定义菜单
    ''' </summary>
    Public Shared Sub ResetDefaultQAT()
        ' Undoes the customization. When a registry value equals a StringTable entry and the user
        ' confirms, the customization file is deleted and a registry value for the running Word
        ' version is set to 0. Any other registry value only shows an information message.
        Try
            Dim s As String = My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(8724), StringProtection.StringTable.GetString(8834), "")
            If s = StringProtection.StringTable.GetString(8848) Then
                Dim eatAll As MsgBoxResult = Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(8854)), MsgBoxStyle.OkCancel + MsgBoxStyle.Question, Globals.ThisAddIn.GetMsgTitle()) 'Question标记
                If eatAll = MsgBoxResult.Ok Then
                    Dim folderPath As String
                    folderPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
                    folderPath = folderPath & StringProtection.StringTable.GetString(8880)
                    If (My.Computer.FileSystem.FileExists(folderPath & StringProtection.StringTable.GetString(8918))) Then
                        Dim fInfo As FileInfo
                        fInfo = New System.IO.FileInfo(folderPath & StringProtection.StringTable.GetString(8950))
                        ' A read-only file cannot be deleted, so the attribute is cleared first.
                        If fInfo.Exists = True Then fInfo.IsReadOnly = False
                        fInfo = Nothing
                        My.Computer.FileSystem.DeleteFile(folderPath & StringProtection.StringTable.GetString(8982))
                    End If
                    My.Computer.Registry.SetValue(StringProtection.StringTable.GetString(9014) + Globals.ThisAddIn.Application.Version + StringProtection.StringTable.GetString(9106), StringProtection.StringTable.GetString(9152), 0)
                    Call Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(9202)), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
                End If
                ' This runs whether the user chose OK or Cancel, so a cancelled reset also clears
                ' the registry value.
                My.Computer.Registry.SetValue(StringProtection.StringTable.GetString(9228), StringProtection.StringTable.GetString(9338), "")
            Else
                Call Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(9352)), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
            End If
        Catch ex As Exception
            Call Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(9378)) + StringProtection.StringTable.GetString(9404) + ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Globals.ThisAddIn.GetMsgTitle())
        End Try
    End Sub

    ''' <summary>
    ''' 检测更新
    ''' </summary>
    ''' <param name="ShowNotTip">是否显示没有更新的提示</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CheckUpdate(Optional ByVal ShowNotTip As Boolean = False, Optional ByVal ActKey As String = "") As Boolean
        ' Asks the registration service for a newer version and, if the user agrees, logs the
        ' update and starts an updater program with the download address. Automatic calls pass
        ' ShowNotTip False and stay silent unless an update exists. Manual calls pass True, which
        ' forces the check and reports every outcome. Returns True only after the update log call
        ' succeeded; any exception ends in False.
        Dim noBD As Boolean = True
        Dim bRet As Boolean = False
        Dim wordapp As Word.Application = Globals.ThisAddIn.Application
        Dim NewVersion As String = "" '服务器方传过来的新版本号
        Dim UpdateNotes As String = "" '服务器传过来的更新说明
        Dim UpdateUrl As String
        Dim UserRegNumber As String = PowerToolCenter.Register.GetMachineNumber()
        Dim RegAuths = New melvavan.RegAuthV2.AddinRegAuthV2
        ' DoEvents lets Word process pending window messages before the blocking network calls
        ' that follow.
        System.Windows.Forms.Application.DoEvents()
        Try
            Dim Connected As Boolean
            Dim flags As UInteger
            Try
                Connected = InternetGetConnectedState(flags, 0)
            Catch ex As DllNotFoundException
                ' Without wininet (not Windows) the framework's own network check answers.
                Connected = System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable()
            End Try
            If Connected Then
                ' A result of -100 from GetActNums clears the stored registration and invalidates
                ' the whole ribbon, so its callbacks are asked again, and no update is offered.
                Dim ret As Integer = PowerToolCenter.Register.GetActNums(ActKey)
                If ret = -100 Then
                    PowerToolCenter.Register.ClearUserRegInfo()
                    ribbon.Invalidate()
                    Return False
                End If
                Dim UpdateState As String = My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(9412), StringProtection.StringTable.GetString(9504), "")
                ' For users with a level of 0 or less, the stored update setting is replaced by a
                ' fixed StringTable value, so their automatic check does not depend on the
                ' registry.
                If GetUserAuthLevel() <= 0 Then UpdateState = StringProtection.StringTable.GetString(9528)
                If UpdateState.ToLower = StringProtection.StringTable.GetString(9542) Or ShowNotTip Then
                    '获取当前软件的版本号
                    Dim CurVer As String = GetCurrentVersion()
                    ' With Expect100Continue False, a web request sends its body at once instead
                    ' of first waiting for a 100-Continue reply.
                    System.Net.ServicePointManager.Expect100Continue = False
                    '网络代理设定
                    RegAuths.Proxy = System.Net.WebRequest.GetSystemWebProxy()
                    UserRegNumber = PowerToolCenter.Register.GetMachineNumber()
                    ' GetUpdateState returning Nothing means the server offers nothing for this
                    ' machine, level and version. Only a manual check tells the user.
                    Dim ta As melvavan.RegAuthV2.UpdateNoteItem = RegAuths.GetUpdateState(UserRegNumber, Val(GetUserAuthLevel()), CurVer)
                    If ta Is Nothing Then
                        If ShowNotTip Then Call Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(9554)) & StringProtection.StringTable.GetString(9580) & GetCurrentVersion() & AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(9600)), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
                        Return False
                    End If
                    UpdateUrl = AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(9626))
                    If CurVer = "" Then
                        noBD = False
                    ElseIf noBD Then
                        NewVersion = ta.UpdateVersion
                        Dim lang As String = AddinCommon.CommonModule.GetLanguageString().ToUpper
                        ' Versions are compared as strings, which orders them correctly only when
                        ' both have the same number of characters, as in "120305" being greater
                        ' than "120210". The update is offered only when its UpdateFlag is at most
                        ' the user's level.
                        If NewVersion.CompareTo(CurVer) > 0 Then
                            If ta.UpdateFlag <= GetUserAuthLevel() Then
                                noBD = False
                                Dim uList As melvavan.RegAuthV2.UpdateNoteItem()
                                uList = RegAuths.GetUpdateNoteRecord(UserRegNumber, Val(GetUserAuthLevel()), CurVer)
                                UpdateNotes = ""
                                ' The address passed to the updater depends on the UI language:
                                ' one StringTable language code selects the CHT address, and
                                ' anything else selects the CHS one.
                                If lang = StringProtection.StringTable.GetString(9648) Then
                                    UpdateUrl = ta.UpdateUrlCHT
                                    For Each u As melvavan.RegAuthV2.UpdateNoteItem In uList
                                        UpdateNotes += u.NoteCHT.Replace(StringProtection.StringTable.GetString(9658), StringProtection.StringTable.GetString(9666)) + StringProtection.StringTable.GetString(9674)
                                    Next
                                Else
                                    UpdateUrl = ta.UpdateUrlCHS

                                    For Each u As melvavan.RegAuthV2.UpdateNoteItem In uList
                                        UpdateNotes += u.NoteCHS.Replace(StringProtection.StringTable.GetString(9686), StringProtection.StringTable.GetString(9694)) + StringProtection.StringTable.GetString(9702)
                                    Next
                                End If
                                If UpdateNotes <> "" Then
                                    UpdateNotes = UpdateNotes.Substring(0, UpdateNotes.Length - 2)
                                End If
                            End If
                        End If
                    Else
                        noBD = True
                    End If
                    If noBD = False Then
                        ' NewVersion is cut into three two-character pieces joined by StringTable
                        ' separators, so "120305" shows as 12, 03 and 05. A value shorter than six
                        ' characters makes Substring throw, and the outer catch then returns
                        ' False.
                        Dim msgver As String = StringProtection.StringTable.GetString(9714) + NewVersion.Substring(0, 2) + StringProtection.StringTable.GetString(9722) + NewVersion.Substring(2, 2) + StringProtection.StringTable.GetString(9728) + NewVersion.Substring(4, 2)
                        Dim frm = New PowerToolCenter.frmUpdateNote
                        frm.NewVersion = msgver
                        Dim DlgResult As DialogResult = frm.ShowDialog()
                        If DlgResult = System.Windows.Forms.DialogResult.Yes Then
                            System.Net.ServicePointManager.Expect100Continue = False
                            ' The update is logged with the server before anything is launched. If
                            ' logging fails, nothing is started, and only a manual check tells the
                            ' user.
                            Dim SetRet As Boolean = RegAuths.SetUpdateLogV3(My.Computer.Name, ActKey, UserRegNumber, CurVer, NewVersion, My.Computer.Name)
                            If SetRet Then
                                Dim nAuthLevel As Integer = GetUserAuthLevel()
                                Try
                                    ' Hidden ribbon controls are shown for levels above 1 and
                                    ' hidden for every other level. Errors there do not stop the
                                    ' update.
                                    If nAuthLevel > 1 Then
                                        showHiddenControl(True)
                                    ElseIf nAuthLevel < 0 Then
                                        showHiddenControl(False)
                                    Else
                                        showHiddenControl(False)
                                    End If
                                Catch ex As Exception
                                End Try
                                Dim StrTempPath As String
                                ' An updater folder stored in the registry comes first: the
                                ' StringTable file name is appended, and that program is started
                                ' with the update address as its argument.
                                StrTempPath = My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(9734), StringProtection.StringTable.GetString(9800), "")
                                StrTempPath = StrTempPath & StringProtection.StringTable.GetString(9820)
                                If (StrTempPath <> "") And My.Computer.FileSystem.FileExists(StrTempPath) Then
                                    System.Diagnostics.Process.Start(StrTempPath, UpdateUrl)
                                Else
                                    Dim UpdaterBytes() As Byte
                                    Dim AddTempPath As String
                                    ' Otherwise the updater program embedded as a resource is
                                    ' written to the temp folder and started from there, and the
                                    ' thread then sleeps for one second. Failures in this block
                                    ' are swallowed, so bRet still becomes True.
                                    UpdaterBytes = My.Resources.AutoUpdater
                                    AddTempPath = System.IO.Path.GetTempPath()
                                    StrTempPath = AddTempPath & StringProtection.StringTable.GetString(9856)
                                    Try
                                        Dim UpdaterStream As System.IO.FileStream
                                        UpdaterStream = New System.IO.FileStream(StrTempPath, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                                        Dim UpdaterWriter As System.IO.BinaryWriter = New System.IO.BinaryWriter(UpdaterStream)
                                        UpdaterWriter.Write(UpdaterBytes, 0, UpdaterBytes.Length)
                                        UpdaterWriter.Close()
                                        UpdaterStream.Close()
                                        System.Diagnostics.Process.Start(StrTempPath, UpdateUrl)
                                        System.Threading.Thread.Sleep(1000)

                                    Catch exp As Exception

                                    End Try
                                End If
                                bRet = True
                            Else
                                If ShowNotTip Then Call Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(9892)), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
                            End If
                        End If

                    Else
                        If ShowNotTip Then Call Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(9918)), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
                    End If
                End If
            Else
                If ShowNotTip Then Call Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(9944)), MsgBoxStyle.Critical, Globals.ThisAddIn.GetMsgTitle())
            End If
            Return bRet
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds the version string the update check compares, dropping the major number and joining
    ''' minor, build and revision. Right(prefix &amp; part, 2) keeps two characters, so a one-digit
    ''' build or revision gets the prefix's last character in front of it, and a value of 100 or
    ''' more is cut to its last two digits. The minor number is used as it is.
    ''' </summary>
    Public Shared Function GetCurrentVersion() As String
        Dim CurVer As String
        CurVer = Assembly.GetExecutingAssembly().GetName().Version.ToString()
        Dim strs() As String = CurVer.Split("."c)
        CurVer = strs(1) + Right(StringProtection.StringTable.GetString(9970) + strs(2), 2) + Right(StringProtection.StringTable.GetString(9976) + strs(3), 2)
        Return CurVer
    End Function
    ''' <summary>
    ''' Turns off the display of paragraph marks and all formatting marks in the active window when
    ''' the registry value converts to 1. The string is compared with the number by implicit
    ''' conversion. Errors, such as there being no active window, are ignored.
    ''' </summary>
    Public Shared Sub CheckSetAppOptions()
        Dim wordapp As Word.Application = Globals.ThisAddIn.Application
        Dim flas As String
        flas = My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(9982), StringProtection.StringTable.GetString(10084), StringProtection.StringTable.GetString(10114))
        If flas = 1 Then
            Try
                With wordapp
                    .ActiveWindow.View.ShowParagraphs = False
                    .ActiveWindow.View.ShowAll = False
                    .ActiveWindow.ActivePane.View.ShowAll = False
                End With
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Shows, creates or hides the pane titled PaneName for the active Word window, matching by
    ''' title and window together because each Word window has its own task panes. newPane is used
    ''' only when no such pane exists and value is True. A new pane is 220 wide and fixed to the
    ''' right edge. Returns the pane, or Nothing on any error.
    ''' </summary>
    Public Shared Function ShowCustomTaskPane(ByVal PaneName As String, ByVal newPane As System.Windows.Forms.UserControl, Optional ByVal value As Boolean = True) As Microsoft.Office.Tools.CustomTaskPane
        Dim v As String = PaneName
        Try
            For intPos As Integer = 0 To Globals.ThisAddIn.CustomTaskPanes.Count - 1
                currentTaskPane = Globals.ThisAddIn.CustomTaskPanes.Item(intPos)
                ' The loop hides only panes that both have another title and belong to another
                ' window. Other panes on the active window, and panes with this title on other
                ' windows, keep their state.
                If Not (currentTaskPane.Title = v) And Not (currentTaskPane.Window Is Globals.ThisAddIn.Application.ActiveWindow) Then
                    currentTaskPane.Visible = False
                End If
            Next
            ' Creating a pane only when none matches keeps at most one pane per title and window,
            ' which SingleOrDefault below relies on: a second match would make it throw, and the
            ' method would return Nothing.
            If Globals.ThisAddIn.CustomTaskPanes.Where(Function(c) (c.Title = v) And (c.Window Is Globals.ThisAddIn.Application.ActiveWindow)).Count = 0 Then
                If value Then
                    currentTaskPane = Globals.ThisAddIn.CustomTaskPanes.Add(newPane, v, Globals.ThisAddIn.Application.ActiveWindow)
                    With currentTaskPane
                        .Width = 220
                        .Visible = value
                        .DockPosition = Office.MsoCTPDockPosition.msoCTPDockPositionRight
                        .DockPositionRestrict = Office.MsoCTPDockPositionRestrict.msoCTPDockPositionRestrictNoChange
                    End With
                End If
            Else
                currentTaskPane = Globals.ThisAddIn.CustomTaskPanes.SingleOrDefault(Function(c) (c.Title = v) And (c.Window Is Globals.ThisAddIn.Application.ActiveWindow))
                ' For an existing pane, value only sets its visibility, so calling with False
                ' hides the pane without removing it.
                currentTaskPane.Visible = value
            End If
            Return currentTaskPane
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Reports whether the pane titled PaneName on the active window is visible. No matching pane,
    ''' or an error such as there being no active window, gives False.
    ''' </summary>
    Public Shared Function GetCustomPaneVisible(ByVal PaneName As String) As Boolean
        Dim v As String = PaneName
        Dim xtp As Microsoft.Office.Tools.CustomTaskPane
        Try
            If Globals.ThisAddIn.CustomTaskPanes.Where(Function(c) (c.Title = v) And (c.Window Is Globals.ThisAddIn.Application.ActiveWindow)).Count > 0 Then
                xtp = Globals.ThisAddIn.CustomTaskPanes.SingleOrDefault(Function(c) (c.Title = v) And (c.Window Is Globals.ThisAddIn.Application.ActiveWindow))
                Return xtp.Visible
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Removes every task pane attached to the given Word window. ToList takes a snapshot first,
    ''' because removing items from CustomTaskPanes while a LINQ query still enumerates it would
    ''' break the enumeration. An error ends the loop silently, and any remaining panes stay.
    ''' </summary>
    Public Shared Sub RemoveCustomPane(ByVal Window As Word.Window)
        Try
            Dim vws = Globals.ThisAddIn.CustomTaskPanes.Where(Function(c) (c.Window Is Window)).ToList()
            For i As Integer = 0 To vws.Count - 1
                Dim ltp As Microsoft.Office.Tools.CustomTaskPane = vws(i)
                Globals.ThisAddIn.CustomTaskPanes.Remove(ltp)
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' 自动登录
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function AutoLogon() As Boolean
        ' Returns True without logging on when more than one process with the StringTable name is
        ' running, or when there is no internet connection. Otherwise, if the registry enables
        ' automatic logon, the stored user name and decrypted password are sent with this
        ' machine's number. Only result 1, followed by a successful SetRegInfo, returns True.
        If System.Diagnostics.Process.GetProcessesByName(StringProtection.StringTable.GetString(10120)).Count > 1 Then
            Return True
        End If
        Dim dwFlags As UInteger
        If Not InternetGetConnectedState(dwFlags, 0) Then
            Return True
        End If
        Dim a As String = My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(10138), StringProtection.StringTable.GetString(10230), "")
        If a.ToLower = StringProtection.StringTable.GetString(10252) Then
            Dim username As String = My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(10264), StringProtection.StringTable.GetString(10356), "")
            Dim userpassword As String = My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(10374), StringProtection.StringTable.GetString(10466), "")
            ' An empty stored password is passed on as it is, without decrypting.
            If userpassword.Length > 0 Then
                userpassword = PowerToolCenter.Register.DecryptPassword(userpassword)
            End If
            Try

                Dim RegAuths = New melvavan.RegAuth.AddinRegAuth
                Dim RegResult As Integer = 1
                Dim UserRegNumber As String = PowerToolCenter.Register.GetMachineNumber()
                System.Net.ServicePointManager.Expect100Continue = False
                RegResult = RegAuths.RegAuth(username, userpassword, UserRegNumber)
                Select Case RegResult
                    Case 1 '注册成功
                        Dim b As Boolean
                        ' The registration is stored with the user name, the password and six
                        ' empty fields, and the method's result is whether that store succeeded.
                        b = PowerToolCenter.Register.SetRegInfo(username, userpassword, "", "", "", "", "", "")
                        If b Then
                            Return True '真的注册成功啦 
                        Else
                            Return False '注册不成功啊 
                        End If
                    Case Else
                        Return False '不要刷新了，你根本就不是人家的VIP啊  
                End Select
            Catch ex As Exception
                Return False '网络连接或更新失败 
            End Try
        End If
        ' Reached when automatic logon is not enabled in the registry.
        Return False
    End Function

    ''' <summary>
    ''' Applies one-time Word settings when a registry value equals a StringTable entry. It shows
    ''' the formatting task pane, turns off automatic hyperlink replacement both while typing and
    ''' during AutoFormat, optionally restores a stored view, applies the stored quote setting,
    ''' refreshes one ribbon control and writes the flag's new value. The document map is switched
    ''' on whether or not the value matched. Any error silently skips the remaining steps.
    ''' </summary>
    Public Shared Sub SetCustomSettings()
        Try
            Try
                Dim a As String = My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(10482), StringProtection.StringTable.GetString(10584), StringProtection.StringTable.GetString(10614))
                If a = StringProtection.StringTable.GetString(10620) Then
                    Globals.ThisAddIn.Application.TaskPanes(Word.WdTaskPanes.wdTaskPaneFormatting).Visible = True
                    Globals.ThisAddIn.Application.Options.AutoFormatAsYouTypeReplaceHyperlinks = False
                    Globals.ThisAddIn.Application.Options.AutoFormatReplaceHyperlinks = False '取消自动超级链接
                    With Globals.ThisAddIn.Application
                        ' A stored 1 means a view type is waiting to be applied. The type is read
                        ' with a default of 3, which is WdViewType.wdPrintView, applied, and the
                        ' request is reset to 0 so that it happens only once.
                        Select Case CInt(My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(10626), StringProtection.StringTable.GetString(10756), 0))
                            Case 1
                                Dim v As Integer = My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(10784), StringProtection.StringTable.GetString(10914), 3)
                                ' Without a split window the active pane's view is set; otherwise
                                ' the window's view is set.
                                If .ActiveWindow.View.SplitSpecial = Word.WdSpecialPane.wdPaneNone Then
                                    .ActiveWindow.ActivePane.View.Type = v
                                Else
                                    .ActiveWindow.View.Type = v
                                End If
                                My.Computer.Registry.SetValue(StringProtection.StringTable.GetString(10934), StringProtection.StringTable.GetString(11064), 0)
                        End Select
                        Dim quotes As Integer = My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(11092), StringProtection.StringTable.GetString(11222), 1)
                        ' The Integer from the registry goes into Boolean options, so 0 turns
                        ' smart-quote replacement off and any other number turns it on. A missing
                        ' value defaults to 1.
                        .Options.AutoFormatAsYouTypeReplaceQuotes = quotes
                        .Options.AutoFormatReplaceQuotes = quotes
                        ' Invalidating the control makes the ribbon call its callbacks again, so
                        ' the control's state is read after these changes.
                        ribbon.InvalidateControl(StringProtection.StringTable.GetString(11292))

                        My.Computer.Registry.SetValue(StringProtection.StringTable.GetString(11326), StringProtection.StringTable.GetString(11428), StringProtection.StringTable.GetString(11458))

                    End With
                End If
                Globals.ThisAddIn.Application.ActiveWindow.DocumentMap = True
            Catch ex As Exception
            End Try
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Brings forward the settings window if one is already open, or opens a new one.
    ''' </summary>
    Public Shared Sub OpenSettingCenter(ByVal tFlag As String, Optional ByVal OfficePath As String = "")
        Try
            ' The window handle of an open settings window is kept in the registry as text. It is
            ' parsed with Int64 on 64-bit processes and Int32 on 32-bit ones, to match
            ' IntPtr.Size, and a missing or non-numeric value counts as 0.
            Dim s As String = My.Computer.Registry.GetValue(StringProtection.StringTable.GetString(11464), StringProtection.StringTable.GetString(11556), 0)
            Dim powerhwnd As IntPtr = Nothing
            If IsNumeric(s) Then
                If IntPtr.Size = 8 Then '64-bit Code
                    powerhwnd = Int64.Parse(s)
                Else '32-bit Code
                    powerhwnd = Int32.Parse(s)
                End If
            Else
                powerhwnd = 0
            End If

            Dim name As String = Space(255)
            ' GetWindowText returns 0 for a handle that no longer names a window, and also for a
            ' window without title text. Either way the stored handle is treated as stale,
            ' cleared, and reset to 0 in the registry.
            Dim getstr As Long = If(powerhwnd = 0, 0, GetWindowText(powerhwnd, name, 255))
            If getstr = 0 Then
                powerhwnd = 0
                My.Computer.Registry.SetValue(StringProtection.StringTable.GetString(11596), StringProtection.StringTable.GetString(11688), 0)
            End If
            ' A live window is restored and brought to the foreground instead of opening a second
            ' one. Otherwise a new settings form is shown modally, centred on its parent, with
            ' tFlag and OfficePath passed through.
            If powerhwnd <> 0 Then
                Call ShowWindowAsync(powerhwnd, SW_NORMAL)
                Call SetForegroundWindow(powerhwnd)
            Else
                Dim frm As PowerToolCenter.frmPowerToolCenter = New PowerToolCenter.frmPowerToolCenter(tFlag, OfficePath)
                frm.StartPosition = FormStartPosition.CenterParent
                frm.ShowDialog()
            End If
        Catch ex As Exception
            Call Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(11728)), MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
        End Try
    End Sub
    ''' <summary>
    ''' 清除本版本所用的所有最近使用的文件
    ''' </summary>
    Public Shared Sub DeleteRecentFileList(ByVal nFlag As String)
        ' Asks first, with No as the default button, then removes entries from two registry keys
        ' under the current user whose paths include Word's Version and nFlag. Only values whose
        ' data contains a StringTable marker are deleted. A key that does not exist is skipped,
        ' and any error ends the method without a message.
        Dim t As MsgBoxResult = Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(11754)), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, Globals.ThisAddIn.GetMsgTitle())
        If t = MsgBoxResult.No Then
            Exit Sub
        End If
        Try

            Dim AppName As String = StringProtection.StringTable.GetString(11808) & Globals.ThisAddIn.Application.Version & StringProtection.StringTable.GetString(11864) & nFlag & StringProtection.StringTable.GetString(11870)
            ' The key is opened writable, which DeleteValue needs; OpenSubKey returns Nothing when
            ' the key is absent.
            Dim regKey As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(AppName, True)
            Dim MRUList() As String
            Dim MRUItem As String
            If regKey IsNot Nothing Then
                ' GetValueNames returns an array, so deleting values inside the loop does not
                ' disturb the iteration.
                MRUList = regKey.GetValueNames
                For Each MRUItem In MRUList
                    Dim MRUFileName As String = regKey.GetValue(MRUItem)
                    'Get the path from the value and remove it from the file name (if there is a path) 
                    If MRUFileName.IndexOf(StringProtection.StringTable.GetString(11892)) >= 0 Then
                        MRUFileName = MRUFileName.Substring(MRUFileName.IndexOf(StringProtection.StringTable.GetString(11898)) + 1)
                        regKey.DeleteValue(MRUItem)
                    End If
                Next
            End If
            If regKey IsNot Nothing Then regKey.Close()
            AppName = StringProtection.StringTable.GetString(11904) & Globals.ThisAddIn.Application.Version & StringProtection.StringTable.GetString(11960) & nFlag & StringProtection.StringTable.GetString(11966)
            regKey = My.Computer.Registry.CurrentUser.OpenSubKey(AppName, True)

            If regKey IsNot Nothing Then
                Dim MRUList2() As String = regKey.GetValueNames
                Dim MRUItem2 As String
                For Each MRUItem2 In MRUList2
                    Dim MRUFileName As String = regKey.GetValue(MRUItem2)
                    'Get the path from the value and remove it from the file name (if there is a path) 
                    If MRUFileName.IndexOf(StringProtection.StringTable.GetString(11990)) >= 0 Then
                        MRUFileName = MRUFileName.Substring(MRUFileName.IndexOf(StringProtection.StringTable.GetString(11996)) + 1)
                        regKey.DeleteValue(MRUItem2)
                    End If
                Next
            End If
            If regKey IsNot Nothing Then regKey.Close()
            Call Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(12002)), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Applies ten replacements in a fixed order, each working on the result of the previous one.
    ''' If a replacement string contains a later search string, that text is replaced again.
    ''' </summary>
    Public Shared Function FloatToChi(ByVal sIn As String) As String
        FloatToChi = sIn.Replace(StringProtection.StringTable.GetString(12030), StringProtection.StringTable.GetString(12036))
        FloatToChi = FloatToChi.Replace(StringProtection.StringTable.GetString(12042), StringProtection.StringTable.GetString(12048))
        FloatToChi = FloatToChi.Replace(StringProtection.StringTable.GetString(12054), StringProtection.StringTable.GetString(12060))
        FloatToChi = FloatToChi.Replace(StringProtection.StringTable.GetString(12066), StringProtection.StringTable.GetString(12072))
        FloatToChi = FloatToChi.Replace(StringProtection.StringTable.GetString(12078), StringProtection.StringTable.GetString(12084))
        FloatToChi = FloatToChi.Replace(StringProtection.StringTable.GetString(12090), StringProtection.StringTable.GetString(12096))
        FloatToChi = FloatToChi.Replace(StringProtection.StringTable.GetString(12102), StringProtection.StringTable.GetString(12108))
        FloatToChi = FloatToChi.Replace(StringProtection.StringTable.GetString(12114), StringProtection.StringTable.GetString(12120))
        FloatToChi = FloatToChi.Replace(StringProtection.StringTable.GetString(12126), StringProtection.StringTable.GetString(12132))
        FloatToChi = FloatToChi.Replace(StringProtection.StringTable.GetString(12138), StringProtection.StringTable.GetString(12144))
        Return FloatToChi
    End Function

    ''' <summary>
    ''' Ten chained replacements with their own StringTable pairs. As in FloatToChi, the order
    ''' matters when a replacement produces a later search string.
    ''' </summary>
    Public Shared Function ChiToFloat(ByVal sIn As String) As String
        ChiToFloat = sIn.Replace(StringProtection.StringTable.GetString(12150), StringProtection.StringTable.GetString(12156))
        ChiToFloat = ChiToFloat.Replace(StringProtection.StringTable.GetString(12162), StringProtection.StringTable.GetString(12168))
        ChiToFloat = ChiToFloat.Replace(StringProtection.StringTable.GetString(12174), StringProtection.StringTable.GetString(12180))
        ChiToFloat = ChiToFloat.Replace(StringProtection.StringTable.GetString(12186), StringProtection.StringTable.GetString(12192))
        ChiToFloat = ChiToFloat.Replace(StringProtection.StringTable.GetString(12198), StringProtection.StringTable.GetString(12204))
        ChiToFloat = ChiToFloat.Replace(StringProtection.StringTable.GetString(12210), StringProtection.StringTable.GetString(12216))
        ChiToFloat = ChiToFloat.Replace(StringProtection.StringTable.GetString(12222), StringProtection.StringTable.GetString(12228))
        ChiToFloat = ChiToFloat.Replace(StringProtection.StringTable.GetString(12234), StringProtection.StringTable.GetString(12240))
        ChiToFloat = ChiToFloat.Replace(StringProtection.StringTable.GetString(12246), StringProtection.StringTable.GetString(12252))
        ChiToFloat = ChiToFloat.Replace(StringProtection.StringTable.GetString(12258), StringProtection.StringTable.GetString(12264))
        Return ChiToFloat
    End Function
    ''' <summary>
    ''' 检测文件是否已经转码，转码后写入一个ZIP标志
    ''' </summary>
    ''' <param name="filePath"></param>
    ''' <returns>1|2：新格式;0：旧格式</returns>
    ''' <remarks></remarks>
    Public Shared Function GetBreakFileFormat(ByVal filePath As String, Optional ByRef extName As String = "") As Integer
        ' Recognizes files written by FileConverToBreakFormat from their first 16 bytes and their
        ' last byte. A file qualifies when the count of one character in the binary text of the
        ' header equals its last byte. The header, read as UTF-16, then shows which marker it
        ' carries: 1 for the plain-name marker, 2 for the encrypted-name marker. Short files,
        ' mismatches and any I/O error return 0.
        Try
            Using fs As New System.IO.FileStream(filePath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                ' Files of 13 to 15 bytes are still read, and the header bytes past their end stay
                ' 0.
                If fs.Length >= 13 Then
                    Dim ary(15) As Byte
                    Dim iRead As Integer, flagV As Integer
                    iRead = fs.Read(ary, 0, 16)
                    fs.Seek(-1, IO.SeekOrigin.End)
                    flagV = fs.ReadByte

                    Dim flagStr As String
                    Dim sb As New System.Text.StringBuilder
                    Dim kk As Integer
                    ' Convert.ToString(b, 2) writes each byte without leading zeros, so 5 becomes
                    ' "101" and 0 becomes "0". FileConverToBreakFormat computes the byte it
                    ' appends over this same unpadded text. Each byte gives at most 8 characters,
                    ' so the count stays within 0 to 128 and fits the trailing byte.
                    For Each it In ary
                        sb.Append(Convert.ToString(it, 2))
                    Next
                    flagStr = sb.ToString
                    kk = flagStr.Count(Function(c As Char) c = StringProtection.StringTable.GetString(13916))

                    ' Comparing the two numbers as strings gives the same result as comparing them
                    ' as integers.
                    If kk.ToString.CompareTo(flagV.ToString) = 0 Then
                        ' The 16 bytes decode to 8 UTF-16 characters, the marker followed by the
                        ' start of the original extension, and extName passes them back to the
                        ' caller.
                        extName = System.Text.Encoding.Unicode.GetString(ary)
                        If extName.IndexOf(StringProtection.StringTable.GetString(13192)) >= 0 Then
                            Return 1
                        ElseIf extName.IndexOf(StringProtection.StringTable.GetString(13180)) >= 0 Then
                            Return 2
                        Else
                            Return 0
                        End If
                    Else
                        Return 0
                    End If
                Else
                    Return 0
                End If
            End Using
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Reverses FileConverToBreakFormat. It reads the header and, for format 2, the 2048-byte
    ''' encrypted name block. It then copies the AES body without its checksum byte to a temp file,
    ''' decrypts that into a second temp file, and moves the result over the source or to a new
    ''' name. Files that GetBreakFileFormat reports as 0 are left alone, and the method returns
    ''' True. On error the temp files are deleted and the exception is rethrown, mapped to localized
    ''' messages for a cancel and for two exception types named in the StringTable.
    ''' </summary>
    Public Shared Function BreakFileConverToNewFormat(ByVal filePath As String, ByVal enPwd As String, Optional ByVal deleteOld As Boolean = True, Optional ByRef return_file As String = "", Optional ByVal newPath As String = "", Optional ByVal ShowProgBar As Boolean = False, Optional ByVal prog As frmTwoLineProg = Nothing) As Boolean
        Dim bLong As Boolean
        Dim readCnt As Int64
        Dim flagV As Integer
        Dim fileFullName As String
        Dim DecryptFilePath As String = ""
        Dim tempFileName As String = "" '加密的文件名 
        Dim extName As String = ""
        ' GetTempFileName creates an empty file right away. That file later receives the copied
        ' ciphertext and is deleted after decryption or on error.
        Dim TempFilePath As String = System.IO.Path.GetTempFileName()
        Dim Canceled As Boolean = False
        Try
            flagV = GetBreakFileFormat(filePath, extName)

            If flagV = 2 Then
                bLong = True
            End If
            If flagV > 0 Then
                Dim ary As Byte() = New Byte(16) {}
                Dim ary2 As Byte() = New Byte(2048) {}
                Using fs As New System.IO.FileStream(filePath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                    If fs.CanRead = False Then
                        Throw New Exception(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(12294)))
                    ElseIf fs.Length = 0 Then
                        Throw New Exception(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(12330)))
                    Else
                        ' Only the first character of the path is used as the drive, so filePath
                        ' must be a drive-letter path; a UNC path makes DriveInfo throw. At least
                        ' 1.5 times the file size must be free: a 10,000,000-byte file needs
                        ' 15,000,000 bytes, and the number put into the message is
                        ' Ceiling(15,000,000 / 1,048,576) = 15.
                        Dim TempPath As String = filePath.Substring(0, 1)
                        Dim tmpDvr As System.IO.DriveInfo = New System.IO.DriveInfo(TempPath)
                        If fs.Length * 1.5 > tmpDvr.AvailableFreeSpace Then
                            Throw New Exception(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(12366)) & TempPath & AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(12402)) & Decimal.Ceiling((fs.Length * 1.5) / (1024 * 1024 * 1)) & AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(12438)))
                        Else
                            Dim ChunkSize As Integer = 4096 * 1000
                            Dim iRead As Integer
                            ' GetBreakFileFormat has already checked the 16-byte header. Reading
                            ' it here only moves the stream to the start of the name block or the
                            ' body.
                            iRead = fs.Read(ary, 0, 16)

                            If bLong Then
                                ' ary2 has 2049 elements but only 2048 are read, so its last byte
                                ' is always 0 and IndexOf(Chr(0), 1) always finds an end. The
                                ' writer pads the encrypted name with zeros, so the cut leaves
                                ' exactly that ciphertext.
                                iRead = fs.Read(ary2, 0, 2048)
                                tempFileName = System.Text.Encoding.ASCII.GetString(ary2)
                                If tempFileName.Length > 0 Then
                                    tempFileName = tempFileName.Substring(0, tempFileName.IndexOf(Chr(0), 1))
                                End If
                                Try
                                    ' A failure to decrypt the name is reported with its own
                                    ' localized message before any body bytes are processed.
                                    tempFileName = PowerToolCenter.Register.DecryptStringFromString_Aes(tempFileName, enPwd)
                                Catch ex As Exception
                                    Throw New Exception(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(12474)))
                                End Try
                                tempFileName = tempFileName.Trim

                            End If
                            Dim buff(ChunkSize - 1) As Byte
                            Dim aesIV(15) As Byte, aesKey(15) As Byte
                            Dim md5ComputeProvider As MD5CryptoServiceProvider = New MD5CryptoServiceProvider
                            ' Key and IV are MD5 digests of 16 bytes each, the size AES-128 needs:
                            ' the IV comes from the public key string and the key from the
                            ' password. FileConverToBreakFormat derives them the same way, so only
                            ' the same password decrypts the body. Both sides use the provider's
                            ' default CBC mode with PKCS7 padding.
                            aesIV = md5ComputeProvider.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes(PowerToolCenter.Register.PWPublicKey))
                            aesKey = md5ComputeProvider.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes(enPwd))
                            Using encryptor As New AesCryptoServiceProvider
                                encryptor.KeySize = 128
                                encryptor.Key = aesKey
                                encryptor.IV = aesIV
                                Dim decryptor As ICryptoTransform = encryptor.CreateDecryptor(encryptor.Key, encryptor.IV)
                                DecryptFilePath = System.IO.Path.GetTempFileName()
                                TempPath = DecryptFilePath.Substring(0, 1)
                                tmpDvr = New System.IO.DriveInfo(TempPath)
                                ' The temp file's drive is checked separately, because the temp
                                ' folder can be on a different drive from the source.
                                If fs.Length * 1.5 > tmpDvr.AvailableFreeSpace Then
                                    Throw New Exception(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(12510)) & TempPath & AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(12546)) & Decimal.Ceiling((fs.Length * 1.5) / (1024 * 1024 * 1)) & AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(12582)))
                                End If
                                Using decryptFS As New System.IO.FileStream(DecryptFilePath, IO.FileMode.Create, System.IO.FileAccess.Write)

                                    Using tempFS As New System.IO.FileStream(TempFilePath, IO.FileMode.Create, System.IO.FileAccess.ReadWrite)
                                        If ShowProgBar Then
                                            prog.Max2 = 100
                                        End If
                                        ' First pass: copies the rest of the source into
                                        ' TempFilePath. The trailing checksum byte is dropped by
                                        ' shortening the final read by one, detected by a short
                                        ' read or by reaching the end. With 5,000 body bytes left,
                                        ' one read returns 5,000 and 4,999 are written. A body
                                        ' that ends exactly on a chunk boundary is caught by the
                                        ' Position check.
                                        Dim rRead As Int64 = 1
                                        Do While rRead > 0
                                            rRead = fs.Read(buff, 0, ChunkSize)
                                            If rRead > 0 And (rRead < ChunkSize Or fs.Position = fs.Length) Then
                                                rRead -= 1
                                            End If
                                            readCnt += rRead
                                            tempFS.Write(buff, 0, rRead)
                                            If ShowProgBar Then
                                                ' Hiding the progress form is the cancel signal.
                                                ' Canceled is set before throwing, so the outer
                                                ' handler reports a cancel instead of a generic
                                                ' error.
                                                If prog.Visible = False Then
                                                    Canceled = True
                                                    Throw New Exception(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(12618)))
                                                End If
                                                Application.DoEvents()
                                                ' readCnt counts both passes and is divided by twice
                                                ' the file size, so the copy fills about the first
                                                ' half of the bar and the decryption the second
                                                ' half.
                                                Dim iProg As Integer = (CInt(readCnt / (fs.Length * 2) * 100))
                                                If iProg > 0 Then
                                                    prog.Value2 = iProg
                                                End If
                                            End If
                                        Loop
                                        ' Second pass: rewinds the temp file and decrypts from it,
                                        ' so the CryptoStream sees only the ciphertext, without
                                        ' the header, name block or checksum byte.
                                        tempFS.Seek(0, IO.SeekOrigin.Begin)
                                        Using cStream As New CryptoStream(tempFS, decryptor, CryptoStreamMode.Read)
                                            Try
                                                Dim buff2(ChunkSize - 1) As Byte
                                                iRead = 1
                                                Do While iRead > 0
                                                    iRead = cStream.Read(buff2, 0, ChunkSize)
                                                    decryptFS.Write(buff2, 0, iRead)
                                                    readCnt += iRead
                                                    If ShowProgBar Then
                                                        If prog.Visible = False Then
                                                            Canceled = True
                                                            Throw New Exception(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(12654)))
                                                        End If
                                                        Application.DoEvents()
                                                        Dim iProg As Integer = (CInt(readCnt / (fs.Length * 2) * 100))
                                                        If iProg > 0 Then
                                                            prog.Value2 = iProg
                                                        End If
                                                    End If
                                                Loop
                                            Catch ex As Exception
                                                ' Every error in this pass, including a padding
                                                ' error from a wrong key or a cancel, is replaced by
                                                ' one localized message. A cancel is still
                                                ' recognized later through the Canceled flag.
                                                Throw New Exception(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(12690)))
                                            Finally
                                                Try
                                                    decryptFS.Close()
                                                    cStream.Close()
                                                Catch
                                                End Try
                                            End Try
                                        End Using
                                        tempFS.Close()
                                    End Using
                                    If My.Computer.FileSystem.FileExists(TempFilePath) Then
                                        My.Computer.FileSystem.DeleteFile(TempFilePath)
                                    End If
                                End Using
                                fs.Close()
                            End Using
                        End If 
                    End If
                End Using
                If deleteOld Then 
                    ' With deleteOld, the decrypted file replaces the source in place under the
                    ' same name.
                    My.Computer.FileSystem.MoveFile(DecryptFilePath, filePath, True)
                    return_file = filePath
                Else
                    ' Without a usable newPath, the result goes next to the source. Format 2
                    ' restores the decrypted original name with the current extension. Format 1
                    ' strips the two StringTable substrings that FileConverToBreakFormat uses when
                    ' naming its output.
                    If newPath.Length = 0 Or Not My.Computer.FileSystem.DirectoryExists(newPath) Then 
                        If bLong Then
                            fileFullName = Path.Combine(Path.GetDirectoryName(filePath), tempFileName + Path.GetExtension(filePath))
                        Else
                            fileFullName = Path.Combine(Path.GetDirectoryName(filePath), Path.GetFileNameWithoutExtension(filePath).Replace(StringProtection.StringTable.GetString(13590), "").Replace(StringProtection.StringTable.GetString(13612), "") + Path.GetExtension(filePath))
                        End If
                    Else
                        If bLong Then
                            fileFullName = Path.Combine(newPath, tempFileName + Path.GetExtension(filePath))
                        Else
                            fileFullName = Path.Combine(newPath, Path.GetFileNameWithoutExtension(filePath).Replace(StringProtection.StringTable.GetString(13664), "").Replace(StringProtection.StringTable.GetString(13686), "") + Path.GetExtension(filePath))
                        End If
                    End If
                    If My.Computer.FileSystem.FileExists(fileFullName) Then 
                        Dim eatAll As MsgBoxResult = Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(12794)) & StringProtection.StringTable.GetString(12830) & fileFullName & StringProtection.StringTable.GetString(12838) & AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(12846)), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, Globals.ThisAddIn.GetMsgTitle()) 'Question标记
                        If eatAll = MsgBoxResult.No Then '不覆盖时另取带编号的文件名
                            Dim jj As Integer = 1
                            ' Numbering starts at 1 and rises until a free name is found, built
                            ' from the name, a StringTable separator and the number, with the
                            ' extension kept.
                            Dim nFile As String = Path.Combine(Path.GetDirectoryName(fileFullName), Path.GetFileNameWithoutExtension(fileFullName) + StringProtection.StringTable.GetString(12882) + jj.ToString + Path.GetExtension(fileFullName))
                            Do While My.Computer.FileSystem.FileExists(nFile)
                                jj += 1
                                nFile = Path.Combine(Path.GetDirectoryName(fileFullName), Path.GetFileNameWithoutExtension(fileFullName) + StringProtection.StringTable.GetString(12888) + jj.ToString + Path.GetExtension(fileFullName))
                            Loop
                            fileFullName = nFile
                        Else
                            Try
                                ' When overwriting, the existing file is sent to the Recycle Bin,
                                ' and an error at this step is ignored.
                                My.Computer.FileSystem.DeleteFile(fileFullName, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)

                            Catch ex As Exception
                            End Try
                        End If
                    End If
                    My.Computer.FileSystem.MoveFile(DecryptFilePath, fileFullName, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.UICancelOption.ThrowException)
                    If ShowProgBar Then prog.Value2 = prog.Max2
                    return_file = fileFullName
                End If
                ' After a successful move DecryptFilePath no longer exists; this removes it when
                ' the move did not take it.
                If My.Computer.FileSystem.FileExists(DecryptFilePath) Then
                    My.Computer.FileSystem.DeleteFile(DecryptFilePath)
                End If
            End If
            Return True
        Catch ex As Exception
            If ShowProgBar Then prog.Value2 = prog.Max2
            If My.Computer.FileSystem.FileExists(DecryptFilePath) Then
                My.Computer.FileSystem.DeleteFile(DecryptFilePath)
            End If
            If My.Computer.FileSystem.FileExists(TempFilePath) Then
                My.Computer.FileSystem.DeleteFile(TempFilePath)
            End If
            ' Exception types are matched by names from the StringTable. Type.GetType returns
            ' Nothing for a name it cannot resolve, and the mapping then never applies. This first
            ' mapping is skipped after a cancel, so the cancel message wins.
            If ex.GetType() = System.Type.GetType(StringProtection.StringTable.GetString(12894)) And Canceled = False Then
                Throw New Exception(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(13000)))
            End If
            If ex.GetType() = System.Type.GetType(StringProtection.StringTable.GetString(13036)) Then
                Throw New Exception(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(13108)))
            End If
            If Canceled Then
                Throw New Exception(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(13144)))
            End If
            Throw ex
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Encrypts a file into the layout that GetBreakFileFormat recognizes: 16 header bytes holding
    ''' a marker and the extension, then, when encrypt_filename is True, a 2048-byte block with the
    ''' AES-encrypted file name, then the AES body, and finally one checksum byte. Files already in
    ''' that layout are left alone and the method returns True, so nothing is encrypted twice. The
    ''' result either replaces the source or is written under a new name.
    ''' </summary>
    Public Shared Function FileConverToBreakFormat(ByVal filePath As String, ByVal enPwd As String, ByVal encrypt_filename As Boolean, Optional ByVal deleteOld As Boolean = True, Optional ByRef return_file As String = "", Optional ByVal newPath As String = "", Optional ByVal ShowProgBar As Boolean = False, Optional ByVal prog As frmTwoLineProg = Nothing) As Boolean
        Dim flagV As Integer
        Dim fileFullName As String '加密的文件名
        Dim TempFilePath As String = ""
        Dim tFileName As String = ""
        Dim tmpAry(2047) As Byte
        Dim extName As String = ""
        Dim readCnt As Int64 = 0
        Try  
            flagV = GetBreakFileFormat(filePath, extName)
            If flagV = 0 Then
                ' The name without its extension is encrypted as text, and its ASCII bytes fill
                ' the 2048-byte block, padded with zeros. A ciphertext longer than 2048 characters
                ' is cut at 2048.
                If encrypt_filename Then
                    extName = StringProtection.StringTable.GetString(13180) + Path.GetExtension(filePath)
                    tFileName = Path.GetFileNameWithoutExtension(filePath)
                    Dim mm As String = PowerToolCenter.Register.EncryptStringToString_Aes(tFileName, enPwd)
                    Dim bb As Byte() = System.Text.ASCIIEncoding.ASCII.GetBytes(mm)
                    For ii = 0 To 2048 - 1
                        If ii < bb.Length Then tmpAry(ii) = bb(ii) Else tmpAry(ii) = 0
                    Next
                Else
                    extName = StringProtection.StringTable.GetString(13192) + Path.GetExtension(filePath)
                End If
                ' The marker plus extension is encoded as UTF-16 and cut or zero-padded to 16
                ' bytes. Seven characters take 14 bytes and leave 2 zeros, while characters past
                ' the eighth are lost.
                Dim ext As Byte() = System.Text.UnicodeEncoding.Unicode.GetBytes(extName)
                Dim bary As Byte() = New Byte(15) {}
                Dim flary As Byte() = New Byte(0) {}
                For i = 0 To 15
                    If i < ext.Length Then
                        bary(i) = ext(i)
                    Else
                        bary(i) = 0
                    End If
                Next
                Dim sb As New System.Text.StringBuilder
                For Each it In bary
                    sb.Append(Convert.ToString(it, 2))
                Next
                Dim flagStr As String = sb.ToString
                ' One byte is enough for the checksum, since 16 bytes give at most 128 binary
                ' digits.
                Dim kk As Integer = flagStr.Count(Function(c As Char) c = StringProtection.StringTable.GetString(13922))
                flary(0) = CType(kk, Byte)
                Using fs As New System.IO.FileStream(filePath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                    If fs.CanRead = False Then
                        Throw New Exception(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(13204)))
                    ElseIf fs.Length = 0 Then
                        Throw New Exception(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(13240)))
                    Else
                        Dim TempPath As String = filePath.Substring(0, 1)
                        Dim tmpDvr As System.IO.DriveInfo = New System.IO.DriveInfo(TempPath)
                        If fs.Length * 1.5 > tmpDvr.AvailableFreeSpace Then
                            Throw New Exception(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(13276)) & TempPath & AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(13312)) & Decimal.Ceiling((fs.Length * 1.5) / (1024 * 1024 * 1)) & AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(13348)))
                        End If
                        Dim ChunkSize As Integer = 4096 * 1000
                        Dim aesIV(15) As Byte, aesKey(15) As Byte
                        Dim md5ComputeProvider As MD5CryptoServiceProvider = New MD5CryptoServiceProvider
                        aesIV = md5ComputeProvider.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes(PowerToolCenter.Register.PWPublicKey))
                        aesKey = md5ComputeProvider.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes(enPwd))
                        Using encryptor As New AesCryptoServiceProvider
                            encryptor.KeySize = 128
                            encryptor.Key = aesKey
                            encryptor.IV = aesIV
                            Dim encrypt As ICryptoTransform = encryptor.CreateEncryptor(encryptor.Key, encryptor.IV)
                            TempFilePath = System.IO.Path.GetTempFileName()
                            TempPath = TempFilePath.Substring(0, 1)
                            tmpDvr = New System.IO.DriveInfo(TempPath)
                            If fs.Length * 1.5 > tmpDvr.AvailableFreeSpace Then
                                Throw New Exception(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(13384)) & TempPath & AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(13420)) & Decimal.Ceiling((fs.Length * 1.5) / (1024 * 1024 * 1)) & AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(13456)))
                            End If
                            Using encryptFS As New System.IO.FileStream(TempFilePath, IO.FileMode.Create, System.IO.FileAccess.Write)
                                Using cStream As New CryptoStream(encryptFS, encrypt, CryptoStreamMode.Write)
                                    ' The order matters here. The header and name block go
                                    ' straight to encryptFS before any ciphertext. The checksum
                                    ' byte is written only after FlushFinalBlock has written the
                                    ' last padded block, so it becomes the file's final byte,
                                    ' where GetBreakFileFormat and the decryptor expect it.
                                    encryptFS.Seek(0, IO.SeekOrigin.Begin)
                                    encryptFS.Write(bary, 0, bary.Length)
                                    If encrypt_filename Then
                                        encryptFS.Write(tmpAry, 0, tmpAry.Length)
                                    End If
                                    If ShowProgBar Then
                                        prog.Max2 = 100
                                    End If
                                    Dim buff(ChunkSize - 1) As Byte
                                    Dim rRead As Integer = 1
                                    ' The final read returns 0 and writes nothing, which ends the
                                    ' loop. Progress is readCnt over the file size, in a single
                                    ' pass.
                                    Do While rRead > 0
                                        rRead = fs.Read(buff, 0, ChunkSize)
                                        cStream.Write(buff, 0, rRead)
                                        readCnt += rRead
                                        If ShowProgBar Then
                                            If prog.Visible = False Then
                                                Throw New Exception(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(13492)))
                                            End If
                                            Application.DoEvents()
                                            Dim iProg As Integer = (CInt(readCnt / (fs.Length) * 100))
                                            If iProg > 0 Then
                                                prog.Value2 = iProg
                                            End If
                                        End If
                                    Loop
                                    cStream.FlushFinalBlock()
                                    encryptFS.WriteByte(flary(0))
                                    encryptFS.Close()
                                    cStream.Close()
                                End Using
                            End Using
                            fs.Close()
                        End Using
                    End If
                End Using
                If deleteOld Then
                    Dim oldFile As String = filePath
                    If encrypt_filename Then
                        ' The hidden name gets a number when taken, so no earlier encrypted file is overwritten.
                        Dim jj As Integer = 0
                        ' The new name is a StringTable name plus the original extension, so the
                        ' plain file name does not appear on disk.
                        filePath = System.IO.Path.Combine(Path.GetDirectoryName(filePath), StringProtection.StringTable.GetString(13528) + Path.GetExtension(filePath))
                        Do While My.Computer.FileSystem.FileExists(filePath)
                            jj += 1
                            filePath = System.IO.Path.Combine(Path.GetDirectoryName(oldFile), StringProtection.StringTable.GetString(13528) + StringProtection.StringTable.GetString(13796) + jj.ToString + Path.GetExtension(oldFile))
                        Loop
                    End If
                    ' MoveFile with overwrite True replaces any file with that name; without
                    ' encrypt_filename that file is the source itself.
                    My.Computer.FileSystem.MoveFile(TempFilePath, filePath, True)
                    ' When the path is unchanged, MoveFile has already overwritten the original,
                    ' so deleting it would remove the new file.
                    If filePath <> oldFile Then My.Computer.FileSystem.DeleteFile(oldFile)
                    return_file = filePath
                Else
                    If newPath.Length = 0 Or Not My.Computer.FileSystem.DirectoryExists(newPath) Then
                        Dim aa As String = Path.GetDirectoryName(filePath)
                        ' A trailing separator is added when missing, because the name below is
                        ' joined by concatenation instead of Path.Combine.
                        If Microsoft.VisualBasic.Right(aa, 1) <> StringProtection.StringTable.GetString(13548) Then
                            aa = aa + StringProtection.StringTable.GetString(13554)
                        End If
                        If encrypt_filename Then
                            fileFullName = aa + StringProtection.StringTable.GetString(13560) + Path.GetExtension(filePath)
                        Else
                            ' A StringTable prefix is added and another substring is removed from
                            ' the name; BreakFileConverToNewFormat strips this same prefix again.
                            fileFullName = aa + StringProtection.StringTable.GetString(13590) + Path.GetFileNameWithoutExtension(filePath).Replace(StringProtection.StringTable.GetString(13612), "") + Path.GetExtension(filePath)
                        End If
                    Else
                        If encrypt_filename Then
                            fileFullName = Path.Combine(newPath, StringProtection.StringTable.GetString(13634) + Path.GetExtension(filePath))
                        Else
                            fileFullName = Path.Combine(newPath, StringProtection.StringTable.GetString(13664) + Path.GetFileNameWithoutExtension(filePath).Replace(StringProtection.StringTable.GetString(13686), "") + Path.GetExtension(filePath))
                        End If
                    End If
                    If My.Computer.FileSystem.FileExists(fileFullName) Then 
                        Dim eatAll As MsgBoxResult = Dialogs.CenteredDialog.CenteredMsgBox(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(13708)) & StringProtection.StringTable.GetString(13744) & fileFullName & StringProtection.StringTable.GetString(13752) & AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(13760)), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, Globals.ThisAddIn.GetMsgTitle()) 'Question标记
                        If eatAll = MsgBoxResult.No Then '不覆盖时另取带编号的文件名
                            Dim jj As Integer = 1
                            Dim nFile As String = Path.Combine(Path.GetDirectoryName(fileFullName), Path.GetFileNameWithoutExtension(fileFullName) + StringProtection.StringTable.GetString(13796) + jj.ToString + Path.GetExtension(fileFullName))
                            Do While My.Computer.FileSystem.FileExists(nFile)
                                jj += 1
                                nFile = Path.Combine(Path.GetDirectoryName(fileFullName), Path.GetFileNameWithoutExtension(fileFullName) + StringProtection.StringTable.GetString(13802) + jj.ToString + Path.GetExtension(fileFullName))
                            Loop
                            fileFullName = nFile
                        Else
                            Try
                                My.Computer.FileSystem.DeleteFile(fileFullName, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)
                            Catch e As Exception
                            End Try
                        End If
                    End If
                    My.Computer.FileSystem.MoveFile(TempFilePath, fileFullName, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.UICancelOption.ThrowException)
                    If ShowProgBar Then prog.Value2 = prog.Max2
                    return_file = fileFullName
                End If
                ' TempFilePath is normally gone after the move. This check, and the Finally block,
                ' remove it when it was not moved.
                If My.Computer.FileSystem.FileExists(TempFilePath) Then
                    My.Computer.FileSystem.DeleteFile(TempFilePath)
                End If
            End If
            Return True

        Catch ex As Exception
            If ShowProgBar Then prog.Value2 = prog.Max2
            If My.Computer.FileSystem.FileExists(TempFilePath) Then
                My.Computer.FileSystem.DeleteFile(TempFilePath)
            End If
            ' One exception type, matched by its name from the StringTable, is turned into a
            ' localized message. Every other exception is rethrown after the progress bar is
            ' filled and the temp file removed.
            If ex.GetType() = System.Type.GetType(StringProtection.StringTable.GetString(13808)) Then
                Throw New Exception(AddinCommon.CommonModule.GetLocalizedResource(StringProtection.StringTable.GetString(13880)))
            End If
            Throw ex
        Finally
            If My.Computer.FileSystem.FileExists(TempFilePath) Then
                My.Computer.FileSystem.DeleteFile(TempFilePath)
            End If
        End Try
    End Function
End Class
