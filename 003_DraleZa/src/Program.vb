' Reads the session file named by the second argument. It then either writes the session as RTF to
' the third argument, with the library's progress and message events sent to the console, or opens
' the hot-spot editor on the question numbered by the third argument and writes the session back
' only when the editor returns OK.
Imports System.IO
Imports Lorvonia.Repository
Imports Lorvonia.TTSessionLibrary

<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Lorvonia.Tests")>

''' <summary>
''' The program's start: loads a session file with the library's own loading, then exports it to
''' RTF or opens the hot-spot editor on one of its questions and saves the session after Save.
''' </summary>
Public Module Program
    ''' <summary>The folder of the open question list, where its images lie.</summary>
    Public WorkingQuestionListPath As String

    <STAThread()>
    Function Main(ByVal args As String()) As Integer
        ' Exit code 2 means bad usage, 1 means a failed load, export or question lookup, and 0
        ' means success or a cancelled editor.
        If args.Length < 3 OrElse (args(0) <> "export" AndAlso args(0) <> "hotspot") Then
            Console.WriteLine("usage: DraleZa export <session> <out.rtf> | DraleZa hotspot <session> <question number>")
            Return 2
        End If
        Dim session As TTSession = If(File.Exists(args(1)), LoadSession(args(1)), Nothing)
        If session Is Nothing Then Console.WriteLine("could not load " & args(1)) : Return 1
        If args(0) = "export" Then
            AddHandler Messages.StartProgress, Sub(message, marquee, cancellable, id) Console.WriteLine(message)
            AddHandler Messages.DisplayMessage, Sub(message, style, title) Console.WriteLine(title & ": " & message)
            GemBoxRTFConverter.StartRTFExport(session, Path.GetFullPath(args(2)))
            Return If(File.Exists(args(2)), 0, 1)
        End If
        ' Numbers are 1-based, so 3 picks index 2. A number out of range and a question of another
        ' type both give Nothing here, while text that is not a number makes CInt throw.
        Dim question As HotSpotQuestion = TryCast(session.Questions.ElementAtOrDefault(CInt(args(2)) - 1), HotSpotQuestion)
        If question Is Nothing Then Console.WriteLine("question " & args(2) & " is not a hot-spot question") : Return 1
        Application.EnableVisualStyles()
        Using editor As New frmHotSpotEditor(question, False)
            If editor.ShowDialog() <> DialogResult.OK Then Return 0
        End Using
        File.WriteAllBytes(args(1), session.Save().ToArray())
        Console.WriteLine("saved " & args(1))
        Return 0
    End Function

    Public Function LoadSession(ByVal fileName As String) As TTSession
        Dim session As New TTSession()
        session.FileName = Path.GetFullPath(fileName)
        ' The folder keeps its trailing separator: /data/quiz.xml gives /data/.
        session.WorkingDirectory = Path.GetDirectoryName(session.FileName) & Path.DirectorySeparatorChar
        WorkingQuestionListPath = session.WorkingDirectory
        Using fs As New FileStream(fileName, FileMode.Open, FileAccess.Read)
            If Not session.Load(fs, Nothing) Then Return Nothing
        End Using
        Return session
    End Function
End Module
