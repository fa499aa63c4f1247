Imports System.Globalization

''' <summary>
''' A number given as a response. It is read with a point as decimal separator, or failing that with
''' a comma ("3,5"); text that is no number is kept as is and marks the response invalid.
''' </summary>
Public Class NumericResponse
    Inherits TTResponse
    ''' <summary>The number as the current culture writes it (the invalid text if it was none).</summary>
    Public Overrides ReadOnly Property ReportResponse() As String
        Get
            If _invalidResponse IsNot Nothing Then Return _invalidResponse
            Return _response.ToString(CultureInfo.CurrentCulture)
        End Get
    End Property
    Public Overrides Property Response() As String
        Get
            If _invalidResponse IsNot Nothing Then Return _invalidResponse
            Return _response.ToString("R", _DefaultCulture)
        End Get
        Set(ByVal value As String)
            MyBase.Response = value
            Dim d As Double
            If TryParse(value, _NumericStyle, d) Then
                _response = d
                _invalidResponse = Nothing
                Invalid = False
            Else
                _response = 0
                _invalidResponse = If(value, "")
                Invalid = True
            End If
        End Set
    End Property
    ''' <summary>The number given (0 when the response is invalid).</summary>
    Friend ReadOnly Property Value() As Double
        Get
            Return _response
        End Get
    End Property
    ''' <summary>Reads a number with a decimal point, else with a decimal comma.</summary>
    Friend Shared Function TryParse(ByVal text As String, ByVal style As NumberStyles, ByRef value As Double) As Boolean
        If String.IsNullOrWhiteSpace(text) Then Return False
        text = text.Trim()
        If Double.TryParse(text, style, _DefaultCulture, value) Then Return True
        Return Double.TryParse(text, style, _CommaCulture, value)
    End Function
    Private Shared _CommaCulture As Globalization.CultureInfo = CommaCulture()
    Private Shared _DefaultCulture As Globalization.CultureInfo = CultureInfo.InvariantCulture
    Private _invalidResponse As String
    Private _NumericStyle As Globalization.NumberStyles = NumberStyles.Float
    Private _response As Double
    ''' <summary>The invariant culture with a comma as decimal separator.</summary>
    Friend Shared Function CommaCulture() As CultureInfo
        Dim c As CultureInfo = CType(CultureInfo.InvariantCulture.Clone(), CultureInfo)
        c.NumberFormat.NumberDecimalSeparator = ","
        c.NumberFormat.NumberGroupSeparator = "."
        Return c
    End Function
End Class
