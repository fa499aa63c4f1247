Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class TTUserFeedback
    Public Shared Function DisplayFeedback(ByVal p0 As TTUserFeedback.FeedbackDisplay, ByVal p1 As System.String) As System.String
        Throw New NotImplementedException()
    End Function
    Public Shared Function DisplayFeedbackRTF(ByVal p0 As TTParticipant, ByVal p1 As TTUserFeedback.FeedbackDisplay, ByVal p2 As System.DateTime, ByVal p3 As System.String) As System.String
        Throw New NotImplementedException()
    End Function
    Public Shared Function DisplayFeedbackWithDeviceIdRTF(ByVal p0 As System.String, ByVal p1 As TTUserFeedback.FeedbackDisplay, ByVal p2 As System.DateTime, ByVal p3 As System.String) As System.String
        Throw New NotImplementedException()
    End Function
    Public Shared Function DisplayMessage(ByVal p0 As TTUserFeedback.FeedbackDisplay, ByVal p1 As System.String) As System.String
        Throw New NotImplementedException()
    End Function
    Public Shared Function DisplayMessageRTF(ByVal p0 As TTParticipant, ByVal p1 As TTUserFeedback.FeedbackDisplay, ByVal p2 As System.DateTime, ByVal p3 As System.String) As System.String
        Throw New NotImplementedException()
    End Function
    Public Shared Function DisplayQuestion(ByVal p0 As TTUserFeedback.FeedbackDisplay, ByVal p1 As System.String) As System.String
        Throw New NotImplementedException()
    End Function
    Public ID As String
    Public Shared Function MakeRTFSafe(ByVal p0 As System.String) As System.String
        Throw New NotImplementedException()
    End Function
    Public Message As String
    Public Time As DateTime
    Public Enum FeedbackDisplay
        DEVICE_ID
        USER_ID
        NAME
    End Enum
End Class
