Imports melvavan
Imports Word = Microsoft.Office.Interop.Word
Imports Office = Microsoft.Office.Core
Imports StringProtection
Imports AddinHost

Namespace Global.AddinCommon
Module CommonModule
    Public WordApp As Word.Application

    Public StatusFlag As Boolean
    ''' <summary>
    ''' Sends one synthetic key press or release; pairing VK_CONTROL with KEYEVENTF_KEYUP lets a
    ''' caller press and then release the Control key.
    ''' </summary>
    Declare Unicode Sub KeybdEvent Lib "user32.dll" Alias "keybd_event" _
      (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)
    Public Declare Function GetWindowRect Lib "user32" Alias "GetWindowRect" _
      (ByVal hWnd As IntPtr, ByRef lpRect As RECT) As Integer
    ''' <summary>
    ''' Windows virtual-key code for the Control key, passed as bVk to KeybdEvent.
    ''' </summary>
    Public Const VK_CONTROL As Byte = 17
    Public Const KEYEVENTF_KEYUP As Byte = 2
    ''' <summary>
    ''' Fields are declared in Left, Top, Right, Bottom order so that GetWindowRect can fill the
    ''' structure by reference.
    ''' </summary>
    Public Structure RECT
        Dim Left As Integer
        Dim Top As Integer
        Dim Right As Integer
        Dim Bottom As Integer
    End Structure

    ''' <summary>
    ''' One symbol or unit entry filled by GetSymbolInfo from the attributes of a matching XML node;
    ''' fields stay Nothing when no node matches.
    ''' </summary>
    Public Structure SymbolInfo
        Dim Name As String
        Dim Symbol As String
        Dim Unit As String
        Dim Caption As String
        Dim Description As String
        Dim Remark As String
    End Structure

    Public IsRunning As Boolean = False
    Public IsEnabled As Boolean = True
    Public AutoPasteForm As melvavan.frmAutoPaste
    '自动排版窗体

    Public CustomFont As Word.Font
    '指定一个Font对象，用于自动排版时定制字体格式

    Public CustomFont2 As Word.Font
    '指定一个Font对象，用于自动排版时定制字体格式

    Public Function GetUILanguage() As Integer

        Try

            Dim languageName As String
            ' Reads one registry value as text; the three known values map to fixed LanguageUI
            ' constants.
            languageName = My.Computer.Registry.GetValue(StringTable.GetString(18676), StringTable.GetString(18778), StringTable.GetString(18802))

            Select Case languageName
                Case StringTable.GetString(18814)
                    Return WordConstant.LanguageUI.zh_CN
                Case StringTable.GetString(18824)
                    Return WordConstant.LanguageUI.zh_TW
                Case StringTable.GetString(18834)
                    Return WordConstant.LanguageUI.en_US
                Case Else
                    ' For any other value, including a missing one, the numeric UI language ID
                    ' that Word itself reports is returned.
                    Return Globals.ThisAddIn.Application.LanguageSettings(Office.MsoAppLanguageID.msoLanguageIDUI)
            End Select

        Catch ex As Exception

            ' Any failure, such as a registry read error, falls back to Simplified Chinese.
            Return WordConstant.LanguageUI.zh_CN

        End Try

    End Function

    Public Function GetRegistryOption() As String

        Try

            Dim version As String
            Dim optionValue As Integer
            version = My.Computer.Registry.GetValue(StringTable.GetString(18844), StringTable.GetString(18924), "")
            ' The key path is built from the version string read above, and the option is read as
            ' an integer that defaults to 0.
            optionValue = My.Computer.Registry.GetValue(StringTable.GetString(18956) + version + StringTable.GetString(19048), StringTable.GetString(19102), 0)
            Select Case optionValue
                ' The integer is compared with a string, so VB converts one of them before the
                ' comparison.
                Case StringTable.GetString(19126)
                    Return StringTable.GetString(19138)
                Case Else
                    Return StringTable.GetString(19148)
            End Select
        Catch ex As Exception

            Return StringTable.GetString(19158)

        End Try

    End Function
    Public Function GetLanguageString() As String
        ' The resource name is a fixed prefix followed by the numeric UI language, so each
        ' interface language reads its own resource entry.
        Return My.Resources.CommonString.ResourceManager.GetString(StringTable.GetString(19168) + CStr(GetUILanguage()))
    End Function

    Public Function LocalizeChinese(ByVal text As String) As String
        If GetUILanguage() = WordConstant.LanguageUI.zh_TW Then
            ' StrConv with vbTraditionalChinese converts Simplified characters to Traditional only
            ' when the interface is zh_TW.
            Return StrConv(text, vbTraditionalChinese)
        Else
            Return text
        End If
    End Function

    Public Function GetLocalizedResource(ByVal key As String) As String

        Try

            If GetUILanguage() = WordConstant.LanguageUI.zh_TW Then
                ' The resource key gets a language-specific suffix; if no such resource exists,
                ' GetString returns Nothing and Replace throws, which lands in the Catch.
                Return My.Resources.Resources.ResourceManager.GetString(key & StringTable.GetString(19188)).Replace(StringTable.GetString(19198), StringTable.GetString(19212))
            Else
                Return My.Resources.Resources.ResourceManager.GetString(key & StringTable.GetString(19220)).Replace(StringTable.GetString(19230), StringTable.GetString(19244))
            End If

        Catch ex As Exception

            ' On failure the caller gets the key itself back as the displayed text.
            Return key

        End Try

    End Function

    Public Function GetGanZhiYear(ByVal year As String)

        Dim BCh As Integer
        Dim AryChosenYear As String

        If Not StringTable.IsSet(168) Then
            Dim Y As Integer
            ' The last digit of the year picks one of ten names, for example "2024" gives Y = 4,
            ' and Choose is 1-based, so the fifth entry is used.
            Y = Int(Right(year, 1))
            ' The year string is converted to a number for Mod; 2024 Mod 12 = 8, which selects the
            ' ninth of the twelve names below.
            BCh = year Mod 12
            AryChosenYear = Choose(Y + 1, StringTable.GetString(19252), StringTable.GetString(19258), StringTable.GetString(19264), StringTable.GetString(19270), StringTable.GetString(19276), StringTable.GetString(19282), StringTable.GetString(19288), StringTable.GetString(19294), StringTable.GetString(19300), StringTable.GetString(19306))
        End If

        Dim AryChosenDeg As String
        ' Choose returns the (BCh + 1)th argument, so the remainders 0 to 11 map onto the twelve
        ' entries in order.
        AryChosenDeg = Choose(BCh + 1, StringTable.GetString(19312), StringTable.GetString(19318), StringTable.GetString(19324), StringTable.GetString(19330), StringTable.GetString(19336), StringTable.GetString(19342), StringTable.GetString(19348), StringTable.GetString(19354), StringTable.GetString(19360), StringTable.GetString(19366), StringTable.GetString(19372), StringTable.GetString(19378))

        Return AryChosenYear & AryChosenDeg

    End Function

    Public Function GetZodiacAnimal(ByVal year As String)

        Dim AryChosenDeg As String

        If Not StringTable.IsSet(172) Then
            Dim BCh As Integer
            ' Same remainder rule as GetGanZhiYear; for example 2024 Mod 12 = 8 picks the ninth
            ' entry.
            BCh = year Mod 12
            AryChosenDeg = Choose(BCh + 1, StringTable.GetString(19384), StringTable.GetString(19390), StringTable.GetString(19396), StringTable.GetString(19402), StringTable.GetString(19408), StringTable.GetString(19414), StringTable.GetString(19420), StringTable.GetString(19426), StringTable.GetString(19432), StringTable.GetString(19438), StringTable.GetString(19444), StringTable.GetString(19450))
        End If

        Return AryChosenDeg

    End Function

    Public Function CleanText(ByVal text As String) As String

        Dim regex As System.Text.RegularExpressions.Regex = New System.Text.RegularExpressions.Regex(StringTable.GetString(19456))

        ' Every match of the pattern is replaced with an empty string; text without matches is
        ' returned unchanged.
        Return regex.Replace(text, "")

    End Function

    ''' <summary>The texts of a ribbon control.</summary>
    Public Structure RibbonText
        Dim Label As String
        Dim Title As String
        Dim Screentip As String
        Dim Supertip As String
    End Structure

    ''' <summary>
    ''' The texts the resources hold for a ribbon control id (the id itself, and the id followed by
    ''' Title, Screentip and Supertip), in the interface's language; the id where none is held.
    ''' </summary>
    Public Function GetRibbonText(ByVal id As String) As RibbonText
        Dim texts(3) As String
        Dim suffixes() As String = {"", "Title", "Screentip", "Supertip"}
        For i As Integer = 0 To 3
            texts(i) = GetLocalizedResource(id & suffixes(i))
            If texts(i) = id & suffixes(i) Then texts(i) = id
        Next
        Return New RibbonText With {.Label = texts(0), .Title = texts(1), .Screentip = texts(2), .Supertip = texts(3)}
    End Function

    '检测窗体是否已释放
    Public Function IsFormDisposed(ByVal form As System.Windows.Forms.Form) As Boolean

        ' Returns False only for a live form; Nothing and disposed forms both count as disposed,
        ' so callers can use it before creating or reusing a form.
        If form IsNot Nothing AndAlso Not form.IsDisposed Then
            IsFormDisposed = False
            Exit Function
        End If
        Return True
    End Function

    '获取符号、单位
    Public Function GetSymbolInfo(ByVal nodeName As String) As SymbolInfo

        Dim xmlText As String

        If GetUILanguage() = WordConstant.LanguageUI.zh_TW Then
            ' The XML resource is chosen by UI language, and the same node lookup then runs on
            ' either document.
            xmlText = My.Resources.Resources.ResourceManager.GetObject(StringTable.GetString(19476)).ToString
        Else
            xmlText = My.Resources.Resources.ResourceManager.GetObject(StringTable.GetString(19510)).ToString
        End If

        Dim info As New SymbolInfo

        Try

            Dim doc As New Xml.XmlDocument
            ' With no resolver, the document does not fetch external DTDs or entities that the XML
            ' refers to.
            doc.XmlResolver = Nothing
            doc.LoadXml(xmlText)
            Dim root As Xml.XmlNode
            root = doc.SelectSingleNode(StringTable.GetString(19544))
            Dim node As Xml.XmlNode
            ' nodeName is evaluated as an XPath expression relative to the root node.
            node = root.SelectSingleNode(nodeName)

            If Not (node Is Nothing) Then

                info.Name = node.Name
                ' If any of these attributes is missing, Item returns Nothing and .Value throws,
                ' so the whole lookup ends in the Catch.
                info.Symbol = node.Attributes.Item(StringTable.GetString(19556)).Value
                info.Description = node.Attributes.Item(StringTable.GetString(19570)).Value
                info.Unit = node.Attributes.Item(StringTable.GetString(19580)).Value
                info.Caption = node.Attributes.Item(StringTable.GetString(19594)).Value
                info.Remark = node.Attributes.Item(StringTable.GetString(19616)).Value

            End If
            doc = Nothing

            ' When no node matches, an empty SymbolInfo is returned with all fields set to
            ' Nothing.
            Return info

        Catch ex As Exception

            ' For a structure, Nothing gives a default instance, so callers cannot tell a failed
            ' lookup from an unmatched node by checking for Nothing.
            Return Nothing

        End Try

    End Function

End Module

End Namespace
