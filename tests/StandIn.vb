' Each test's own fresh copy of the Windows stand-in of stubs/ (a version's registry and the saved
' settings), and PowerSlave's window started and worked as the program and its user do.
Module StandIn

    Public ReadOnly Settings As PowerSlave.My.MySettings = PowerSlave.My.MySettings.Default
    Public Const PowerSchemes As String = "SYSTEM\ControlSet001\Control\Power\User\PowerSchemes"
    Public Const PowerCfg As String = "Control Panel\PowerCfg"
    Public Const Balanced As String = "381b4222-f694-41f0-9685-ff5bb260df2e"
    Public Const HighPerformance As String = "8c5e7fda-e8bf-4a96-9a85-a6e23a8c635c"
    Public Const PowerSaver As String = "a1841308-3541-4fab-bc81-f71556f20b4a"
    Private ReadOnly State As String = IO.Path.GetDirectoryName(Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH"))
    Private ReadOnly Forms As New List(Of Form)

    ''' <summary>
    ''' A fresh registry of Windows version ("7" or "xp"), named productName where one is given,
    ''' the settings' defaults, a quick timer, and a day window that holds the time or not.
    ''' </summary>
    Sub Install(ByVal version As String, Optional ByVal daytime As Boolean = True, Optional ByVal productName As String = Nothing)
        ' Deleting through the registry API makes this process read the fresh copy.
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE", False)
        Registry.LocalMachine.DeleteSubKeyTree("SYSTEM", False)
        Registry.CurrentUser.DeleteSubKeyTree("Control Panel", False)
        IO.File.Delete(State & "/home/rundll32.log")
        Process.Start("cp", "-a """ & Environment.GetEnvironmentVariable("POWERSLAVE_STUBS") & "/registry/" & version & "/."" """ & State & """").WaitForExit()
        If productName IsNot Nothing Then
            SetValue(Registry.LocalMachine, "SOFTWARE\Microsoft\Windows NT\CurrentVersion", "ProductName", productName)
        End If
        Settings.Reset()
        Settings.TimerInterval = 200
        SetDayWindow(Nothing, daytime)
        Balloons()
    End Sub

    ''' <summary>Closes the windows that a test started.</summary>
    Sub CloseAll()
        For Each form As Form In Forms
            form.Dispose()
        Next
        Forms.Clear()
    End Sub

    ''' <summary>Sets the day window of the settings, or of the form where one is given.</summary>
    Sub SetDayWindow(ByVal form As PowerSlave.frmPowerSlaver, ByVal holdsNow As Boolean)
        Dim start As Date = If(holdsNow, Today, Now.AddHours(2))
        Dim [end] As Date = If(holdsNow, Today.AddMinutes(1439), Now.AddHours(3))
        If form Is Nothing Then
            Settings.StartTime = start
            Settings.EndTime = [end]
        Else
            form.tmStartTime.Value = start
            form.tmEndTime.Value = [end]
        End If
    End Sub

    ''' <summary>Sets a value as another program would, written through to the disk.</summary>
    Sub SetValue(ByVal root As RegistryKey, ByVal key As String, ByVal name As String, ByVal value As String)
        Using k As RegistryKey = root.CreateSubKey(key)
            k.SetValue(name, value)
            k.Flush()
        End Using
    End Sub

    ''' <summary>A value as the stand-in's registry holds it on disk, where powercfg writes it.</summary>
    Function OnDisk(ByVal root As RegistryKey, ByVal key As String) As String
        Dim folder As String = If(root Is Registry.LocalMachine, "/machine/LocalMachine/", "/home/.mono/registry/CurrentUser/")
        Dim values As XDocument = XDocument.Load(State & folder & key.ToLower.Replace("\", "/") & "/values.xml")
        Dim name As String = If(root Is Registry.LocalMachine, "ActivePowerScheme", "CurrentPowerPolicy")
        Return (From v In values.Root.Elements("value") Where v.@name = name Select v.Value).Single
    End Function

    ''' <summary>Starts the window as the program does, and waits for what it started.</summary>
    Function Start() As PowerSlave.frmPowerSlaver
        Dim form As New PowerSlave.frmPowerSlaver
        Forms.Add(form)
        form.Show()
        Settle()
        Return form
    End Function

    ''' <summary>Lets the window work until the programs that it started have ended.</summary>
    Sub Settle(Optional ByVal milliseconds As Integer = 300)
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop While Now < until OrElse Running("stubs/(bin/powercfg|rundll32)")
    End Sub

    Private Function Running(ByVal pattern As String) As Boolean
        Using pgrep As Process = Process.Start(New ProcessStartInfo("pgrep", "-f """ & pattern & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            pgrep.WaitForExit()
            Return pgrep.ExitCode = 0
        End Using
    End Function

    ''' <summary>Runs job, answering with OK each message box that it shows; gives their texts.</summary>
    Function Answered(ByVal job As Action) As List(Of String)
        Dim texts As New List(Of String)
        Using answer As New Timer With {.Interval = 100}
            AddHandler answer.Tick, Sub()
                                        For Each box As Form In Application.OpenForms.Cast(Of Form).ToList
                                            If box.GetType.Name = "MessageBoxForm" Then
                                                texts.Add(box.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                                                box.Close()
                                            End If
                                        Next
                                    End Sub
            answer.Start()
            job()
            Settle()
        End Using
        Return texts
    End Function

    ''' <summary>The titles of the tray's balloons shown since last asked; they are closed.</summary>
    Function Balloons() As List(Of String)
        Dim titles As New List(Of String)
        For Each balloon As Object In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType.Name = "BalloonWindow").ToList
            titles.Add(balloon.Title)
            balloon.Close()
        Next
        Return titles
    End Function

    ''' <summary>Selects the item that shows name.</summary>
    Sub SelectItem(ByVal list As ComboBox, ByVal name As String)
        list.SelectedItem = list.Items.Cast(Of Object).Single(Function(item) item.ToString = name)
    End Sub

    ''' <summary>Calls a private handler of a Windows Forms part, as its window would.</summary>
    Sub Raise(ByVal part As Object, ByVal handler As String, ByVal e As EventArgs)
        part.GetType.GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(part, {e})
        Settle()
    End Sub
End Module

''' <summary>A test of PowerSlave's window: the windows it started are closed after it.</summary>
Public MustInherit Class WindowsTest
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub
End Class
