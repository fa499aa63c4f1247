Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class HTMLUtilities
    Public Shared Function FindFirstLineHeight(ByVal p0 As String) As String
        Throw New NotImplementedException()
    End Function
    Public Shared Function GetNumericValue(ByVal p0 As String) As String
        Throw New NotImplementedException()
    End Function
    Public Shared Function HtmlCleanUp(ByVal p0 As String, ByVal p1 As String, ByVal p2 As Boolean, ByVal p3 As Boolean) As String
        Throw New NotImplementedException()
    End Function
    Public Shared Function ReplaceClassesWithStyles(ByVal p0 As String, ByVal p1 As SortedList(Of String, List(Of KeyValuePair(Of String, String)))) As String
        Throw New NotImplementedException()
    End Function
    Public Shared Function ReplaceStylesWithClasses(ByVal p0 As String, ByVal p1 As SortedList(Of String, List(Of KeyValuePair(Of String, String)))) As String
        Throw New NotImplementedException()
    End Function
    Public Shared Function ResizeImage(ByVal p0 As System.Drawing.Image, ByVal p1 As Integer, ByVal p2 As Integer) As System.Drawing.Image
        Throw New NotImplementedException()
    End Function
    Public Class TagObject
        Public Sub AddClass(ByVal p0 As String)
            Throw New NotImplementedException()
        End Sub
        Public Classes As List(Of String)
        Public Sub Dispose()
            Throw New NotImplementedException()
        End Sub
        Public EndTag As Boolean
        Public Function FindKey(ByVal p0 As String, ByVal p1 As Dictionary(Of String, String)) As String
            Throw New NotImplementedException()
        End Function
        Public Function FindKeyValue(ByVal p0 As String) As String
            Throw New NotImplementedException()
        End Function
        Public Sub FixFontSizes()
            Throw New NotImplementedException()
        End Sub
        Public Function HasClass(ByVal p0 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Name As String
        Public Properties As Dictionary(Of String, String)
        Public Function ReadStyle(ByVal p0 As String) As String
            Throw New NotImplementedException()
        End Function
        Public Sub Remove(ByVal p0 As String)
            Throw New NotImplementedException()
        End Sub
        Public Sub RemoveClass(ByVal p0 As String)
            Throw New NotImplementedException()
        End Sub
        Public Sub SetAttribute(ByVal p0 As String, ByRef p1 As String)
            Throw New NotImplementedException()
        End Sub
        Public Sub SetStyle(ByVal p0 As String, ByVal p1 As String)
            Throw New NotImplementedException()
        End Sub
        Public Styles As Dictionary(Of String, String)
        Public Sub Write(ByVal p0 As StringBuilder)
            Throw New NotImplementedException()
        End Sub
        Public Enum ReadStage
            NONE
            TAG_NAME
            PROPERTY_NAME
            PLAIN_PROPERTY_VALUE
            QUOTE_PROPERTY_VALUE
            SINGLE_QUOTE_PROPERTY_VALUE
        End Enum
    End Class
End Class
