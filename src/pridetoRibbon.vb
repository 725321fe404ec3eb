Option Strict Off
Imports System
Imports System.XML
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Tools.Word

<ComVisible(True)>
Partial Public Class pridetoRibbon
    Implements Microsoft.Office.Core.IRibbonExtensibility

    Dim localCompany As String
    Dim localAuthor As String
    Dim localEmail As String
    Dim localAddress As String

    Private isShowHiddenTab As Boolean
    Protected Shared LineSpacingRule As Word.WdLineSpacing
    Protected Shared LineSpacing As Single
    Protected Shared CharSpacing As Single
    Protected Shared CustomDocType As Integer = 0
    Protected Shared thisPageSetup As PageSetup
    ''' <summary>
    ''' Set from the user's authorization level on load (level above 1). showHiddenControl changes
    ''' it later and redraws the whole ribbon.
    ''' </summary>
    Shared isShowHiddenControl As Boolean = False
    ''' <summary>
    ''' True on load only when the authorization level is 0 or below.
    ''' </summary>
    Shared isShowRegisterControl As Boolean = True

    Private imgPowerTool As String
    ''' <summary>
    ''' Each of these flags, together with isShowHiddenTab, owns one character of the settings
    ''' string stored in the registry. The positions are SmartOp 0, SmartFmt 1, MathOp 2, ConvFmt 3,
    ''' TOCOp 4, TableOp 5, UnpackAndPack 6, FileNav 7, HiddenTab 8 and ReferOp 9, and reader and
    ''' writers must keep this order.
    ''' </summary>
    Dim isShowSmartOp As Boolean
    Dim isShowSmartFmt As Boolean
    Dim isShowMathOp As Boolean
    Dim isShowConvFmt As Boolean
    Dim isShowTOCOp As Boolean
    Dim isShowTableOp As Boolean
    Dim isShowUnpackAndPack As Boolean
    Dim isShowFileNav As Boolean
    Dim isShowReferOp As Boolean
    Shared isProUser As Boolean = True

    Private modeType As String
    Private CheckPageNo As Integer
    Private isTrimOrNot As String
    Private frmTrimSpaces As frmTrimSpace
    Private frmTransCodeFrom As frmTransCode

    Private backgroundColor As String
    Private topMargin As Single
    Private bottomMargin As Single
    Private isDeleteImage As Boolean
    Private transparency As Single
    Private brightness As Single
    Private bordercolor As Word.WdColor
    Private isBorderContainPage As Boolean
    Private BorderSelected As Boolean
    Private borderType As String
    Private imageName As String
    Private imageType As String
    Private BatchType As Object
    Private BatchTips As frmBatchProgOnly
    Private strAGIList As String
    Private isAGIProcess As Boolean
    Private ProcessCount As Integer
    Private ProcessIndex As Integer
    Private ErrorCount As Integer
    Private SuccessCount As Integer
    Private frmCalendar1 As frmCalendar
    Private frmAutoPageNums2 As frmAutoPageNums
    Private frmYearNumChange1 As frmYearNumChange
    Private frmSplitPages As frmSplitPage
    Private frmEditPos1 As frmEditPos

    ''' <summary>
    ''' True on load only when the authorization level is 9 or above.
    ''' </summary>
    Shared isShowHiddenControl3 As Boolean = False

    ''' <summary>
    ''' Reads the stored settings string and fills each flag from its own character. Each read sits
    ''' in its own Try, so a string shorter than ten characters fails only on the missing positions,
    ''' and those flags default to True. For example, a four-character string sets SmartOp through
    ''' ConvFmt from the string and leaves the other six flags True.
    ''' </summary>
    Private Sub LoadTabSettings()
        Dim tabSettings As String = CStr(My.Computer.Registry.GetValue("", "", ""))
        Try
            isShowSmartOp = (tabSettings.Substring(0, 1) = "")
        Catch ex As Exception
            isShowSmartOp = True
        End Try
        Try
            isShowSmartFmt = (tabSettings.Substring(1, 1) = "")
        Catch ex As Exception
            isShowSmartFmt = True
        End Try
        Try
            isShowMathOp = (tabSettings.Substring(2, 1) = "")
        Catch ex As Exception
            isShowMathOp = True
        End Try
        Try
            isShowConvFmt = (tabSettings.Substring(3, 1) = "")
        Catch ex As Exception
            isShowConvFmt = True
        End Try
        Try
            isShowTOCOp = (tabSettings.Substring(4, 1) = "")
        Catch ex As Exception
            isShowTOCOp = True
        End Try
        Try
            isShowTableOp = (tabSettings.Substring(5, 1) = "")
        Catch ex As Exception
            isShowTableOp = True
        End Try
        Try
            isShowUnpackAndPack = (tabSettings.Substring(6, 1) = "")
        Catch ex As Exception
            isShowUnpackAndPack = True
        End Try
        Try
            isShowFileNav = (tabSettings.Substring(7, 1) = "")
        Catch ex As Exception
            isShowFileNav = True
        End Try
        Try
            isShowHiddenTab = (tabSettings.Substring(8, 1) = "")
        Catch ex As Exception
            isShowHiddenTab = True
        End Try
        Try
            isShowReferOp = (tabSettings.Substring(9, 1) = "")
        Catch ex As Exception
            isShowReferOp = True
        End Try
    End Sub

    ''' <summary>
    ''' The flag is assigned first so that the string rebuilt below already holds the new value. The
    ''' full ten-character string is then written back, and a built-in control is invalidated so
    ''' Word asks its visibility callback again.
    ''' </summary>
    Public Sub showHiddenTab(ByVal isShow As Boolean)
        isShowHiddenTab = isShow
        Dim tabSettings As String
        ' Convert.ToInt32 turns True into 1 and False into 0, so each flag becomes one digit. With
        ' every flag True except FileNav the string is "1111111011". The order must match the
        ' positions LoadTabSettings reads.
        tabSettings = Convert.ToInt32(isShowSmartOp).ToString() &
            Convert.ToInt32(isShowSmartFmt).ToString() &
            Convert.ToInt32(isShowMathOp).ToString() &
            Convert.ToInt32(isShowConvFmt).ToString() &
            Convert.ToInt32(isShowTOCOp).ToString() &
            Convert.ToInt32(isShowTableOp).ToString() &
            Convert.ToInt32(isShowUnpackAndPack).ToString() &
            Convert.ToInt32(isShowFileNav).ToString() &
            Convert.ToInt32(isShowHiddenTab).ToString() &
            Convert.ToInt32(isShowReferOp).ToString()
        My.Computer.Registry.SetValue("", "", tabSettings)
        ribbon.InvalidateControlMso("")
    End Sub

    ''' <summary>
    ''' getVisible callback. Every control wired to it follows the single hidden-tab flag.
    ''' </summary>
    Public Function ShowTabVisible(ByVal control As IRibbonControl) As Boolean
        Return isShowHiddenTab
    End Function

    ''' <summary>
    ''' Updates the one flag chosen by builtin, writes all ten flags back to the registry, and then
    ''' redraws either a whole group of tabs or only the named one.
    ''' </summary>
    Public Sub showBuiltInTab(ByVal isShow As Boolean, ByVal builtin As String)
        Dim tabSettings As String
        Select Case builtin
            Case ""
                isShowSmartFmt = isShow
            Case ""
                isShowMathOp = isShow
            Case ""
                isShowConvFmt = isShow
            Case ""
                isShowTOCOp = isShow
            Case ""
                isShowTableOp = isShow
            Case ""
                isShowUnpackAndPack = isShow
            Case ""
                isShowFileNav = isShow
            Case ""
                isShowHiddenTab = isShow
            Case ""
                isShowReferOp = isShow
            Case ""
                isShowSmartOp = isShow
        End Select
        tabSettings = Convert.ToInt32(isShowSmartOp).ToString() &
            Convert.ToInt32(isShowSmartFmt).ToString() &
            Convert.ToInt32(isShowMathOp).ToString() &
            Convert.ToInt32(isShowConvFmt).ToString() &
            Convert.ToInt32(isShowTOCOp).ToString() &
            Convert.ToInt32(isShowTableOp).ToString() &
            Convert.ToInt32(isShowUnpackAndPack).ToString() &
            Convert.ToInt32(isShowFileNav).ToString() &
            Convert.ToInt32(isShowHiddenTab).ToString() &
            Convert.ToInt32(isShowReferOp).ToString()
        My.Computer.Registry.SetValue("", "", tabSettings)
        ' This branch refreshes a custom control plus a series of built-in tabs, because a flag
        ' here feeds the visibility result of every tab in GetBuiltInTabVisible.
        If builtin = "" Then
            ribbon.InvalidateControl("")
            ribbon.InvalidateControlMso("")
            ribbon.InvalidateControlMso("")
            ribbon.InvalidateControlMso("")
            ribbon.InvalidateControlMso("")
            ribbon.InvalidateControlMso("")
            ribbon.InvalidateControlMso("")
            ribbon.InvalidateControlMso("")
            ribbon.InvalidateControlMso("")
            ' An exception from this last invalidation is swallowed, so the registry write above
            ' stands and the method still returns normally.
            Try
                ribbon.InvalidateControlMso("")
            Catch ex As Exception
            End Try
        Else
            ' The builtin argument is used directly as the idMso to refresh, so callers must pass
            ' the tab's own id.
            ribbon.InvalidateControlMso(builtin)
        End If
    End Sub

    ''' <summary>
    ''' getVisible callback for built-in tabs. The control id is trimmed to a tab name. When that
    ''' tab's own flag is False the result is True; when the flag is True the result is the flag And
    ''' isShowSmartOp, which equals isShowSmartOp. For example, TOCOp False gives True, and TOCOp
    ''' True with SmartOp False gives False.
    ''' </summary>
    Public Function GetBuiltInTabVisible(ByVal control As IRibbonControl) As Boolean
        Dim tabName As String = control.Id.Replace("", "")
        If tabName = "" Then
            If Not isShowSmartFmt Then Return True
            Return isShowSmartFmt And isShowSmartOp
        End If
        If tabName = "" Then
            If Not isShowMathOp Then Return True
            Return isShowMathOp And isShowSmartOp
        End If
        If tabName = "" Then
            If Not isShowConvFmt Then Return True
            Return isShowConvFmt And isShowSmartOp
        End If
        If tabName = "" Then
            If Not isShowTOCOp Then Return True
            Return isShowTOCOp And isShowSmartOp
        End If
        If tabName = "" Then
            If Not isShowTableOp Then Return True
            Return isShowTableOp And isShowSmartOp
        End If
        If tabName = "" Then
            If Not isShowUnpackAndPack Then Return True
            Return isShowUnpackAndPack And isShowSmartOp
        End If
        If tabName = "" Then
            If Not isShowFileNav Then Return True
            Return isShowFileNav And isShowSmartOp
        End If
        If tabName = "" Then
            If Not isShowHiddenTab Then Return True
            Return isShowHiddenTab And isShowSmartOp
        End If
        If tabName = "" Then
            If Not isShowReferOp Then Return True
            Return isShowReferOp And isShowSmartOp
        End If
        ' Ids that match none of the tab names are always reported visible.
        Return True
    End Function

    ''' <summary>
    ''' Shared, so it can be called without an instance. It invalidates the entire ribbon because
    ''' many controls may read this flag.
    ''' </summary>
    Public Shared Sub showHiddenControl(ByVal isShow As Boolean)
        isShowHiddenControl = isShow
        ribbon.Invalidate()
    End Sub

    Public Shared Sub showRegisterButtonControl(ByVal isShow As Boolean)
        isShowRegisterControl = isShow
        ' Only the one control tied to this flag is redrawn.
        ribbon.InvalidateControl("")
    End Sub

    ''' <summary>
    ''' Stores the image name and invalidates one control so that Word calls its callbacks again.
    ''' </summary>
    Public Sub showPowerToolImage(ByVal img As String)
        imgPowerTool = img
        ribbon.InvalidateControl("")
    End Sub

    ''' <summary>
    ''' Word calls this to get the ribbon XML. The resource name is built from a prefix, a language
    ''' branch and a version suffix. Versions 16 and above append their own number, so 16 gives a
    ''' suffix ending in "16", while older versions share one suffix.
    ''' </summary>
    Public Function GetCustomUI(ByVal ribbonID As String) As String Implements Microsoft.Office.Core.IRibbonExtensibility.GetCustomUI
        Dim result As String
        Dim resourcePrefix As String = ""
        Dim officeVersion As Integer = CInt(Globals.ThisAddIn.Application.Version)
        Dim versionSuffix As String
        If officeVersion >= 16 Then
            versionSuffix = "" & officeVersion.ToString()
        Else
            versionSuffix = ""
        End If
        Try
            ' Two language ids each select their own resource, and every other id uses Case Else.
            ' If the lookup or the load throws, the fallback name is tried, and an exception from
            ' that attempt is not caught here.
            Select Case AddinCommon.CommonModule.GetUILanguage()
                Case 2052
                    result = GetResourceText("" & resourcePrefix & versionSuffix & "")
                Case 1028
                    result = GetResourceText("" & resourcePrefix & versionSuffix & "")
                Case Else
                    result = GetResourceText("" & resourcePrefix & versionSuffix & "")
            End Select
        Catch ex As Exception
            result = GetResourceText("" & resourcePrefix & versionSuffix & "")
        End Try
        Return result
    End Function

    ''' <summary>
    ''' ShowDialog is modal, so this ribbon callback does not return until the form is closed.
    ''' </summary>
    Public Sub btnSetTemplatePath_Click(ByVal control As IRibbonControl)
        Dim frm As New frmSetTemplatePath()
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' onLoad callback, which runs before any other callback can invalidate controls. It saves the
    ''' shared ribbon handle and publishes the Word application to CommonModule.
    ''' </summary>
    Public Sub Ribbon_Load(ByVal ribbonUI As IRibbonUI)
        ribbon = ribbonUI
        AddinCommon.CommonModule.WordApp = Globals.ThisAddIn.Application
        ' GetUserAuthLevel is called once for each threshold. Level 0 turns on only the register
        ' control, level 2 turns on only the hidden controls, and level 9 turns on the hidden
        ' controls and the third set.
        isShowHiddenControl = CommonFunctions.GetUserAuthLevel() > 1
        isShowRegisterControl = CommonFunctions.GetUserAuthLevel() <= 0
        isShowHiddenControl3 = CommonFunctions.GetUserAuthLevel() >= 9
        ' Tab settings are loaded last so the visibility callbacks read the stored choices once
        ' Word queries them.
        LoadTabSettings()
    End Sub

    ''' <summary>
    ''' Image callback that looks the resource up by name. Icons go through the icon conversion and
    ''' everything else is cast to Image. A name with no matching resource makes GetObject return
    ''' Nothing, so GetType then throws.
    ''' </summary>
    Public Function GetImage(ByVal imageName As String) As stdole.IPictureDisp
        Dim resourceType As Type = My.Resources.ResourceManager.GetObject(imageName).GetType()
        If resourceType.Name = "" Then
            Return RunTime.ActiveXImage.IconToPicture(CType(My.Resources.ResourceManager.GetObject(imageName), System.Drawing.Icon))
        Else
            Return RunTime.ActiveXImage.ImageToPicture(CType(My.Resources.ResourceManager.GetObject(imageName), System.Drawing.Image))
        End If
    End Function

    ''' <summary>
    ''' The four text callbacks share one lookup keyed by control id and differ only in the field
    ''' they return.
    ''' </summary>
    Public Function GetRibbonLabel(ByVal control As IRibbonControl) As String
        Return AddinCommon.CommonModule.GetRibbonText(control.Id).Label
    End Function

    Public Function GetRibbonTitle(ByVal control As IRibbonControl) As String
        Return AddinCommon.CommonModule.GetRibbonText(control.Id).Title
    End Function

    Public Function GetRibbonScreentip(ByVal control As IRibbonControl) As String
        Return AddinCommon.CommonModule.GetRibbonText(control.Id).Screentip
    End Function

    Public Function GetRibbonSupertip(ByVal control As IRibbonControl) As String
        Return AddinCommon.CommonModule.GetRibbonText(control.Id).Supertip
    End Function

End Class
