Imports System.Drawing
Imports System.Globalization

''' <summary>
''' A point picked on a hot-spot image, sent as "x,y" (decimal points) or "x;y" (decimal commas).
''' Text that is no point is kept as is and marks the response invalid. Group is the region the
''' point fell in when it was scored (Nothing: none).
''' </summary>
Public Class HotSpotResponse
    Inherits TTResponse
    Public ReadOnly Property PointResponse() As PointResponse
        Get
            Return New PointResponse(Point, DeviceID)
        End Get
    End Property
    ''' <summary>The point as reports show it (responseDisplay), or the invalid text.</summary>
    Public Overrides ReadOnly Property ReportResponse() As String
        Get
            If _invalidResponse IsNot Nothing Then Return _invalidResponse
            Return String.Format(CultureInfo.CurrentCulture, responseDisplay, Point.X, Point.Y)
        End Get
    End Property
    Public Overrides Property Response() As String
        Get
            Return StoredResponse
        End Get
        Set(ByVal value As String)
            SetPointResponse(value)
        End Set
    End Property
    ''' <summary>"x,y" with invariant numbers, or the invalid text.</summary>
    Public Overrides ReadOnly Property StoredResponse() As String
        Get
            If _invalidResponse IsNot Nothing Then Return _invalidResponse
            Return Point.X.ToString("R", _DefaultCulture) & "," & Point.Y.ToString("R", _DefaultCulture)
        End Get
    End Property
    Public Property X() As Single
        Get
            Return Point.X
        End Get
        Set(ByVal value As Single)
            Point.X = value
            _invalidResponse = Nothing
        End Set
    End Property
    Public Property Y() As Single
        Get
            Return Point.Y
        End Get
        Set(ByVal value As Single)
            Point.Y = value
            _invalidResponse = Nothing
        End Set
    End Property
    Private Shared _CommaCulture As System.Globalization.CultureInfo = NumericResponse.CommaCulture()
    Private Shared _DefaultCulture As System.Globalization.CultureInfo = CultureInfo.InvariantCulture
    Private _invalidResponse As String
    Private _NumericStyle As System.Globalization.NumberStyles = NumberStyles.Float
    Public Group As HotSpotGroup
    Public Point As System.Drawing.PointF
    ''' <summary>How ReportResponse shows a point ({0} = X, {1} = Y).</summary>
    Public Shared responseDisplay As String = "({0}, {1})"
    ''' <summary>Reads "x,y" (decimal points) or "x;y" (decimal commas) into Point.</summary>
    Public Sub SetPointResponse(ByVal response As String)
        MyBase.Response = response
        Dim text As String = If(response, "").Trim()
        Dim semi As Boolean = text.Contains(";")
        Dim parts As String() = text.Split(If(semi, ";"c, ","c))
        Dim culture As CultureInfo = If(semi, _CommaCulture, _DefaultCulture)
        Dim x, y As Single
        If parts.Length = 2 AndAlso Single.TryParse(parts(0).Trim(), _NumericStyle, culture, x) AndAlso Single.TryParse(parts(1).Trim(), _NumericStyle, culture, y) Then
            Point = New PointF(x, y)
            _invalidResponse = Nothing
            Invalid = False
        Else
            Point = PointF.Empty
            _invalidResponse = text
            Invalid = True
        End If
    End Sub
End Class
