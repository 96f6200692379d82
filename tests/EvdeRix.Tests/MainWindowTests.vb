Imports System.Configuration
Imports System.Net

Public Class MainWindowTests

    ''' <summary>A first start: no config on disk, System Choice has set the version, the main window downloads the config.</summary>
    Public Shared Function FirstRun() As EvdeRix.frmConfirmOrders
        StandIn.ClearData()
        Config.DefaultPrinter = Nothing
        ' What http_proxy does for the program: the fixed printer-server host reaches the stand-in.
        WebRequest.DefaultWebProxy = New WebProxy(StandIn.Url)
        EvdeRix.frmConfirmOrders.XMLVersion = ConfigurationManager.AppSettings("ConfigVersion")
        Dim form As New EvdeRix.frmConfirmOrders
        form.Show()
        Return form
    End Function

    <Fact>
    Public Sub FirstRun_DownloadsConfigAndOpensTheMainWindow()
        Using form = FirstRun()
            Assert.Equal("Zendarex Sushi", Config.RestaurantName)
            Assert.Equal("No Order To Confirm", Text(form, "lblStatus"))
            Assert.True(File.Exists(CommonTasks.GetDataStartupPath() & "CONFIG/ConfigSettings.xml"))
        End Using
    End Sub

    ''' <summary>Runs the program itself: with the config on disk its start goes straight to the main window, whose Load asks for the version.</summary>
    <Fact>
    Public Sub SecondStart_SkipsSystemChoice()
        FirstRun().Dispose()
        Dim asked = StandIn.Log().Split(CChar(vbLf)).Count(Function(l) l.Contains("GetVersionDetails"))
        Dim info As New ProcessStartInfo("mono", "EvdeRix.exe") With {.UseShellExecute = False, .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory}
        info.EnvironmentVariables("http_proxy") = StandIn.Url
        Using program = Process.Start(info)
            Dim deadline = Now.AddSeconds(60)
            Do Until StandIn.Log().Split(CChar(vbLf)).Count(Function(l) l.Contains("GetVersionDetails")) > asked OrElse Now > deadline
                Threading.Thread.Sleep(500)
            Loop
            Assert.False(program.HasExited)
            program.Kill()
        End Using
        Assert.True(StandIn.Log().Split(CChar(vbLf)).Count(Function(l) l.Contains("GetVersionDetails")) > asked)
    End Sub

    <Fact>
    Public Sub ConfigDetail_SavesTotalTimeOutThatSurvivesARestart()
        FirstRun().Dispose()
        Using settings As New EvdeRix.frmUpdateSettings, dialogs = Answer(DialogResult.Yes)
            settings.Show()
            Ctl(Of TextBox)(settings, "txtTTO").Text = "700"
            Handle(settings, "btnSave_Click")
        End Using
        Config.TotalTimeOut = ""
        CommonTasks.ReadConfig()
        Assert.Equal("700000", Config.TotalTimeOut)
    End Sub

    <Fact>
    Public Sub ConfigDetail_RefusesAWarningAboveTheTotalTimeOut()
        FirstRun().Dispose()
        Using settings As New EvdeRix.frmUpdateSettings, dialogs = Answer(DialogResult.Yes)
            settings.Show()
            Dim warning = Config.WTO
            Ctl(Of TextBox)(settings, "txtTTO").Text = "100"
            Ctl(Of TextBox)(settings, "txtWTO").Text = "200"
            Handle(settings, "btnSave_Click")
            Assert.Contains(dialogs.Texts, Function(t) t.Contains("Warning Time Out must be less than Total Time Out"))
            ' Saving closes the dialog; a refused save leaves it open, and the shared Config as it was.
            Assert.True(settings.Visible)
            Assert.Equal(warning, Config.WTO)
        End Using
        ' The older settings dialog refuses the same values and leaves the shared Config as it was.
        Using settings As New EvdeRix.frmEditConfigSettings, dialogs = Answer(DialogResult.Yes)
            settings.Show()
            Dim warning = Config.WTO
            Ctl(Of TextBox)(settings, "txtTTO").Text = "10"
            Ctl(Of TextBox)(settings, "txtWTO").Text = "20"
            Handle(settings, "btnSave_Click")
            Assert.True(settings.Visible)
            Assert.Equal(warning, Config.WTO)
        End Using
    End Sub

    <Fact>
    Public Sub SecondStart_WithAnUnreadableConfigReportsItAndOpens()
        FirstRun().Dispose()
        File.WriteAllText(CommonTasks.GetDataStartupPath() & "CONFIG/ConfigSettings.xml", "")
        Using dialogs = Answer(DialogResult.OK), form As New EvdeRix.frmConfirmOrders
            form.Show()
            Assert.Contains(dialogs.Texts, Function(t) t.Contains("Exception occured in loading config settings XML file"))
            Assert.True(form.Visible)
        End Using
    End Sub
End Class
