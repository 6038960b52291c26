' The rules that the jobs rest on, beyond the paths of JobTests.
Public Class RuleTests
    Inherits WindowsTest

    <Fact>
    Public Sub AnXPPolicyNumberThatIsNoNumberShowsUnknown()
        Install("xp")
        ' A policy number that is not a number is expected to give a message box and the label
        ' Unknown rather than stop the start.
        SetValue(Registry.CurrentUser, PowerCfg, "CurrentPowerPolicy", "none")
        Settings.DayTimePlan = 1
        Settings.NightTimePlan = 1
        Dim form As PowerSlave.frmPowerSlaver = Nothing
        Dim shown As List(Of String) = Answered(Sub() form = Start())
        Assert.StartsWith("Unable to get current plan.", shown.First)
        Assert.Equal("Unknown", form.lblCurrentPlan.Text)
    End Sub

    <Fact>
    Public Sub NoPlanSelectedOnWindows7LeavesTheActivePlanAsItIs()
        Install("7")
        Settings.VistaDayTimePlan = "no such plan"
        Dim form As PowerSlave.frmPowerSlaver = Start()
        Assert.Equal(-1, form.cboDayTimePlan.SelectedIndex)
        Assert.Equal(Balanced, OnDisk(Registry.LocalMachine, PowerSchemes))
        Assert.Empty(Balloons())
    End Sub
End Class
