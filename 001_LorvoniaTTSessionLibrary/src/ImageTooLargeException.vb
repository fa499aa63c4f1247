Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class ImageTooLargeException
    Inherits System.Exception
    Public ReadOnly Property HTML() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private _html As String
End Class
