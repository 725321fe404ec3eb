Imports System.IO
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Word
Imports System.Xml
Imports System.Reflection
Imports melvavan.Common
Imports System.Drawing.Printing
Imports System.Text
Imports melvavan.dllRitterSoft.Aes

Partial Public Class pridetoRibbon
    Implements Microsoft.Office.Core.IRibbonExtensibility

    ''' <summary>
    ''' Holds one set of page layout values; Single matches the point-based measures of Word's own
    ''' page setup, and the gutter side is kept as a Word gutter style.
    ''' </summary>
    Protected Structure PageSetup
        Dim TopMargin As Single
        Dim BottomMargin As Single
        Dim LeftMargin As Single
        Dim RightMargin As Single
        Dim HeaderDistance As Single
        Dim FooterDistance As Single
        Dim PageWidth As Single
        Dim PageHeight As Single
        Dim GutterPos As WdGutterStyle
        Dim Gutter As Single
    End Structure

    ''' <summary>
    ''' Shared, so the click handler and every callback use the same ribbon; it must be assigned
    ''' before a slot is saved, since a successful save calls InvalidateControl on it.
    ''' </summary>
    Protected Shared ribbon As IRibbonUI

    '是否有外网
    Private Shared IsShowNetListButtonFlag As Boolean
    '是否注册
    Private Shared IsRegisteredDocumentFlag As Boolean
    '是否显示称重按钮
    Private Shared IsShowInternalVisibleFlag As Boolean

    ''' <summary>
    ''' 关于设置文件,保存每个文件对所关联的全宗、目录、案卷信息
    ''' </summary>
    ''' <param name="control"></param>
    ''' <remarks></remarks>
    Public Sub btnSetCurrentFilePath_Click(ByVal control As IRibbonControl)
        ' Stays False unless a slot already holds exactly the same path, which selects the
        ' duplicate warning below.
        Dim bFound As Boolean = False
        ' A document in protected view skips all slot work and only gets the information message
        ' at the end.
        If Globals.ThisAddIn.Application.ActiveProtectedViewWindow Is Nothing Then
            Dim sCurrentFile As String
            Dim oXmlnode As XmlNode
            Dim i As Integer
            '-- 得到完整的路径和文件名
            sCurrentFile = Globals.ThisAddIn.Application.ActiveDocument.Path
            ' Word gives an empty Path for a document that was never saved, so there is nothing to
            ' store and the user is warned.
            If sCurrentFile = "" Then
                MsgBox(Globals.ThisAddIn.GetRStr(StringProtection.StringTable.GetString(62732)), MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
                Exit Sub
            End If

            ' One button id stores the full file name with its path; every other button stores
            ' only the containing folder.
            If control.Id = StringProtection.StringTable.GetString(62762) Then
                sCurrentFile = Globals.ThisAddIn.Application.ActiveDocument.FullName
            Else
                sCurrentFile = Globals.ThisAddIn.Application.ActiveDocument.Path
            End If


            ' Scans the eight slots in order. A node whose attribute is empty is passed over, not
            ' reused; only a missing node ends the scan, leaving i at that free slot. CompareTo is
            ' case-sensitive, so paths that differ only in letter case count as different.
            For i = 1 To 8
                oXmlnode = ReadCustomFileNode(customFileGroup, customFileSecondary + i.ToString, "")
                If oXmlnode Is Nothing Then Exit For
                If oXmlnode.Attributes(strLabelAttribute).Value <> "" Then
                    If sCurrentFile.CompareTo(oXmlnode.InnerText) = 0 Then
                        bFound = True
                        Exit For
                    End If
                End If
            Next
            If bFound Then
                MsgBox(Globals.ThisAddIn.GetRStr(StringProtection.StringTable.GetString(62894)), MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
            Else
                ' If all eight nodes exist and none match, the loop runs to the end and leaves i
                ' at 9, which means every slot is taken.
                If i > 8 Then
                    MsgBox(Globals.ThisAddIn.GetRStr(StringProtection.StringTable.GetString(62922)), MsgBoxStyle.Exclamation, Globals.ThisAddIn.GetMsgTitle())
                Else
                    ' Example: slots 1 to 3 exist with other paths and slot 4 is missing, so i is
                    ' 4; for D:\Docs\report.docx slot 4 gets the display name report and the full
                    ' path, and for the folder D:\Docs the name is Docs.
                    If WriteCustomFileNode(customFileGroup, customFileSecondary + i.ToString, Path.GetFileNameWithoutExtension(sCurrentFile), sCurrentFile, "", "") Then
                        ' Only after a successful write is the ribbon told to re-query the list
                        ' control and the new slot's button, so their callbacks show the new
                        ' entry.
                        ribbon.InvalidateControl(customFileGroup)
                        ribbon.InvalidateControl(customFileBtnTagStr + i.ToString)
                    End If
                End If
            End If
        Else
            MsgBox(Globals.ThisAddIn.GetRStr(StringProtection.StringTable.GetString(63068)), MsgBoxStyle.Information, Globals.ThisAddIn.GetMsgTitle())
        End If
    End Sub

    ''' <summary>
    ''' Ribbon visibility callbacks; each returns a shared flag that is set elsewhere and read again
    ''' whenever the ribbon asks.
    ''' </summary>
    Public Function ShowInternalVisible(ByVal control As IRibbonControl) As Boolean
        Return IsShowInternalVisibleFlag
    End Function

    ''' <summary>
    ''' Gives the same answer as ShowLevel1: visible for any rights level above 0.
    ''' </summary>
    Public Function ShowControlVisible2(control As Microsoft.Office.Core.IRibbonControl) As Boolean
        Return CommonFunctions.GetUserAuthLevel() > 0
    End Function


    Public Function ShowControlVisible(ByVal control As IRibbonControl) As Boolean
        Return IsShowNetListButtonFlag
    End Function

    Public Function ShowRegisterVisible(ByVal control As IRibbonControl) As Boolean
        Return IsRegisteredDocumentFlag
    End Function


    ''' <summary>
    ''' Rights thresholds: level 0 hides all four, level 2 shows Level1 and Level2, and only a level
    ''' of 9 or more shows Level9.
    ''' </summary>
    Public Function ShowLevel1(control As Microsoft.Office.Core.IRibbonControl) As Boolean
        Return CommonFunctions.GetUserAuthLevel() > 0
    End Function

    Public Function ShowLevel2(control As Microsoft.Office.Core.IRibbonControl) As Boolean
        Return CommonFunctions.GetUserAuthLevel() > 1
    End Function

    Public Function ShowLevel3(control As Microsoft.Office.Core.IRibbonControl) As Boolean
        Return CommonFunctions.GetUserAuthLevel() > 2
    End Function

    Public Function ShowLevel9(control As Microsoft.Office.Core.IRibbonControl) As Boolean
        Return CommonFunctions.GetUserAuthLevel() >= 9
    End Function

    ''' <summary>
    ''' Compares the given name with each full manifest resource name, ignoring case, reads the
    ''' first match to the end as text, and returns Nothing if no name matches.
    ''' </summary>
    Private Shared Function GetResourceText(ByVal resourceName As String) As String
        Dim asm As Assembly = Assembly.GetExecutingAssembly()
        Dim resourceNames() As String = asm.GetManifestResourceNames()
        For i As Integer = 0 To resourceNames.Length - 1
            If String.Compare(resourceName, resourceNames(i), StringComparison.OrdinalIgnoreCase) = 0 Then
                ' Using disposes the reader and its stream even when the method returns from
                ' inside the loop.
                Using reader As StreamReader = New StreamReader(asm.GetManifestResourceStream(resourceNames(i)))
                    If reader IsNot Nothing Then
                        Return reader.ReadToEnd()
                    End If
                End Using
            End If
        Next
        Return Nothing
    End Function

    End Class

Namespace My.Resources

    ''' <summary>
    ''' 公共字符串
    ''' </summary>
    ''' <remarks></remarks>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class CommonString

        ''' <summary>
        ''' Created on the first read of ResourceManager and kept for every later lookup.
        ''' </summary>
        Private Shared resourceMan As Global.System.Resources.ResourceManager

        ''' <summary>
        ''' Nothing until set; with Nothing, the lookups use the current UI culture.
        ''' </summary>
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend Sub New()
            MyBase.New()
        End Sub

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                ' Builds the manager lazily, so no resource work happens until a string is first
                ' needed.
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(StringProtection.StringTable.GetString(63176), GetType(CommonString).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        ''' <summary>
        ''' Each title property looks up one key under the culture setting; GetString returns
        ''' Nothing if the key is absent.
        ''' </summary>
        Friend Shared ReadOnly Property MsgTitle1028() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(63232), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MsgTitle1033() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(63260), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MsgTitle2052() As String
            Get
                Return ResourceManager.GetString(StringProtection.StringTable.GetString(63288), resourceCulture)
            End Get
        End Property
    End Class
End Namespace
