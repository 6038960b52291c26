' Stand-in for Windows: the name of the operating system. Mono's My.Computer.Info.OSFullName
' names the platform ("Unix"), so on a machine that is not Windows the program reads the name
' that the stand-in Windows keeps where Windows keeps it, ProductName in the registry.
Namespace My

    Partial Friend Class MyComputer

        Public Shadows ReadOnly Property Info() As WindowsInfo
            Get
                Return New WindowsInfo
            End Get
        End Property
    End Class

    Friend Class WindowsInfo

        Public ReadOnly Property OSFullName() As String
            Get
                Return CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion", "ProductName", ""))
            End Get
        End Property
    End Class
End Namespace
