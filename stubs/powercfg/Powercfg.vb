' Stand-in for Windows' powercfg: does the work of "powercfg -s X" on the stand-in registry.
' X the GUID of a plan under HKLM\SYSTEM\CurrentControlSet\Control\Power\User\PowerSchemes makes
' that plan the ActivePowerScheme; X the Name of a policy under HKCU\Control Panel\PowerCfg\PowerPolicies
' (Windows XP) makes that policy's number the CurrentPowerPolicy. Anything else changes nothing.
Module Powercfg

    Function Main(ByVal args() As String) As Integer
        If args.Length = 2 AndAlso args(0).ToLower = "-s" Then
            Dim schemes As RegistryKey = Registry.LocalMachine.OpenSubKey("SYSTEM\ControlSet001\Control\Power\User\PowerSchemes", True)
            If schemes IsNot Nothing AndAlso schemes.OpenSubKey(args(1)) IsNot Nothing Then
                schemes.SetValue("ActivePowerScheme", args(1))
                schemes.Flush()
                Return 0
            End If
            Dim powerCfg As RegistryKey = Registry.CurrentUser.OpenSubKey("Control Panel\PowerCfg", True)
            If powerCfg IsNot Nothing Then
                Dim policies As RegistryKey = powerCfg.OpenSubKey("PowerPolicies")
                For Each number As String In policies.GetSubKeyNames
                    If policies.OpenSubKey(number).GetValue("Name") = args(1) Then
                        powerCfg.SetValue("CurrentPowerPolicy", number)
                        powerCfg.Flush()
                        Return 0
                    End If
                Next
            End If
        End If
        Console.Error.WriteLine("Invalid Parameters -- no power scheme or policy " & String.Join(" ", args))
        Return 1
    End Function
End Module
