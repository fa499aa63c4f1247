' Stand-in for GemBox.Document's licensing entry point (see DocumentModel.vb): only the free
' mode exists here; any other key is refused.
Namespace GemBox.Document
    Public Enum FreeLimitReachedAction
        ContinueAsTrial
        [Stop]
        ThrowException
    End Enum

    Public Class FreeLimitEventArgs
        Inherits EventArgs
        Public Property FreeLimitReachedAction As FreeLimitReachedAction = FreeLimitReachedAction.Stop
    End Class

    Public Class FreeLimitReachedException
        Inherits Exception
        Public Sub New()
            MyBase.New("The free mode's limit of " & DocumentModel.FreeParagraphLimit & " paragraphs a document was reached.")
        End Sub
    End Class

    Public Class ComponentInfo
        Public Const FreeLimitedKey As String = "FREE-LIMITED-KEY"
        Private Shared _key As String

        Public Shared Event FreeLimitReached As EventHandler(Of FreeLimitEventArgs)

        Public Shared Sub SetLicense(ByVal serialKey As String)
            ' Any key but the free one throws in this stub, whereas GemBox.Document also accepts
            ' its paid serial keys.
            If serialKey <> FreeLimitedKey Then Throw New ArgumentException("Invalid license key.")
            _key = serialKey
        End Sub

        Friend Shared ReadOnly Property IsFreeMode As Boolean
            Get
                Return _key = FreeLimitedKey
            End Get
        End Property

        Friend Shared Sub CheckLicense()
            If _key Is Nothing Then Throw New InvalidOperationException("Call ComponentInfo.SetLicense first.")
        End Sub

        ''' <summary>Past the limit: throws when a handler asks for it, else stops the document there.</summary>
        Friend Shared Sub OnFreeLimitReached(ByVal sender As Object)
            Dim e As New FreeLimitEventArgs()
            RaiseEvent FreeLimitReached(sender, e)
            If e.FreeLimitReachedAction = FreeLimitReachedAction.ThrowException Then Throw New FreeLimitReachedException()
        End Sub
    End Class
End Namespace
