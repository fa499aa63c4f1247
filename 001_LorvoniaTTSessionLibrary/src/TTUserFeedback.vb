Imports System.Text
Imports System.Globalization

''' <summary>
''' A feedback text a device sent (ID = device ID, Message, Time), and the shared helpers that
''' format feedback, questions and messages for the presenter's feedback window, as plain text or
''' as RTF, naming the participant by device ID, user ID or name.
''' </summary>
Public Class TTUserFeedback
    ''' <summary>"Feedback from &lt;label&gt; &lt;sender&gt;", the label following how participants are shown.</summary>
    Public Shared Function DisplayFeedback(ByVal display As TTUserFeedback.FeedbackDisplay, ByVal sender As System.String) As System.String
        Return "Feedback from " & Label(display) & " " & sender
    End Function

    Public Shared Function DisplayQuestion(ByVal display As TTUserFeedback.FeedbackDisplay, ByVal sender As System.String) As System.String
        Return "Question from " & Label(display) & " " & sender
    End Function

    Public Shared Function DisplayMessage(ByVal display As TTUserFeedback.FeedbackDisplay, ByVal recipient As System.String) As System.String
        Return "Message to " & Label(display) & " " & recipient
    End Function

    ''' <summary>An RTF paragraph: bold "Feedback from ..." heading with the time, then the text.</summary>
    Public Shared Function DisplayFeedbackRTF(ByVal participant As TTParticipant, ByVal display As TTUserFeedback.FeedbackDisplay, ByVal time As System.DateTime, ByVal feedback As System.String) As System.String
        Return Paragraph(DisplayFeedback(display, Identify(participant, display)), time, feedback)
    End Function

    ''' <summary>As DisplayFeedbackRTF for a device that is on no participant list; it is named by its device ID.</summary>
    Public Shared Function DisplayFeedbackWithDeviceIdRTF(ByVal deviceID As System.String, ByVal display As TTUserFeedback.FeedbackDisplay, ByVal time As System.DateTime, ByVal feedback As System.String) As System.String
        ' Without a participant there is no user ID or name to show, whatever display asks for.
        Return Paragraph(DisplayFeedback(FeedbackDisplay.DEVICE_ID, If(deviceID, "")), time, feedback)
    End Function

    ''' <summary>An RTF paragraph for a message the presenter sent to the participant.</summary>
    Public Shared Function DisplayMessageRTF(ByVal participant As TTParticipant, ByVal display As TTUserFeedback.FeedbackDisplay, ByVal time As System.DateTime, ByVal message As System.String) As System.String
        Return Paragraph(DisplayMessage(display, Identify(participant, display)), time, message)
    End Function

    ''' <summary>Escapes RTF's control characters (\ { }), writes line breaks as \line and non-ASCII characters as \uN?.</summary>
    Public Shared Function MakeRTFSafe(ByVal text As System.String) As System.String
        If text Is Nothing Then Return ""
        Dim sb As New StringBuilder()
        For Each c As Char In text.Replace(vbCrLf, vbLf)
            Select Case c
                Case "\"c, "{"c, "}"c : sb.Append("\"c).Append(c)
                Case ChrW(10), ChrW(13) : sb.Append("\line ")
                Case Else
                    If AscW(c) > 127 Then sb.Append("\u").Append(CShort(AscW(c) - If(AscW(c) > 32767, 65536, 0)).ToString(CultureInfo.InvariantCulture)).Append("?"c) Else sb.Append(c)
            End Select
        Next
        Return sb.ToString()
    End Function

    Private Shared Function Label(ByVal display As FeedbackDisplay) As String
        Select Case display
            Case FeedbackDisplay.USER_ID : Return "User ID"
            Case FeedbackDisplay.NAME : Return "Name"
        End Select
        Return "Device ID"
    End Function

    ''' <summary>The participant's device ID, user ID or name as display asks.</summary>
    Private Shared Function Identify(ByVal participant As TTParticipant, ByVal display As FeedbackDisplay) As String
        Select Case display
            Case FeedbackDisplay.USER_ID : Return participant.UserID
            Case FeedbackDisplay.NAME : Return participant.DisplayName
        End Select
        Return participant.DeviceID
    End Function

    Private Shared Function Paragraph(ByVal heading As String, ByVal time As DateTime, ByVal text As String) As String
        Return "{\b " & MakeRTFSafe(heading) & " (" & time.ToString("HH:mm:ss", CultureInfo.InvariantCulture) & ")}\par " & MakeRTFSafe(text) & "\par "
    End Function

    Public ID As String
    Public Message As String
    Public Time As DateTime
    Public Enum FeedbackDisplay
        DEVICE_ID
        USER_ID
        NAME
    End Enum
End Class
