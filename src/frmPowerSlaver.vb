' Switches the machine between a daytime and a nighttime power plan by the clock, driven from a
' tray icon and a settings form. On load the OS family is detected first, then saved times and
' plan choices are read from My.Settings, both combo boxes are filled from the registry and the
' active plan is shown. A timer tick, the Shown event and Apply all lead to a SetScheme method
' that compares the wanted plan with a cached current plan and calls powercfg only when they
' differ. XP plans are tracked by combo index and Vista/7 plans by GUID string, so every step
' branches on CurrOS, which SetOS must set before anything else runs.
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.Win32
Imports System.EventArgs
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.IO
Partial Friend Class frmPowerSlaver
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Values stored in CurrOS; Windows 7 is given the Vista value because both are handled through
    ''' scheme GUIDs.
    ''' </summary>
    Private Enum CurrOSName As Long
        Vista = 0
        XP = 1
    End Enum
    ' The next 4 variables are used to hold the selected values for the drop down boxes
    ' These 4 varibles are save to or read from the save file when the program starts or ends
    ' First the variables for Windows XP
    Private SelectedDayPlanXP As Short
    Private SelectedNightPlanXP As Short

    ' and now the variables for Vista/Win7
    Private SelectedDayPlanVista As String
    Private SelectedNightPlanVista As String

    ' The variables below are used to hold the plan that is currently running
    ' They get updated when loading the plans at program start
    ' and also when checking if the plan needs to change
    ' The variables are checked against the current actual plan while the program is running
    Private currentPlanXP As Short

    ''' <summary>
    ''' A GUID string; while it is Nothing, VB string comparison treats it as empty, so the first
    ''' check always differs from any selected GUID and triggers a switch.
    ''' </summary>
    Private currentPlanVista As String

    ''' <summary>
    ''' Defaults to 0, the Vista value, if SetOS matches no known OS name.
    ''' </summary>
    Private CurrOS As Long

    Private VistaSchemes() As System.Collections.ArrayList


    ''' <summary>
    ''' Settings are saved here as well as on Apply, and the tray icon is hidden so it does not
    ''' remain in the notification area after exit.
    ''' </summary>
    Private Sub frmPowerSlaver_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.Save()
        NotifyIcon1.Visible = False
    End Sub
    ''' <summary>
    ''' Order matters: ReadSavedSettings and the loaders branch on CurrOS, and the loaders select
    ''' the saved plans while filling the lists, so the saved values must be read first.
    ''' </summary>
    Private Sub frmPowerSlaver_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        SetOS()
        ReadSavedSettings()

        Select Case CurrOS
            Case CurrOSName.Vista
                LoadPowerSchemesVista()
            Case CurrOSName.XP
                LoadPowerSchemesXP()
        End Select
        ShowCurrentPlan()

        Me.Hide()
    End Sub

    ''' <summary>
    ''' XP stores combo positions and Vista stores GUIDs from the selected VistaPowerSchemes items;
    ''' the scheme is then applied at once instead of waiting for the timer.
    ''' </summary>
    Private Sub btnApply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnApply.Click
        My.Settings.StartTime = tmStartTime.Value
        My.Settings.EndTime = tmEndTime.Value
        Select Case CurrOS
            Case CurrOSName.Vista
                My.Settings.VistaDayTimePlan = CType(cboDayTimePlan.SelectedItem, VistaPowerSchemes).ToGuid
                My.Settings.VistaNightTimePlan = CType(cboNightTimePlan.SelectedItem, VistaPowerSchemes).ToGuid
                SetSchemeVista()
            Case CurrOSName.XP
                My.Settings.DayTimePlan = cboDayTimePlan.SelectedIndex
                My.Settings.NightTimePlan = cboNightTimePlan.SelectedIndex
                SetSchemeXP()
        End Select


        My.Settings.Save()
        ShowCurrentPlan()
    End Sub

    ''' <summary>
    ''' Copies saved times into the pickers and the saved plan choices into fields; a missing choice
    ''' falls back to the plan active right now, so a first run keeps the current plan for both day
    ''' and night.
    ''' </summary>
    Private Sub ReadSavedSettings()
        tmStartTime.Value = My.Settings.StartTime
        tmEndTime.Value = My.Settings.EndTime
        Select Case CurrOS
            Case CurrOSName.Vista
                SelectedDayPlanVista = My.Settings.VistaDayTimePlan
                SelectedNightPlanVista = My.Settings.VistaNightTimePlan
                Dim activePlanVista As Object = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\ControlSet001\Control\Power\User\PowerSchemes", "ActivePowerScheme", "")
                ' An empty string counts as no saved GUID.
                If SelectedDayPlanVista = "" Then
                    SelectedDayPlanVista = activePlanVista.ToString
                End If
                If SelectedNightPlanVista = "" Then
                    SelectedNightPlanVista = activePlanVista.ToString
                End If
            Case CurrOSName.XP
                SelectedDayPlanXP = My.Settings.DayTimePlan
                SelectedNightPlanXP = My.Settings.NightTimePlan
                Dim activePlanXP As Object = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\PowerCfg", "CurrentPowerPolicy", 0)
                ' A saved -1 counts as no saved value and is replaced by the active policy number.
                If SelectedDayPlanXP = -1 Then
                    SelectedDayPlanXP = CShort(activePlanXP)
                End If
                If SelectedNightPlanXP = -1 Then
                    SelectedNightPlanXP = CShort(activePlanXP)
                End If
        End Select

    End Sub

    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Reuses the Apply handler so OK and Apply store and apply settings identically.
    ''' </summary>
    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        btnApply_Click(btnApply, New System.EventArgs())
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Reads the active plan from the registry rather than the cached fields, so the label shows
    ''' the real state even after a change made elsewhere.
    ''' </summary>
    Private Sub ShowCurrentPlan()
        Dim answer As Object
        Dim curplanname As String
        Dim currentPolicy As Long
        Select Case CurrOS
            Case CurrOSName.Vista
                Dim currentGuid As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\ControlSet001\Control\Power\User\PowerSchemes", "ActivePowerScheme", "")
                answer = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\ControlSet001\Control\Power\User\PowerSchemes\" & currentGuid, "FriendlyName", "")
                ' A resource-style FriendlyName is split on commas and the third field is used as
                ' the name; for "x,y,Balanced" that gives "Balanced".
                If InStr(answer.ToString, "powrprof.dll", CompareMethod.Binary) > 0 Then
                    '@powrprof.dll,-13005
                    Dim tmp() As String
                    tmp = Split(answer.ToString, ",")
                    curplanname = tmp(2)
                Else
                    curplanname = answer.ToString
                End If
                lblCurrentPlan.Text = curplanname
            Case CurrOSName.XP
                Try
                    ' Any failure to read or convert the policy number is caught below, and the
                    ' label then shows "Unknown".
                    currentPolicy = CLng(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\PowerCfg", "CurrentPowerPolicy", 0))
                    answer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\PowerCfg\PowerPolicies\" & currentPolicy, "Name", "Undetermined")
                    lblCurrentPlan.Text = answer.ToString()

                Catch ex As System.Exception
                    MsgBox("Unable to get current plan." & vbCr & ex.Message, MsgBoxStyle.Exclamation)
                    lblCurrentPlan.Text = "Unknown"
                End Try
        End Select
    End Sub
    ''' <summary>
    ''' Each subkey under PowerPolicies is one policy; its Name value is added to both lists in
    ''' subkey enumeration order, so list position, not policy number, identifies a plan. With
    ''' subkeys "0", "1", "2" and active policy "1", currentPlanXP becomes 1.
    ''' </summary>
    Private Sub LoadPowerSchemesXP()
        cboDayTimePlan.Items.Clear()
        cboNightTimePlan.Items.Clear()
        Dim key As Microsoft.Win32.RegistryKey
        Dim activePolicy As Object = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\PowerCfg", "CurrentPowerPolicy", "")
        key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Control Panel\PowerCfg\PowerPolicies")
        For Each policy As String In key.GetSubKeyNames
            cboDayTimePlan.Items.Add(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\PowerCfg\PowerPolicies\" & policy, "Name", ""))
            cboNightTimePlan.Items.Add(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\PowerCfg\PowerPolicies\" & policy, "Name", ""))
            ' remember the position of the policy that is currently active
            If policy = activePolicy.ToString Then
                currentPlanXP = CShort(cboDayTimePlan.Items.Count - 1)
            End If
        Next
        key.Close()
        ' SelectedIndex accepts only -1 up to Count - 1; the saved values are positions, so they
        ' point to a different plan if the subkey list changes.
        cboDayTimePlan.SelectedIndex = SelectedDayPlanXP
        cboNightTimePlan.SelectedIndex = SelectedNightPlanXP


    End Sub
    ''' <summary>
    ''' Fills both lists with separate but identical VistaPowerSchemes items, so index i refers to
    ''' the same scheme in each. A saved GUID that matches no subkey leaves that list without a
    ''' selection.
    ''' </summary>
    Private Sub LoadPowerSchemesVista()
        Dim i As Int64 = 0
        cboDayTimePlan.Items.Clear()
        cboNightTimePlan.Items.Clear()
        Dim CurrentPlanGuid As Object = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\ControlSet001\Control\Power\User\PowerSchemes", "ActivePowerScheme", "")
        Dim key As Microsoft.Win32.RegistryKey
        Dim tmpname As String = ""
        Dim tmpComboName As String = ""
        ' Each subkey name is a scheme GUID, and it is stored with its display name in
        ' VistaPowerSchemes. OpenSubKey returns Nothing for a missing key, so GetSubKeyNames
        ' throws if any level is absent.
        key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Control\Power\User\PowerSchemes")
        ' Each subkey name is a scheme GUID.
        For Each sGuid As String In key.GetSubKeyNames
            tmpname = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Power\User\PowerSchemes\" & sGuid, "FriendlyName", "")
            Debug.Print(sGuid)
            If InStr(tmpname, "powrprof.dll", CompareMethod.Binary) > 0 Then
                '@powrprof.dll,-13005
                Dim tmp() As String
                tmp = Split(tmpname, ",")
                tmpComboName = tmp(2)
            Else
                tmpComboName = tmpname
            End If
            ' create a new class that consists of the name and the guid of the PowerScheme
            ' add the class to the comboBoxes
            cboDayTimePlan.Items.Add(New VistaPowerSchemes(i, sGuid, tmpComboName))
            cboNightTimePlan.Items.Add(New VistaPowerSchemes(i, sGuid, tmpComboName))
            ' also set cbo's if they match
            If sGuid = SelectedDayPlanVista Then
                cboDayTimePlan.SelectedIndex = i
            End If
            If sGuid = SelectedNightPlanVista Then
                cboNightTimePlan.SelectedIndex = i
            End If

            ' remember the GUID of the plan that is currently active
            If sGuid = CurrentPlanGuid.ToString Then
                currentPlanVista = sGuid
            End If
            ' i tracks the index of the item just added, so it must be incremented only after the
            ' selection checks.
            i += 1
        Next
        key.Close()

    End Sub
    ' the following part is needed to change the icon to the tray
    Private Sub TrayIcon1_LeftMouseDBLCLK()
        If Me.Visible = True Then
            Me.Hide()
        Else
            Me.Show()
        End If
    End Sub


    ''' <summary>
    ''' Double-clicking the tray icon toggles the settings window.
    ''' </summary>
    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        Me.Visible = Not Me.Visible
    End Sub

    Private Sub ToolStripMenuItemExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemExit.Click
        Me.Close()
    End Sub

    Private Sub ToolStripMenuItemOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemOptions.Click
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Each tick re-evaluates the time window, so a switch happens on the first tick after a
    ''' boundary is crossed.
    ''' </summary>
    Private Sub tmrChangePlan_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrChangePlan.Tick
        AdjustPowerScheme()
    End Sub

    ''' <summary>
    ''' Picks the plan for the current time and then refreshes the label from the registry.
    ''' </summary>
    Private Sub AdjustPowerScheme()
        Select Case CurrOS
            Case CurrOSName.XP
                SetSchemeXP()
            Case CurrOSName.Vista
                SetSchemeVista()
        End Select
        ShowCurrentPlan()
    End Sub

    ''' <summary>
    ''' Times are compared as fixed-width "HH:mm:ss" strings, whose text order matches time order
    ''' within one day. With start 08:00 and end 20:00, 20:00:30 is greater than "20:00:00" and
    ''' counts as night. A start later than the end leaves no daytime, so the night plan is chosen
    ''' all day.
    ''' </summary>
    Private Sub SetSchemeVista()
        Dim sTime As String = Now.ToString("HH:mm:ss")
        Dim sStart As String = tmStartTime.Value.ToString("HH:mm:00")
        Dim sEnd As String = tmEndTime.Value.ToString("HH:mm:00")
        If sTime >= sStart And sTime <= sEnd Then
            Dim strNewPlanGuid As String
            Try
                ' With no item selected the cast gives Nothing and ToGuid throws; the bare Catch
                ' below discards this and no switch happens.
                strNewPlanGuid = CType(cboDayTimePlan.SelectedItem, VistaPowerSchemes).ToGuid
                If currentPlanVista <> strNewPlanGuid Then
                    NotifyIcon1.ShowBalloonTip(100, "Changing to daytime power plan", cboDayTimePlan.Text, ToolTipIcon.Info)
                    ' The cache is updated before powercfg runs; Shell with Wait False returns
                    ' without waiting, so a failure inside powercfg is not seen here and the next
                    ' tick does not retry.
                    currentPlanVista = strNewPlanGuid
                    Try
                        Debug.Print(strNewPlanGuid)
                        ' powercfg -s makes the given scheme GUID active.
                        Shell("powercfg -s """ & strNewPlanGuid & """", AppWinStyle.Hide, False)
                    Catch ex As Exception
                        MsgBox("You don't have permission to change the registry setting.", MsgBoxStyle.Exclamation)
                        Me.Close()
                    End Try

                End If
            Catch
            End Try
        Else
            Dim strNewPlanGuid As String
            Try
                ' Same steps as the daytime branch, using the night selection.
                strNewPlanGuid = CType(cboNightTimePlan.SelectedItem, VistaPowerSchemes).ToGuid
                If currentPlanVista <> strNewPlanGuid Then
                    NotifyIcon1.ShowBalloonTip(100, "Changing to nighttime power plan", cboNightTimePlan.Text, ToolTipIcon.Info)
                    currentPlanVista = strNewPlanGuid
                    Try
                        Debug.Print(strNewPlanGuid)
                        Shell("powercfg -s """ & strNewPlanGuid & """", AppWinStyle.Hide, False)
                    Catch ex As Exception
                        MsgBox("You don't have permission to change the registry setting.", MsgBoxStyle.Exclamation)
                        Me.Close()
                    End Try
                End If
            Catch
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Uses the same string-based time window as SetSchemeVista, but tracks plans by combo index
    ''' and passes the plan's display name to powercfg -s instead of a GUID.
    ''' </summary>
    Private Sub SetSchemeXP()
        Dim sTime As String = Now.ToString("HH:mm:ss")
        Dim sStart As String = tmStartTime.Value.ToString("HH:mm:00")
        Dim sEnd As String = tmEndTime.Value.ToString("HH:mm:00")
        If sTime >= sStart And sTime <= sEnd Then
            If currentPlanXP <> cboDayTimePlan.SelectedIndex Then
                Try
                    Shell("powercfg -s """ & cboDayTimePlan.Text & """", AppWinStyle.Hide, False)
                Catch ex As Exception
                    MsgBox("You don't have rights to change the registry", MsgBoxStyle.Exclamation)
                    Me.Close()
                End Try
                ' The balloon and cache update run after the Try block, so they also run when
                ' Shell threw.
                NotifyIcon1.ShowBalloonTip(100, "Changing power plan", cboDayTimePlan.Text, ToolTipIcon.Info)
                currentPlanXP = CShort(cboDayTimePlan.SelectedIndex)
            End If
        Else
            If currentPlanXP <> cboNightTimePlan.SelectedIndex Then
                Try
                    Shell("powercfg -s """ & cboNightTimePlan.Text & """", AppWinStyle.Hide, False)
                Catch ex As Exception
                    MsgBox("You don't have rights to change the registry", MsgBoxStyle.Exclamation)
                    Me.Close()
                End Try
                NotifyIcon1.ShowBalloonTip(100, "Changing power plan", cboNightTimePlan.Text, ToolTipIcon.Info)
                currentPlanXP = CShort(cboNightTimePlan.SelectedIndex)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Applies the right plan as soon as the form is first shown instead of waiting for the first
    ''' timer tick.
    ''' </summary>
    Private Sub frmPowerSlaver_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        AdjustPowerScheme()
    End Sub

    ''' <summary>
    ''' Matches the upper-cased OS name; an unknown OS is reported and the form is closed.
    ''' </summary>
    Private Sub SetOS()
        Dim fullOS As String = UCase(My.Computer.Info.OSFullName)
        lblOSVer.Text = fullOS
        If fullOS.Contains("XP") Then
            CurrOS = CurrOSName.XP   ' XP
        ElseIf fullOS.Contains("VISTA") Then
            CurrOS = CurrOSName.Vista  'Vista
        ElseIf fullOS.Contains("WINDOWS 7") Then
            CurrOS = CurrOSName.Vista  '7 => same as Vista 
        ElseIf fullOS.Contains("xyz") Then
            ' new OS
        Else
            MsgBox("Unhandled operating system " & My.Computer.Info.OSFullName, MsgBoxStyle.Critical, "PowerSlave Unhandled OS")
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Opens the Control Panel power options applet so plans can be edited; the lists are not
    ''' reloaded afterwards.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' to adjust power options
        Shell("rundll32.exe shell32.dll,Control_RunDLL powercfg.cpl", AppWinStyle.NormalFocus)
    End Sub
End Class
