' Stand-in for PowerPoint, which hosts the add-in and is not rebuilt here. It does PowerPoint's
' part and no more: it starts the add-in, opens the session file of the presentation, makes one
' question current, lets the stand-in receiver deliver responses, ends polling through the
' add-in's form, prints the question's results and saves the form's screenshot.
' Usage: PowerPointHost <session file> <question number> <screenshot.png> [deviceId=answer ...]
Imports System.IO
Imports Lorvonia.TTSessionLibrary

Module Program
    Function Main(ByVal args As String()) As Integer
        If args.Length < 3 Then
            Console.WriteLine("usage: PowerPointHost <session file> <question number> <screenshot.png> [deviceId=answer ...]")
            Return 2
        End If
        Dim addIn As New PPTAddInShowbar.ThisAddIn()
        addIn.ThisAddIn_Startup(Nothing, EventArgs.Empty)
        Dim session As TTSession = TTResponseWare.ControlModule.m_oSession
        Using fs As New FileStream(args(0), FileMode.Open, FileAccess.Read)
            If Not session.Load(fs, Nothing) Then Console.WriteLine("could not load " & args(0)) : Return 1
        End Using
        session.CurrentQuestion = session.Questions(CInt(args(1)) - 1)
        Console.WriteLine("question: " & session.CurrentQuestion.Text)
        TTPollingController.ResponseDevices.StartPolling()
        Dim receiver As New StandInReceiver()
        For Each pair As String In args.Skip(3)
            Dim parts As String() = pair.Split("="c)
            receiver.Send(parts(0), parts(1))
        Next
        TTResponseWare.ControlModule.m_oShowbar.EndPolling()
        ' Results count only the responses within the session's licensed seats.
        Console.WriteLine("responses: " & session.CurrentQuestion.ResponseCount & ", seats: " & session.SeatCount)
        For Each r As TTResult In session.CurrentQuestion.GetResults().Results
            Console.WriteLine(r.Name & ": " & r.Count)
        Next
        Using shot As Drawing.Bitmap = TTResponseWare.ControlModule.m_oShowbar.GetScreenShot()
            shot.Save(args(2), Drawing.Imaging.ImageFormat.Png)
            Console.WriteLine("screenshot: " & shot.Width & "x" & shot.Height & " saved to " & args(2))
        End Using
        Return 0
    End Function
End Module
