' Host example: a stand-in for Word's part in running the add-in. It reads the ribbon XML the add-in
' gives, keeps a control for each element, and calls the add-in's callbacks by the names the XML
' gives them, with an IRibbonControl carrying the element's id and tag, as the Office ribbon does.
Imports System.Reflection
Imports Microsoft.Office.Core


''' <summary>The control Word hands to a callback.</summary>
Public Class RibbonControl
    Implements IRibbonControl

    Public ReadOnly Element As XElement
    Public ReadOnly Property Context As Object Implements IRibbonControl.Context

    Public Sub New(ByVal e As XElement, ByVal ctx As Object)
        Element = e
        Context = ctx
    End Sub

    Public ReadOnly Property Id As String Implements IRibbonControl.Id
        Get
            Return If(CStr(Element.Attribute("id")), If(CStr(Element.Attribute("idMso")), ""))
        End Get
    End Property

    Public ReadOnly Property Tag As String Implements IRibbonControl.Tag
        Get
            Return If(CStr(Element.Attribute("tag")), "")
        End Get
    End Property
End Class

''' <summary>The ribbon Word hands to onLoad: invalidations are recorded and announced.</summary>
Public Class RibbonUI
    Implements IRibbonUI

    Public ReadOnly Invalidated As New List(Of String)
    Public Event Changed As EventHandler

    Public Sub Invalidate() Implements IRibbonUI.Invalidate
        Invalidated.Add("*")
        RaiseEvent Changed(Me, EventArgs.Empty)
    End Sub

    Public Sub InvalidateControl(ByVal ControlID As String) Implements IRibbonUI.InvalidateControl
        Invalidated.Add(ControlID)
        RaiseEvent Changed(Me, EventArgs.Empty)
    End Sub

    Public Sub InvalidateControlMso(ByVal ControlID As String) Implements IRibbonUI.InvalidateControlMso
        Invalidated.Add(ControlID)
        RaiseEvent Changed(Me, EventArgs.Empty)
    End Sub
End Class

''' <summary>
''' Word's side of the add-in: starts it on an application, loads its ribbon and calls its
''' callbacks. The window (HostForm) and the tests both drive the add-in through this.
''' </summary>
Public Class RibbonHost
    Public Shared ReadOnly CustomUI As XNamespace = "http://schemas.microsoft.com/office/2009/07/customui"
    Public ReadOnly App As Microsoft.Office.Interop.Word.Application
    Public ReadOnly AddIn As melvavan.ThisAddIn
    Public ReadOnly Extensibility As IRibbonExtensibility
    Public ReadOnly Xml As XDocument
    Public ReadOnly UI As New RibbonUI

    ''' <summary>Starts the add-in as Word does: application, start, ribbon XML, onLoad.</summary>
    Public Sub New(ByVal application As Microsoft.Office.Interop.Word.Application)
        App = application
        AddIn = New melvavan.ThisAddIn With {.Application = application}
        AddIn.Start()
        Extensibility = AddIn.CreateRibbonExtensibilityObject()
        Xml = XDocument.Parse(Extensibility.GetCustomUI("Microsoft.Word.Document"))
        Dim onLoad As String = CStr(Xml.Root.Attribute("onLoad"))
        If onLoad IsNot Nothing Then Invoke(onLoad, UI)
    End Sub

    ''' <summary>The element of a control by its id (or idMso).</summary>
    Public Function Find(ByVal id As String) As XElement
        Dim e As XElement = Xml.Descendants().FirstOrDefault(Function(x) CStr(x.Attribute("id")) = id OrElse CStr(x.Attribute("idMso")) = id)
        If e Is Nothing Then Throw New ArgumentException("No ribbon control " & id)
        Return e
    End Function

    Public Function Control(ByVal e As XElement) As RibbonControl
        Dim win As Object = Nothing
        If App.Windows.Count > 0 Then win = App.ActiveWindow
        Return New RibbonControl(e, win)
    End Function

    ''' <summary>Calls the add-in's callback of that name with the arguments Office gives.</summary>
    Public Function Invoke(ByVal name As String, ParamArray args() As Object) As Object
        Dim m As MethodInfo = Extensibility.GetType().GetMethods(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static).FirstOrDefault(Function(x) x.Name = name AndAlso x.GetParameters().Length = args.Length)
        If m Is Nothing Then Throw New MissingMethodException("The add-in has no callback " & name & " taking " & args.Length & " arguments")
        Try
            Return m.Invoke(If(m.IsStatic, Nothing, Extensibility), args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    ''' <summary>A callback attribute of the element, called for it; dflt where it names none.</summary>
    Public Function Ask(ByVal e As XElement, ByVal attribute As String, ByVal dflt As Object) As Object
        Dim name As String = CStr(e.Attribute(attribute))
        If name Is Nothing Then Return dflt
        Return Invoke(name, Control(e))
    End Function

    Public Function Label(ByVal e As XElement) As String
        Return CStr(Ask(e, "getLabel", If(CStr(e.Attribute("label")), If(CStr(e.Attribute("id")), CStr(e.Attribute("idMso"))))))
    End Function

    Public Function Visible(ByVal e As XElement) As Boolean
        Return CBool(Ask(e, "getVisible", If(CStr(e.Attribute("visible")), "true") <> "false"))
    End Function

    Public Function Enabled(ByVal e As XElement) As Boolean
        Return CBool(Ask(e, "getEnabled", If(CStr(e.Attribute("enabled")), "true") <> "false"))
    End Function

    Public Function Pressed(ByVal e As XElement) As Boolean
        Return CBool(Ask(e, "getPressed", False))
    End Function

    ''' <summary>A click: buttons get onAction(control); toggles and check boxes also the new state.</summary>
    Public Sub Click(ByVal id As String, Optional ByVal pressed As Boolean? = Nothing)
        Activate(Find(id), pressed)
    End Sub

    Private Sub Activate(ByVal e As XElement, ByVal pressed As Boolean?)
        Dim action As String = CStr(e.Attribute("onAction"))
        If action Is Nothing Then Throw New InvalidOperationException(Control(e).Id & " has no onAction")
        If e.Name.LocalName = "toggleButton" OrElse e.Name.LocalName = "checkBox" Then
            Invoke(action, Control(e), If(pressed, Not Me.Pressed(e)))
        Else
            Invoke(action, Control(e))
        End If
    End Sub

    ''' <summary>A choice in a gallery: onAction(control, selectedId, selectedIndex).</summary>
    Public Sub Choose(ByVal galleryId As String, ByVal itemId As String)
        Dim e As XElement = Find(galleryId)
        Dim items As List(Of XElement) = e.Elements(CustomUI + "item").ToList()
        Dim index As Integer = items.FindIndex(Function(x) CStr(x.Attribute("id")) = itemId)
        Invoke(CStr(e.Attribute("onAction")), Control(e), itemId, index)
    End Sub

    ''' <summary>The menu a dynamicMenu's getContent gives, as XML.</summary>
    Public Function Content(ByVal id As String) As XElement
        Dim text As String = CStr(Ask(Find(id), "getContent", "<menu xmlns=""" & CustomUI.NamespaceName & """/>"))
        Dim menu As XElement = XElement.Parse(text)
        ' Office takes only a menu element in the customUI namespace; anything else leaves the menu empty.
        If menu.Name <> CustomUI + "menu" Then Throw New FormatException(id & ": getContent gave no customUI menu")
        Return menu
    End Function

    ''' <summary>A click on a control of a dynamic menu (it names its own callbacks).</summary>
    Public Sub ClickIn(ByVal menu As XElement, ByVal id As String, Optional ByVal pressed As Boolean? = Nothing)
        Activate(menu.DescendantsAndSelf().First(Function(x) CStr(x.Attribute("id")) = id), pressed)
    End Sub
End Class
