' Stand-in for the Office core library (Microsoft.Office.Core): the ribbon interfaces Word hands to an
' add-in, command bars, file dialogs and document properties. Only the members the add-in calls.
Imports System.Windows.Forms

Namespace Microsoft.Office.Core

    Public Interface IRibbonExtensibility
        Function GetCustomUI(ByVal RibbonID As String) As String
    End Interface

    Public Interface IRibbonControl
        ReadOnly Property Id As String
        ReadOnly Property Tag As String
        ReadOnly Property Context As Object
    End Interface

    Public Interface IRibbonUI
        Sub Invalidate()
        Sub InvalidateControl(ByVal ControlID As String)
        Sub InvalidateControlMso(ByVal ControlID As String)
    End Interface

    ''' <summary>The accessibility interface of Office panes; nothing here implements it.</summary>
    Public Interface IAccessible
        ReadOnly Property accChildCount As Integer
        Default ReadOnly Property accName(ByVal varChild As Object) As String
        ReadOnly Property accRole(Optional ByVal varChild As Object = Nothing) As Object
        ReadOnly Property accState(Optional ByVal varChild As Object = Nothing) As Object
        Sub accDoDefaultAction(Optional ByVal varChild As Object = Nothing)
    End Interface

    Public Enum MsoTriState
        msoTrue = -1
        msoFalse = 0
    End Enum

    Public Enum MsoAppLanguageID
        msoLanguageIDUI = 2
    End Enum

    Public Enum MsoFileDialogType
        msoFileDialogOpen = 1
        msoFileDialogSaveAs = 2
        msoFileDialogFilePicker = 3
        msoFileDialogFolderPicker = 4
    End Enum

    Public Enum MsoCTPDockPosition
        msoCTPDockPositionLeft = 0
        msoCTPDockPositionTop = 1
        msoCTPDockPositionRight = 2
        msoCTPDockPositionBottom = 3
        msoCTPDockPositionFloating = 4
    End Enum

    Public Enum MsoCTPDockPositionRestrict
        msoCTPDockPositionRestrictNone = 0
        msoCTPDockPositionRestrictNoChange = 1
        msoCTPDockPositionRestrictNoHorizontal = 2
        msoCTPDockPositionRestrictNoVertical = 3
    End Enum

    Public Enum MsoShapeType
        msoAutoShape = 1
        msoEmbeddedOLEObject = 7
        msoFormControl = 8
        msoOLEControlObject = 12
        msoLinkedOLEObject = 10
        msoPicture = 13
        msoTextEffect = 15
        msoTextBox = 17
        msoChart = 3
        msoSmartArt = 24
    End Enum

    Public Enum MsoTextOrientation
        msoTextOrientationHorizontal = 1
    End Enum

    Public Enum MsoLineDashStyle
        msoLineSolid = 1
        msoLineSysDash = 10
    End Enum

    Public Enum MsoDocProperties
        msoPropertyTypeNumber = 1
        msoPropertyTypeBoolean = 2
        msoPropertyTypeDate = 3
        msoPropertyTypeString = 4
    End Enum

    ''' <summary>
    ''' Word's built-in commands by idMso. There is no real Word here, so each command is recorded
    ''' in Executed (the host shows it) and announced; the pressed and visible states are kept per idMso.
    ''' </summary>
    Partial Public Class CommandBars
        Public ReadOnly Executed As New List(Of String)
        Private ReadOnly pressed As New Dictionary(Of String, Boolean)
        Private ReadOnly bars As New Dictionary(Of String, CommandBar)

        ''' <summary>Announces each command run, for the application to carry out those it can.</summary>
        Public Event CommandRun(ByVal idMso As String)

        ''' <summary>
        ''' Unlike Office, which carries the command out itself, this records the idMso, flips its
        ''' pressed state for any command (not only toggles) and raises CommandRun; nothing else
        ''' happens unless a handler acts.
        ''' </summary>
        Public Sub ExecuteMso(ByVal idMso As String)
            Executed.Add(idMso)
            pressed(idMso) = Not GetPressedMso(idMso)
            RaiseEvent CommandRun(idMso)
        End Sub

        Public Function GetPressedMso(ByVal idMso As String) As Boolean
            Return pressed.ContainsKey(idMso) AndAlso pressed(idMso)
        End Function

        ''' <summary>
        ''' Always True here, whereas Office reports whether the command is available in the current
        ''' state.
        ''' </summary>
        Public Function GetEnabledMso(ByVal idMso As String) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Visibility here follows the pressed record: true until the command has run, then false
        ''' after each even number of runs; Office's visibility does not depend on running a
        ''' command.
        ''' </summary>
        Public Function GetVisibleMso(ByVal idMso As String) As Boolean
            Return Not pressed.ContainsKey(idMso) OrElse pressed(idMso)
        End Function

        ''' <summary>
        ''' Any name gives a bar, created on first use, whereas Office fails for a name it has no
        ''' bar for.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal name As Object) As CommandBar
            Get
                Dim key As String = CStr(name)
                If Not bars.ContainsKey(key) Then bars(key) = New CommandBar
                Return bars(key)
            End Get
        End Property
    End Class

    Partial Public Class CommandBar
        Public Property Visible As Boolean = True
    End Class

    Partial Public Class LanguageSettings
        Public Property UILanguage As Integer = 2052
        ''' <summary>
        ''' The id is ignored and every language type gives UILanguage, unlike Office, which answers
        ''' per type.
        ''' </summary>
        Default Public ReadOnly Property LanguageID(ByVal id As MsoAppLanguageID) As Integer
            Get
                Return UILanguage
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Office's file dialog. Show opens a WinForms dialog; where an answer was queued in Answers
    ''' (by a host script or a test), it is taken instead of asking. Asked keeps each title shown.
    ''' </summary>
    Partial Public Class FileDialog
        Public Shared ReadOnly Answers As New Queue(Of String)
        Public Shared ReadOnly Asked As New List(Of String)
        Private ReadOnly kind As MsoFileDialogType

        Public Sub New(ByVal type As MsoFileDialogType)
            kind = type
        End Sub

        Public Property Title As String = ""
        Public Property InitialFileName As String = ""
        Public Property AllowMultiSelect As Boolean
        Public Property ButtonName As String = ""
        Public ReadOnly Property Filters As New FileDialogFilters
        Public ReadOnly Property SelectedItems As New FileDialogSelectedItems
        Public ReadOnly Property DialogType As MsoFileDialogType
            Get
                Return kind
            End Get
        End Property

        ''' <summary>-1 when the user chose, 0 when cancelled, as Office answers.</summary>
        Public Function Show() As Integer
            Asked.Add(Title)
            SelectedItems.Clear()
            If Answers.Count > 0 Then
                Dim answer As String = Answers.Dequeue()
                If answer Is Nothing OrElse answer = "" Then Return 0
                For Each one As String In answer.Split("|"c)
                    SelectedItems.Add(one)
                Next
                Return -1
            End If
            Dim dlg As CommonDialog
            Select Case kind
                Case MsoFileDialogType.msoFileDialogFolderPicker
                    dlg = New FolderBrowserDialog With {.Description = Title, .SelectedPath = InitialFileName}
                Case MsoFileDialogType.msoFileDialogSaveAs
                    dlg = New SaveFileDialog With {.Title = Title, .FileName = InitialFileName}
                Case Else
                    dlg = New OpenFileDialog With {.Title = Title, .Multiselect = AllowMultiSelect, .Filter = Filters.ToFilter()}
            End Select
            If dlg.ShowDialog() <> DialogResult.OK Then Return 0
            If TypeOf dlg Is FolderBrowserDialog Then
                SelectedItems.Add(CType(dlg, FolderBrowserDialog).SelectedPath)
            Else
                For Each one As String In CType(dlg, System.Windows.Forms.FileDialog).FileNames
                    SelectedItems.Add(one)
                Next
            End If
            Return -1
        End Function

        ''' <summary>
        ''' Empty here; in Office, Execute carries out the dialog's action, opening or saving the
        ''' selected files.
        ''' </summary>
        Public Sub Execute()
        End Sub
    End Class

    ''' <summary>Office collections count from 1.</summary>
    Partial Public Class FileDialogSelectedItems
        Inherits List(Of String)

        Default Public Shadows ReadOnly Property Item(ByVal index As Integer) As String
            Get
                Return MyBase.Item(index - 1)
            End Get
        End Property
    End Class

    Partial Public Class FileDialogFilters
        Private ReadOnly list As New List(Of String())

        Public Sub Clear()
            list.Clear()
        End Sub

        ''' <summary>
        ''' Position is ignored and each filter is appended, whereas Office inserts it at Position.
        ''' </summary>
        Public Sub Add(ByVal Description As String, ByVal Extensions As String, Optional ByVal Position As Object = Nothing)
            list.Add(New String() {Description, Extensions})
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        Friend Function ToFilter() As String
            If list.Count = 0 Then Return ""
            Return String.Join("|", list.Select(Function(f) f(0) & "|" & f(1).Replace(",", ";")))
        End Function
    End Class

    ''' <summary>A document property (built-in or custom); Value is kept as given.</summary>
    Partial Public Class DocumentProperty
        Public Property Name As String
        Public Property Value As Object
        Public Property Type As MsoDocProperties

        ''' <summary>
        ''' The value, under the name the add-in reads it by: a hidden string of the add-in, which
        ''' gives the token "_51542" (see StringProtection.StringTable).
        ''' </summary>
        Public ReadOnly Property _51542 As Object
            Get
                Return Value
            End Get
        End Property
    End Class

    Partial Public Class DocumentProperties
        Implements IEnumerable
        Private ReadOnly props As New List(Of DocumentProperty)

        ''' <summary>
        ''' Looks up by name only, so a number is matched as a name and fails; Office also accepts a
        ''' 1-based index.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Object) As DocumentProperty
            Get
                Dim found As DocumentProperty = Find(CStr(index))
                If found Is Nothing Then Throw New ArgumentException("No document property named " & CStr(index))
                Return found
            End Get
        End Property

        Public Function Find(ByVal name As String) As DocumentProperty
            Return props.FirstOrDefault(Function(p) String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>
        ''' LinkToContent and LinkSource are ignored and the type defaults to string; Office needs
        ''' Type and Value for a property that is not linked.
        ''' </summary>
        Public Function Add(ByVal Name As String, ByVal LinkToContent As Boolean, Optional ByVal Type As Object = Nothing, Optional ByVal Value As Object = Nothing, Optional ByVal LinkSource As Object = Nothing) As DocumentProperty
            If Find(Name) IsNot Nothing Then Throw New ArgumentException("A document property named " & Name & " exists")
            Dim p As New DocumentProperty With {.Name = Name, .Value = Value, .Type = If(Type Is Nothing, MsoDocProperties.msoPropertyTypeString, CType(Type, MsoDocProperties))}
            props.Add(p)
            Return p
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return props.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return props.GetEnumerator()
        End Function
    End Class

    ''' <summary>The text of a shape as Office's text frame sees it.</summary>
    Partial Public Class TextFrame2
        Private ReadOnly r As Microsoft.Office.Interop.Word.Range

        Friend Sub New(ByVal text As Microsoft.Office.Interop.Word.Range)
            r = text
        End Sub

        Public ReadOnly Property HasText As MsoTriState
            Get
                Return If(r.Text.TrimEnd(ChrW(13)) <> "", MsoTriState.msoTrue, MsoTriState.msoFalse)
            End Get
        End Property

        Public ReadOnly Property TextRange As TextRange2
            Get
                Return New TextRange2(r.Text)
            End Get
        End Property
    End Class

    Partial Public Class TextRange2
        Friend Sub New(ByVal s As String)
            Text = s
        End Sub

        Public ReadOnly Property Text As String

        ''' <summary>The text without the spaces and marks around it.</summary>
        Public ReadOnly Property TrimText As TextRange2
            Get
                Return New TextRange2(Text.Trim())
            End Get
        End Property
    End Class

End Namespace
