Namespace Global.TTUI
    ''' <summary>Shows an exception to the user, with the messages of its inner exceptions.</summary>
    Public Class TTExceptionForm
        ''' <summary>The exception's message and those of up to depth inner exceptions, one a line.</summary>
        Public Shared Function RecursiveExceptionText(ByVal ex As Exception, ByVal depth As Integer) As String
            Dim lines As New List(Of String)
            While ex IsNot Nothing AndAlso lines.Count <= depth
                lines.Add(ex.GetType().Name & ": " & ex.Message)
                ex = ex.InnerException
            End While
            Return String.Join(Environment.NewLine, lines)
        End Function

        Public Shared Sub DisplayError(ByVal ex As Exception, ByVal message As String, ByVal title As String)
            MessageBox.Show(message & Environment.NewLine & Environment.NewLine & RecursiveExceptionText(ex, 3), If(title, ""), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub
    End Class
End Namespace
