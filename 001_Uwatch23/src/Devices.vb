''' <summary>
''' Each entry holds a name and description; Devices collects them.
''' </summary>
Public NotInheritable Class Device
    Public Name As String
    Public Description As String
End Class

Public NotInheritable Class Devices
    Inherits List(Of Device)
End Class
