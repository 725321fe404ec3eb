Imports Word = Microsoft.Office.Interop.Word

''' <summary>
''' The add-in as Word loads it: Word (through the Office runtime) creates it, hands it the
''' application, starts it and asks it for the ribbon. The members below the start are what the
''' ribbon and the forms call on the add-in.
''' </summary>
Public Class ThisAddIn

    Public Property Application As Word.Application

    Public ReadOnly Property CustomTaskPanes As New Microsoft.Office.Tools.CustomTaskPaneCollection

    Public Event Startup As EventHandler

    ''' <summary>Called by the host once Application is set, as the Office runtime does.</summary>
    Public Sub Start()
        Globals.ThisAddIn = Me
        RaiseEvent Startup(Me, EventArgs.Empty)
    End Sub

    Public Function CreateRibbonExtensibilityObject() As Microsoft.Office.Core.IRibbonExtensibility
        Return New pridetoRibbon
    End Function

    Public Function GetRStr(ByVal key As String) As String
        Return AddinCommon.CommonModule.GetLocalizedResource(key)
    End Function

    Public Function Translate(ByVal key As String) As String
        Return AddinCommon.CommonModule.GetLocalizedResource(key)
    End Function

    Public Function GetLanguageText(ByVal key As String) As String
        Return AddinCommon.CommonModule.GetLocalizedResource(key)
    End Function

    ''' <summary>The add-in's title, in the Word interface's language.</summary>
    Public Function GetMsgTitle() As String
        Select Case AddinCommon.CommonModule.GetUILanguage()
            Case AddinCommon.WordConstant.LanguageUI.zh_TW
                Return My.Resources.CommonString.MsgTitle1028
            Case AddinCommon.WordConstant.LanguageUI.en_US
                Return My.Resources.CommonString.MsgTitle1033
            Case Else
                Return My.Resources.CommonString.MsgTitle2052
        End Select
    End Function

    Public Function GetAppName(Optional ByVal index As Integer = 0) As String
        Return GetMsgTitle()
    End Function

    Public Function GetAddNameString() As String
        Return GetMsgTitle()
    End Function

    Public Function IsFormClosed(ByVal form As System.Windows.Forms.Form) As Boolean
        Return AddinCommon.CommonModule.IsFormDisposed(form)
    End Function

End Class

''' <summary>The running add-in, as the Office runtime publishes it.</summary>
Public Module Globals
    Public Property ThisAddIn As ThisAddIn
End Module
