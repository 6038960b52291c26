''' <summary>
''' Pairs an arbitrary value with a GUID string and a friendly name, returning the name from
''' ToString for display and the GUID from ToGuid.
''' </summary>
Public Class VistaPowerSchemes

    Public Value As Object
    Public Guid As String
    Public FriendlyName As String

    Public Sub New(ByVal NewValue As Object, ByVal NewGuid As String, ByVal NewFriendlyName As String)
        Value = NewValue
        Guid = NewGuid
        FriendlyName = NewFriendlyName
    End Sub

    Public Overrides Function ToString() As String
        Return FriendlyName
    End Function

    Public Function ToGuid() As String
        Return Guid
    End Function

End Class
