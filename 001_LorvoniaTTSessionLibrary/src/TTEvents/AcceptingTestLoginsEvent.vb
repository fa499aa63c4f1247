Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Namespace TTEvents
    Public Class AcceptingTestLoginsEvent
        Inherits TTEvents.TTSessionEvent
        Private _testName As String
        Public Overrides Function GetDescription() As String
            Throw New NotImplementedException()
        End Function
        Public Overrides Sub Save(ByRef p0 As System.Xml.XmlWriter)
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace
