Namespace My.Resources

    ''' <summary>
    ''' The images of src/My/Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("PowerSlave.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property properties16_h() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("properties16_h"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property exit16_h() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("exit16_h"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
