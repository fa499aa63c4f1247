' Tests the add-in's showbar end to end. Each test starts the add-in, then sets a question as the
' current question of the shared ControlModule session. It then drives ResponseDevices polling and
' checks what the question has recorded. All tests share the ControlModule state, so each one runs
' startup again before it uses m_oSession or m_oShowbar. The last test builds the main form only
' to compare its screenshot with the joined bounds of every screen.
Imports System.Windows.Forms
Imports TTPollingController
Imports TTResponseWare

Public Class ShowbarTests
    ''' <summary>A multiple-choice question that counts how often its results are gathered.</summary>
    Private Class CountingQuestion
        Inherits MultiChoiceQuestion
        Public Gathered As Integer
        Public Overrides Function GetResults() As TTResults
            Gathered += 1
            Return MyBase.GetResults()
        End Function
    End Class

    <Fact>
    Public Sub EndPollingGathersResultsOnlyForAnOpenQuestionWithFreshResponses()
        ' Startup runs first because every line below goes through the shared ControlModule
        ' members.
        Call New PPTAddInShowbar.ThisAddIn().ThisAddIn_Startup(Nothing, EventArgs.Empty)
        Dim question As New CountingQuestion()
        question.AddAnswer("Yes") : question.AddAnswer("No")
        ControlModule.m_oSession.CurrentQuestion = question

        ' First round: one valid response arrives while the question is current. Ending polling
        ' stops it, gathers exactly once and leaves one stored response.
        ResponseDevices.StartPolling()
        Assert.True(ResponseDevices.ReceiveResponse("101", "A"))
        ControlModule.m_oShowbar.EndPolling()
        Assert.False(ResponseDevices.IsPolling)
        Assert.Equal(1, question.Gathered)
        Assert.Equal(1, question.ResponseCount)

        ' Second round has no new responses, so EndPolling must not gather again and Gathered
        ' stays at 1.
        ResponseDevices.StartPolling()
        ControlModule.m_oShowbar.EndPolling()
        Assert.Equal(1, question.Gathered)

        ' Third round: the current question is cleared, so ReceiveResponse returns False and
        ' EndPolling has nothing to gather.
        ResponseDevices.StartPolling()
        ControlModule.m_oSession.CurrentQuestion = Nothing
        Assert.False(ResponseDevices.ReceiveResponse("102", "B"))
        ControlModule.m_oShowbar.EndPolling()
        Assert.Equal(1, question.Gathered)
    End Sub

    <Fact>
    Public Sub ReceivedResponsesAreCheckedByTheQuestion()
        Call New PPTAddInShowbar.ThisAddIn().ThisAddIn_Startup(Nothing, EventArgs.Empty)
        Dim question As New MultiChoiceQuestion()
        question.AddAnswer("Yes") : question.AddAnswer("No")
        ControlModule.m_oSession.CurrentQuestion = question
        ResponseDevices.StartPolling()
        ' The question checks each letter against its two answers. Lowercase "b" is accepted and
        ' stored as answer "2", while "Z" is past the last answer and is kept but marked Invalid.
        ResponseDevices.ReceiveResponse("101", "b")
        ResponseDevices.ReceiveResponse("102", "Z")
        ResponseDevices.EndPolling(True)
        Assert.Equal("2", question.Responses("101").Response)
        Assert.True(question.Responses("102").Invalid)
    End Sub

    <Fact>
    Public Sub ScreenShotCoversAllScreens()
        Dim form As New PPTAddInShowbar.frmMain()
        ' The loop grows one rectangle to cover every monitor, and the screenshot must match its
        ' size.
        Dim all As Drawing.Rectangle = Drawing.Rectangle.Empty
        For Each s As Screen In Screen.AllScreens
            all = Drawing.Rectangle.Union(all, s.Bounds)
        Next
        Using shot As Drawing.Bitmap = form.GetScreenShot()
            Assert.Equal(all.Size, shot.Size)
        End Using
    End Sub
End Class
