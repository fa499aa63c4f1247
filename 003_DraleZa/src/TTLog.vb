Imports System.IO

''' <summary>The program's log: one line an event, appended to DraleZa.log in the temp folder.</summary>
Public Class TTLog
    Public Enum LogEventType
        Information
        Warning
        [Error]
        [Throw]
    End Enum

    Public Shared ReadOnly Property LogFile As String = Path.Combine(Path.GetTempPath(), "DraleZa.log")

    Public Shared Sub LogMessage(ByVal eventType As LogEventType, ByVal message As String, ByVal detail As String)
        SyncLock GetType(TTLog)
            File.AppendAllText(LogFile, String.Format("{0:s} {1}: {2} {3}{4}", Date.Now, eventType, message, detail, Environment.NewLine))
        End SyncLock
    End Sub
End Class
