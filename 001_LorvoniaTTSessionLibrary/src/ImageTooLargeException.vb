''' <summary>
''' Raised when an image is over the size a question may hold; HTML is the content that held it.
''' </summary>
Public Class ImageTooLargeException
    Inherits System.Exception

    Private _html As String

    Public Sub New(ByVal message As String, ByVal html As String)
        MyBase.New(message)
        _html = html
    End Sub

    Public ReadOnly Property HTML() As String
        Get
            Return _html
        End Get
    End Property
End Class
