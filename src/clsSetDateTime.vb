''' <summary>
''' Exposes a shared SetDeviceTime routine callable without creating an instance.
''' </summary>
Public Class clsSetDateTime

    Public Shared Sub SetDeviceTime()

    End Sub

End Class
