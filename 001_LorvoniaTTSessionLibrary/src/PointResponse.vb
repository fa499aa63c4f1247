Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class PointResponse
    Public ReadOnly Property InnerPoint() As System.Drawing.PointF
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property X() As Single
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Single)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Y() As Single
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Single)
            Throw New NotImplementedException()
        End Set
    End Property
    Private _point As System.Drawing.PointF
    Public DeviceId As String
End Class
