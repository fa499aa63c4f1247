Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Namespace TTEvents
    Public Class JoinedSessionEvent
        Inherits TTEvents.TTParticipantEvent
        Private _appVersion As String
        Private _deviceType As String
        Private _osVersion As String
        Public Overrides Function GetDescription() As String
            Throw New NotImplementedException()
        End Function
        Public Overrides Sub Save(ByRef p0 As System.Xml.XmlWriter)
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace
