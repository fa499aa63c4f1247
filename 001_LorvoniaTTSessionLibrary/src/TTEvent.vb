''' <summary>A plain record of an event: what happened (Description), on which device, and when.</summary>
Public Class TTEvent
    Public Property Description() As System.String
    Public Property DeviceId() As System.String
    Public Property Time() As System.DateTime
End Class
