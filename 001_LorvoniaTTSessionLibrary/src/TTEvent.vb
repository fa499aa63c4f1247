Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class TTEvent
    Public Property Description() As System.String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As System.String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property DeviceId() As System.String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As System.String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Time() As System.DateTime
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As System.DateTime)
            Throw New NotImplementedException()
        End Set
    End Property
End Class
