Imports System.Reflection

''' <summary>
''' The upgrade button of the order screen (frmConfirmOrders) against the order stand-in, its
''' package download and the installer stand-in the package holds.
''' </summary>
Public Class UpgradeTests

    <Fact>
    Public Sub UpgradeInstallsTheNewVersionAndReportsIt()
        StandIn.FreshConfig()
        Call New PCLCMD_SetVersionDetails().processCommand(1.0) ' the server answers 1.0 current, 1.1 new
        Dim messages As New List(Of String)
        Using form As New frmConfirmOrders(), timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                                           messages.Add(String.Join(" ", box.Controls.Cast(Of Control)().Select(Function(c) c.Text)))
                                           box.Close()
                                       Next
                                   End Sub
            timer.Start()
            ' The button is disabled in the designer; its Click event runs the handler as a click would.
            Dim upgrade As Button = DirectCast(form.Controls.Find("UpgradeApp", True)(0), Button)
            GetType(Button).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(upgrade, {EventArgs.Empty})
        End Using

        Assert.Empty(messages)
        Dim installed As String = Path.Combine(Application.StartupPath, "downloads", "prap1.1", "installed.log")
        Assert.EndsWith("/prap1.1/prap1.1.msi /qb+", File.ReadAllText(installed).Trim())
        Dim lastSet As String = StandIn.Log().Split(ControlChars.Lf).Last(Function(l) l.Contains(vbTab & "SetVersionDetails" & vbTab))
        Assert.Contains(vbTab & "Version=1.1" & vbTab, lastSet)
        Directory.Delete(Path.Combine(Application.StartupPath, "downloads"), True) ' beside the test host
    End Sub

End Class
