' Pairs a PointF with the ID of the device that picked it, and exposes the coordinates as settable
' X and Y properties.
Imports System.Drawing

''' <summary>A point a device picked on a hot-spot image (results list these).</summary>
Public Class PointResponse
    Public Sub New()
        ' The parameterless constructor starts at the origin with no device.
        Me.New(PointF.Empty, Nothing)
    End Sub
    Public Sub New(ByVal point As PointF, ByVal deviceId As String)
        _point = point
        Me.DeviceId = deviceId
    End Sub
    Public ReadOnly Property InnerPoint() As System.Drawing.PointF
        Get
            Return _point
        End Get
    End Property
    Public Property X() As Single
        Get
            Return _point.X
        End Get
        Set(ByVal value As Single)
            _point.X = value
        End Set
    End Property
    Public Property Y() As Single
        Get
            Return _point.Y
        End Get
        Set(ByVal value As Single)
            _point.Y = value
        End Set
    End Property
    ''' <summary>
    ''' PointF is a structure, so the X and Y setters change this field in place, while InnerPoint
    ''' hands out a copy.
    ''' </summary>
    Private _point As System.Drawing.PointF
    Public DeviceId As String
End Class
