Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class Common
    Public Shared Function BitmapToBase64StringAsFormat(ByVal p0 As System.Drawing.Bitmap, ByVal p1 As System.Drawing.Imaging.ImageFormat) As String
        Throw New NotImplementedException()
    End Function
    Public Shared Function ConvertImagePathsToFull(ByVal p0 As String, ByVal p1 As String, ByVal p2 As Boolean) As String
        Throw New NotImplementedException()
    End Function
    Public Shared Sub CopyDirectory(ByVal p0 As String, ByVal p1 As String)
        Throw New NotImplementedException()
    End Sub
    Public Shared Function CopyFile(ByVal p0 As String, ByVal p1 As String, ByVal p2 As String) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Shared DEBOUNCE As Integer
    Public Shared Function DisplayString(ByVal p0 As String, ByVal p1 As String) As String
        Throw New NotImplementedException()
    End Function
    Public Shared Function DisplayString(ByVal p0 As String, ByVal p1 As String, ByVal p2 As String) As String
        Throw New NotImplementedException()
    End Function
    Public Shared Function DisplayString(ByVal p0 As String, ByVal p1 As String, ByVal p2 As String, ByVal p3 As String) As String
        Throw New NotImplementedException()
    End Function
    Public Shared FieldName As String()
    Public Shared Function GetAttrValue(ByVal p0 As System.Xml.XmlAttribute) As String
        Throw New NotImplementedException()
    End Function
    Public Shared Function GetDouble(ByVal p0 As String) As Double
        Throw New NotImplementedException()
    End Function
    Public Shared Function GetFieldName(ByVal p0 As TTStandardHeaders) As String
        Throw New NotImplementedException()
    End Function
    Public Shared Function GetImageFormat(ByVal p0 As String) As System.Drawing.Imaging.ImageFormat
        Throw New NotImplementedException()
    End Function
    Public Shared Function IconToBase64String(ByVal p0 As System.Drawing.Icon) As String
        Throw New NotImplementedException()
    End Function
    Public Shared Function ImageFileToBase64String(ByVal p0 As String) As String
        Throw New NotImplementedException()
    End Function
    Public Shared Function LookupFieldName(ByVal p0 As String) As TTStandardHeaders
        Throw New NotImplementedException()
    End Function
    Public Shared Function ReadBoolean(ByVal p0 As String) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Shared Function ReadMetadata(ByVal p0 As String, ByVal p1 As String, ByVal p2 As String) As System.Collections.Generic.SortedList(Of String, String)
        Throw New NotImplementedException()
    End Function
    Public Shared Function RemoveMCETags(ByVal p0 As String) As String
        Throw New NotImplementedException()
    End Function
    Public Shared Function WriteMetadata(ByVal p0 As System.Collections.Generic.SortedList(Of String, String), ByVal p1 As String, ByVal p2 As String) As String
        Throw New NotImplementedException()
    End Function
End Class
