Namespace Global.Lorvonia.Repository
    ''' <summary>
    ''' The program's progress and message raisers. The export calls them, some from its worker
    ''' thread; the program's window (or its console start) handles the events.
    ''' </summary>
    Public Module Messages
        Private _lastProgressID As Integer

        Public Event StartProgress(ByVal message As String, ByVal marquee As Boolean, ByVal cancellable As Boolean, ByVal id As Integer)
        Public Event StopProgress(ByVal id As Integer)
        Public Event DisplayMessage(ByVal message As String, ByVal style As MsgBoxStyle, ByVal title As String)

        Public Sub RaiseStartProgress(ByVal message As String, ByVal marquee As Boolean, ByVal cancellable As Boolean, ByRef id As Integer)
            id = Threading.Interlocked.Increment(_lastProgressID)
            RaiseEvent StartProgress(message, marquee, cancellable, id)
        End Sub

        Public Sub RaiseStopProgress(ByVal id As Integer)
            RaiseEvent StopProgress(id)
        End Sub

        Public Sub RaiseDisplayMessage(ByVal message As String, ByVal style As MsgBoxStyle, ByVal title As String)
            RaiseEvent DisplayMessage(message, style, title)
        End Sub
    End Module
End Namespace
