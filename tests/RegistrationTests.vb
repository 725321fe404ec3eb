Imports System.Windows.Forms

''' <summary>
''' Settings centre, online update, update switch, help, and the registration services, against
''' the licence server stand-in, started here on this machine; the add-in's service settings are
''' pointed at it, as the host's configuration does.
''' </summary>
Public Class RegistrationTests

    Shared Sub New()
        Dim settings = CType(GetType(melvavan.ThisAddIn).Assembly.GetType("melvavan.My.MySettings").GetProperty("Default").GetValue(Nothing), System.Configuration.ApplicationSettingsBase)
        settings("melvavan_RegAuth_AddinRegAuth") = "http://127.0.0.1:8732/addinregauth.asmx"
        settings("melvavan_RegAuthV2_AddinRegAuthV2") = "http://127.0.0.1:8732/addinregauthV2.asmx"
        Dim server As New Threading.Thread(Sub() LicenceServer.Program.Main({"8732"})) With {.IsBackground = True}
        server.Start()
        Threading.Thread.Sleep(300)
    End Sub

    ''' <summary>The settings centre shows the user unregistered; registering gets the service's refusal.</summary>
    <Fact>
    Public Sub SettingsCentreRegistrationIsRefusedAndUserStaysUnregistered()
        Using s As New Session(), a As New Answers(
                Sub(f As Form)
                    Dim boxes As List(Of TextBox) = Answers.All(f).OfType(Of TextBox)().ToList()
                    boxes(0).Text = "someone"
                    boxes(1).Text = "ABCD-1234"
                    Answers.All(f).OfType(Of Button)().First(Function(b) b.Text = "注册").PerformClick()
                    f.Close()
                End Sub, "OK")
            s.Host.Click("btnSettingCenter")
            Assert.Contains("未注册", a.Shown(0))
            Assert.Equal(2, a.Shown.Count)
            Assert.Equal("", PowerToolCenter.Register.GetRegInfo())
            Assert.False(s.Host.Visible(s.Host.Find("lblLevel1")))
        End Using
    End Sub

    ''' <summary>About opens the same centre and then has the whole ribbon asked again.</summary>
    <Fact>
    Public Sub AboutOpensTheCentreAndRefreshesTheRibbon()
        Using s As New Session(), a As New Answers("关闭")
            s.Host.Click("btnAboutMe")
            Assert.Single(a.Shown)
            Assert.Contains("*", s.Host.UI.Invalidated)
        End Using
    End Sub

    ''' <summary>With no registration the online update stops before it asks the service.</summary>
    <Fact>
    Public Sub OnlineUpdateStopsWithoutRegistration()
        Using s As New Session(), a As New Answers()
            s.Host.Click("btnOnlineUpdate")
            Assert.Empty(a.Shown)
        End Using
    End Sub

    ''' <summary>
    ''' The update check asks the service; its refusal of the key (-100) clears the stored
    ''' registration and refreshes the ribbon, so the user stays unregistered.
    ''' </summary>
    <Fact>
    Public Sub UpdateCheckClearsARegistrationTheServiceRefuses()
        Using s As New Session()
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\melvavan\Register", "RegInfo", "some-registration")
            Assert.False(melvavan.CommonFunctions.CheckUpdate(False, "ABCD-1234"))
            Assert.Equal("", PowerToolCenter.Register.GetRegInfo())
            Assert.Contains("*", s.Host.UI.Invalidated)
        End Using
    End Sub

    ''' <summary>The automatic update switch stores the user's choice.</summary>
    <Fact>
    Public Sub AutoUpdateSwitchStoresTheChoice()
        Using s As New Session()
            s.Host.Click("btnAutoUpdate", False)
            Assert.Equal("False", CStr(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\melvavan\_36564", "_36656", Nothing)))
        End Using
    End Sub

    ''' <summary>The help video's address cannot be started here; the failure is reported, not thrown.</summary>
    <Fact>
    Public Sub HelpVideoReportsWhatStoppedIt()
        Using s As New Session(), a As New Answers("OK")
            s.Host.Click("_36352")
            Assert.Single(a.Shown)
        End Using
    End Sub

    ''' <summary>Each service client gets the stand-in's refusal.</summary>
    <Fact>
    Public Sub RegistrationServicesRefuse()
        Dim v1 As New melvavan.RegAuth.AddinRegAuth()
        Assert.Equal(0, v1.RegAuth("someone", "ABCD-1234", "m"))
        Dim v2 As New melvavan.RegAuthV2.AddinRegAuthV2()
        Dim rtn As String = "x"
        Assert.Equal(0, v2.RegAuth("someone", "ABCD-1234", "m", rtn))
        Assert.Equal(-100, v2.RegQuery("ABCD-1234"))
        Assert.Equal("", v2.RegUpdateInfoV2("someone", "ABCD-1234", "", "", "", "", "", "", "m"))
        Assert.Null(v2.GetUpdateState("m", 1, "10101"))
        Assert.Empty(v2.GetUpdateNoteRecord("m", 1, "10101"))
        Assert.False(v2.SetUpdateLogV3("pc", "ABCD-1234", "m", "10101", "10102", "pc"))
        Assert.False(v2.DeleteUserLicense("ABCD-1234", "m"))
    End Sub

    ''' <summary>The stored registration decides the licence level; a refused registration stores nothing.</summary>
    <Fact>
    Public Sub RefusedRegistrationLeavesLevelUnregistered()
        Using s As New Session()
            Assert.False(PowerToolCenter.Register.SetRegInfo("someone", "ABCD-1234", "", "", "", "", "", ""))
            Assert.Equal(-1, CInt(melvavan.CommonFunctions.GetUserAuthLevel()))
        End Using
    End Sub

End Class
