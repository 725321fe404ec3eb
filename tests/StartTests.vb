Imports System.Reflection
Imports System.Windows.Forms
Imports WordHost

''' <summary>The add-in starts in Word, gives its ribbon and keeps its tab choices.</summary>
Public Class StartTests

    ''' <summary>Every callback the ribbon XML names exists on the ribbon object with the signature Office calls.</summary>
    <Fact>
    Public Sub RibbonXmlNamesOnlyCallbacksOfficeCanCall()
        Using s As New Session()
            Dim t As Type = s.Host.Extensibility.GetType()
            Dim arity As New Dictionary(Of String, Integer) From {{"getLabel", 1}, {"getVisible", 1}, {"getEnabled", 1}, {"getPressed", 1}, {"getImage", 1}, {"getContent", 1}, {"getScreentip", 1}, {"getSupertip", 1}}
            Dim missing As New List(Of String)
            For Each e As XElement In s.Host.Xml.Descendants()
                For Each a As XAttribute In e.Attributes()
                    Dim n As Integer
                    If a.Name.LocalName = "onAction" Then
                        n = If(e.Name.LocalName = "gallery", 3, If(e.Name.LocalName = "toggleButton" OrElse e.Name.LocalName = "checkBox", 2, 1))
                    ElseIf Not arity.TryGetValue(a.Name.LocalName, n) Then
                        Continue For
                    End If
                    If Not t.GetMethods().Any(Function(m) m.Name = a.Value AndAlso m.GetParameters().Length = n) Then missing.Add(a.Value & "/" & n)
                Next
            Next
            Assert.Empty(missing)
            Assert.Equal("Ribbon_Load", CStr(s.Host.Xml.Root.Attribute("onLoad")))
        End Using
    End Sub

    ''' <summary>Ribbon_Load keeps the ribbon: a job's invalidation reaches the host.</summary>
    <Fact>
    Public Sub RibbonLoadKeepsTheRibbonForInvalidation()
        Using s As New Session()
            s.Host.Click("mnuDisplayRuler", False)
            Assert.Contains("mnuDisplayRuler", s.Host.UI.Invalidated)
        End Using
    End Sub

    ''' <summary>Unregistered, the licence-level controls stay hidden; texts come from the resources or the id.</summary>
    <Fact>
    Public Sub LicenceLevelControlsStayHiddenWhenUnregistered()
        Using s As New Session()
            For Each id As String In {"lblLevel1", "lblLevel2", "lblLevel3", "lblLevel9", "lblRegistered"}
                Assert.False(s.Host.Visible(s.Host.Find(id)), id)
            Next
            Assert.Equal("文件", s.Host.Label(s.Host.Find("grpFile")))
            Assert.Equal("版本、注册与设置中心", s.Host.Ask(s.Host.Find("btnAboutMe"), "getSupertip", Nothing))
            Assert.Equal("grpHidden", s.Host.Invoke("GetRibbonTitle", s.Host.Control(s.Host.Find("grpHidden"))))
            Assert.NotNull(s.Host.Invoke(CStr(s.Host.Xml.Root.Attribute("loadImage")), "_19686"))
        End Using
    End Sub

    ''' <summary>Hiding the add-in's extra tab is kept across a restart of Word.</summary>
    <Fact>
    Public Sub HidingTheExtraTabIsKeptAcrossARestart()
        Using s As New Session()
            Dim tab As XElement = s.Host.Find("tabHidden")
            s.Host.Click("SwitchTabs", True)
            Assert.False(s.Host.Visible(tab))
            Dim again As New RibbonHost(s.App)
            Assert.False(again.Visible(again.Find("tabHidden")))
        End Using
    End Sub

    ''' <summary>The built-in tabs go by Word's ids; a tab's box in the Word-tabs menu stores the tab settings and refreshes that tab.</summary>
    <Fact>
    Public Sub BuiltInTabChoiceIsStoredAndItsTabRefreshed()
        Using s As New Session()
            Dim menu As XElement = s.Host.Content("dmnuDisplay")
            Dim box As XElement = menu.Elements().First()
            ' Word's own ids: its built-in tabs in the ribbon XML and in the menu.
            Assert.Equal({"TabInsert", "TabReviewWord"}, s.Host.Xml.Descendants().Select(Function(e) CStr(e.Attribute("idMso"))).Where(Function(x) x IsNot Nothing))
            Assert.Equal("TabInsert", CStr(box.Attribute("tag")))
            s.Host.ClickIn(menu, CStr(box.Attribute("id")), False)
            Assert.Contains(CStr(box.Attribute("tag")), s.Host.UI.Invalidated)
            Dim stored As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\melvavan", "", ""))
            Assert.Matches("^[01]{10}$", stored)
        End Using
    End Sub

    ''' <summary>The host window shows each control of a group inside that group, however many columns it takes.</summary>
    <Fact>
    Public Sub HostWindowShowsEveryControlOfEachGroup()
        Using s As New Session(), f As New HostForm(s.Host)
            Dim boxes As List(Of GroupBox) = Answers.All(f).OfType(Of GroupBox)().ToList()
            Assert.Contains(boxes, Function(b) b.Controls(0).Controls.Count > 20)
            For Each box As GroupBox In boxes
                Dim flow As Control = box.Controls(0)
                Assert.True(flow.Right <= box.Width AndAlso flow.Bottom <= box.Height, box.Text)
                For Each c As Control In flow.Controls
                    Assert.True(c.Right <= flow.Width AndAlso c.Bottom <= flow.Height, box.Text & ": " & c.Text)
                Next
            Next
        End Using
    End Sub

End Class
