' One test for each job of PowerSlave, run against a fresh copy of the Windows stand-in.
Public Class JobTests
    Inherits WindowsTest

    ''' <summary>
    ''' Item texts are sorted so that the comparison holds whatever order the window fills its lists
    ''' in; the expected arrays below are written already sorted.
    ''' </summary>
    Private Shared Function Names(ByVal list As ComboBox) As String()
        Return list.Items.Cast(Of Object).Select(Function(item) item.ToString).OrderBy(Function(name) name).ToArray
    End Function

    ''' <summary>The Name of the XP policy that powercfg made the active one.</summary>
    Private Shared Function ActivePolicyName() As String
        Return Registry.GetValue("HKEY_CURRENT_USER\Control Panel\PowerCfg\PowerPolicies\" & OnDisk(Registry.CurrentUser, PowerCfg), "Name", "")
    End Function

    <Fact>
    Public Sub StartOnWindows7ListsThePlansAndSelectsTheSavedOrDefaultOnes()
        ' With daytime False the day window starts two hours from now, so the night plan is the
        ' one that applies at start.
        Install("7", daytime:=False)
        Settings.VistaDayTimePlan = Balanced
        ' No night plan is saved after Install resets the settings, so the night list is expected
        ' to fall back to this active plan.
        SetValue(Registry.LocalMachine, PowerSchemes, "ActivePowerScheme", PowerSaver)
        Dim form As PowerSlave.frmPowerSlaver = Start()
        Dim plans As String() = {"Balanced", "High performance", "Power saver", "Quiet evenings"}
        Assert.Equal(plans, Names(form.cboDayTimePlan))
        Assert.Equal(plans, Names(form.cboNightTimePlan))
        Assert.Equal(Balanced, form.cboDayTimePlan.SelectedItem.ToGuid)
        Assert.Equal(PowerSaver, form.cboNightTimePlan.SelectedItem.ToGuid)
        Assert.Equal("Power saver", form.lblCurrentPlan.Text)
        Assert.Equal("WINDOWS 7 PROFESSIONAL", form.lblOSVer.Text)
        ' Outside the window the night plan is already the active one, so no balloon is expected.
        Assert.Empty(Balloons())
    End Sub

    <Fact>
    Public Sub StartOnXPListsThePoliciesAndSelectsTheSavedOrActiveOnes()
        Install("xp")
        ' The night list is expected to select index 3, the number of the active policy, while the
        ' saved day index 4 picks the day entry.
        SetValue(Registry.CurrentUser, PowerCfg, "CurrentPowerPolicy", "3")
        Settings.DayTimePlan = 4
        Dim form As PowerSlave.frmPowerSlaver = Start()
        Dim policies As String() = {"Always On", "Home/Office Desk", "Max Battery", "Minimal Power Management", "Portable/Laptop", "Presentation"}
        Assert.Equal(policies, Names(form.cboDayTimePlan))
        Assert.Equal(policies, Names(form.cboNightTimePlan))
        Assert.Equal(4, form.cboDayTimePlan.SelectedIndex)
        Assert.Equal(3, form.cboNightTimePlan.SelectedIndex)
        Assert.Equal("Always On", form.lblCurrentPlan.Text)
        Assert.Equal("MICROSOFT WINDOWS XP", form.lblOSVer.Text)
    End Sub

    <Fact>
    Public Sub StartOnAnUnhandledWindowsSaysSoAndCloses()
        Install("7", productName:="Windows 10 Pro")
        Dim form As PowerSlave.frmPowerSlaver = Nothing
        ' The form is assigned inside the lambda so that the test still holds the window after the
        ' message box is answered with OK.
        Dim shown As List(Of String) = Answered(Sub() form = Start())
        Assert.Equal("Unhandled operating system Windows 10 Pro", shown.First)
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub ApplyOnWindows7SavesThePlansAndMakesTheDayPlanActive()
        Install("7")
        Dim form As PowerSlave.frmPowerSlaver = Start()
        SelectItem(form.cboDayTimePlan, "High performance")
        SelectItem(form.cboNightTimePlan, "Quiet evenings")
        ' Apply is run inside the day window from Install, so the day plan is the one written to
        ' disk by powercfg.
        form.btnApply.PerformClick()
        Settle()
        Assert.Equal(HighPerformance, OnDisk(Registry.LocalMachine, PowerSchemes))
        ' Reload drops the shared in-memory settings, so these checks see only what the window
        ' saved. Install set the window to Today and Today plus 1439 minutes, that is 0:00 and
        ' 23:59.
        Settings.Reload()
        Assert.Equal(TimeSpan.Zero, Settings.StartTime.TimeOfDay)
        Assert.Equal(New TimeSpan(23, 59, 0), Settings.EndTime.TimeOfDay)
        ' A second window reads the saved plans back into its lists.
        Dim nextStart As PowerSlave.frmPowerSlaver = Start()
        Assert.Equal("High performance", nextStart.cboDayTimePlan.Text)
        Assert.Equal("Quiet evenings", nextStart.cboNightTimePlan.Text)
    End Sub

    <Fact>
    Public Sub ApplyOnXPSavesTheIndexesAndMakesTheNightPolicyActive()
        Install("xp", daytime:=False)
        Dim form As PowerSlave.frmPowerSlaver = Start()
        form.cboDayTimePlan.SelectedIndex = 0
        SelectItem(form.cboNightTimePlan, "Max Battery")
        form.btnApply.PerformClick()
        Settle()
        Assert.Equal("5", OnDisk(Registry.CurrentUser, PowerCfg))
        Settings.Reload()
        Assert.Equal(0, Settings.DayTimePlan)
        Assert.Equal(form.cboNightTimePlan.SelectedIndex, Settings.NightTimePlan)
        ' The next start sees the policy that powercfg made active, and keeps the first plan.
        SetValue(Registry.CurrentUser, PowerCfg, "CurrentPowerPolicy", "5")
        Assert.Equal(0, Start().cboDayTimePlan.SelectedIndex)
    End Sub

    <Fact>
    Public Sub OKAppliesAndHidesAndCancelHidesAndSavesNothing()
        Install("7")
        Dim form As PowerSlave.frmPowerSlaver = Start()
        SelectItem(form.cboDayTimePlan, "Power saver")
        ' OK is expected to apply the day plan, since Install put the time inside the day window,
        ' and then to hide the window.
        form.btnOK.PerformClick()
        Settle()
        Assert.False(form.Visible)
        Assert.Equal(PowerSaver, OnDisk(Registry.LocalMachine, PowerSchemes))
        form.Visible = True
        form.tmStartTime.Value = Today.AddHours(5)
        ' Cancel follows a change of the start time to 5:00, and after Reload the start is still
        ' expected at 0:00 with the plan saved by OK.
        form.btnCancel.PerformClick()
        Settle()
        Assert.False(form.Visible)
        Settings.Reload()
        Assert.Equal(PowerSaver, Settings.VistaDayTimePlan)
        Assert.Equal(TimeSpan.Zero, Settings.StartTime.TimeOfDay)
    End Sub

    <Fact>
    Public Sub TheScheduleSetsTheDayPlanInsideTheWindowAndTheNightPlanOutsideItOnWindows7()
        Install("7")
        Settings.VistaDayTimePlan = HighPerformance
        Settings.VistaNightTimePlan = PowerSaver
        Dim form As PowerSlave.frmPowerSlaver = Start()
        Assert.Equal(HighPerformance, OnDisk(Registry.LocalMachine, PowerSchemes))
        Assert.Equal({"Changing to daytime power plan"}, Balloons())
        SetDayWindow(form, False)
        ' With a timer interval of 200 ms, 500 ms gives it at least two ticks to notice that the
        ' window no longer holds the time.
        Settle(500)
        Assert.Equal(PowerSaver, OnDisk(Registry.LocalMachine, PowerSchemes))
        Assert.Equal({"Changing to nighttime power plan"}, Balloons())
        ' A further wait with no balloon shows that the plan is changed once, not on each tick.
        Settle(500)
        Assert.Empty(Balloons())
    End Sub

    <Fact>
    Public Sub TheScheduleSetsTheDayPolicyInsideTheWindowAndTheNightPolicyOutsideItOnXP()
        Install("xp")
        Settings.DayTimePlan = 0
        Settings.NightTimePlan = 4
        ' The active policy is not the first in the list, so the day plan is a change.
        Dim first As String = Registry.CurrentUser.OpenSubKey(PowerCfg & "\PowerPolicies").GetSubKeyNames.First
        SetValue(Registry.CurrentUser, PowerCfg, "CurrentPowerPolicy", If(first = "1", "2", "1"))
        Dim form As PowerSlave.frmPowerSlaver = Start()
        ' Day index 0 is expected to be made the active policy, which is read back by its Name.
        Assert.Equal(form.cboDayTimePlan.Text, ActivePolicyName())
        Assert.Equal({"Changing power plan"}, Balloons())
        SetDayWindow(form, False)
        Settle(500)
        Assert.Equal(form.cboNightTimePlan.Text, ActivePolicyName())
        Assert.Equal({"Changing power plan"}, Balloons())
        Settle(500)
        Assert.Empty(Balloons())
    End Sub

    <Fact>
    Public Sub TheTrayIconShowsAndHidesTheWindowAndItsMenuOpensAndExits()
        Install("7")
        Dim form As PowerSlave.frmPowerSlaver = Start()
        Dim doubleClick As New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)
        ' Raise calls the icon's private handler through reflection, and the first double click
        ' hides the visible window while the second shows it again.
        Raise(form.NotifyIcon1, "OnMouseDoubleClick", doubleClick)
        Assert.False(form.Visible)
        Raise(form.NotifyIcon1, "OnMouseDoubleClick", doubleClick)
        Assert.True(form.Visible)
        form.Hide()
        form.ToolStripMenuItemOptions.PerformClick()
        Assert.True(form.Visible)
        form.tmStartTime.Value = Today.AddHours(7)
        ' Exit is expected to save the start time changed just before, close the window and hide
        ' the tray icon.
        form.ToolStripMenuItemExit.PerformClick()
        Settle()
        Assert.True(form.IsDisposed)
        Assert.False(form.NotifyIcon1.Visible)
        Settings.Reload()
        Assert.Equal(New TimeSpan(7, 0, 0), Settings.StartTime.TimeOfDay)
    End Sub

    <Fact>
    Public Sub AdjustPowerOptionsOpensThePowerOptionsControlPanel()
        Install("7")
        Dim form As PowerSlave.frmPowerSlaver = Start()
        Raise(form.LinkLabel1, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(form.LinkLabel1.Links(0)))
        Assert.Contains("asked to open shell32.dll,Control_RunDLL powercfg.cpl", IO.File.ReadAllText(Environment.GetEnvironmentVariable("HOME") & "/rundll32.log"))
    End Sub
End Class
