Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class HotSpotResponse
    Inherits TTResponse
    Public ReadOnly Property PointResponse() As PointResponse
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Overrides ReadOnly Property ReportResponse() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Overrides Property Response() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Overrides ReadOnly Property StoredResponse() As String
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
    Private Shared _CommaCulture As System.Globalization.CultureInfo
    Private Shared _DefaultCulture As System.Globalization.CultureInfo
    Private _invalidResponse As String
    Private _NumericStyle As System.Globalization.NumberStyles
    Public Group As HotSpotGroup
    Public Point As System.Drawing.PointF
    Public Shared responseDisplay As String
    Public Sub SetPointResponse(ByVal p0 As String)
        Throw New NotImplementedException()
    End Sub
End Class
