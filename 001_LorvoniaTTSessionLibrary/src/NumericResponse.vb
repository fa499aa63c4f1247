Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class NumericResponse
    Inherits TTResponse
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
    Private Shared _CommaCulture As Globalization.CultureInfo
    Private Shared _DefaultCulture As Globalization.CultureInfo
    Private _invalidResponse As String
    Private _NumericStyle As Globalization.NumberStyles
    Private _response As Double
End Class
