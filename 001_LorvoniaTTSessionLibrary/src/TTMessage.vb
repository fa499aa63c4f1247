Imports System.Xml
Imports System.Xml.Linq

''' <summary>
''' A message in the session: a feedback text a participant's device sent (MessageType
''' "UserFeedback"), or a message built from a session or participant event. It is kept in the
''' session's Feedback section as one UserFeedback element.
''' </summary>
Public Class TTMessage
    Public Sub New()
    End Sub

    Public Sub New(ByVal messageType As String, ByVal sourceDeviceID As String, ByVal message As String)
        Me.MessageType = messageType
        Me.SourceDeviceID = sourceDeviceID
        Me.Message = message
    End Sub

    ''' <summary>Kind of message: XMLTags.kUserFeedback for feedback a user typed, else the event's name.</summary>
    Public Property MessageType() As String = XMLTags.kUserFeedback
    ''' <summary>The device the message came from ("" for the presenter).</summary>
    Public Property SourceDeviceID() As String = ""
    ''' <summary>The device the message is meant for ("" for the presenter).</summary>
    Public Property RecipientDeviceID() As String = ""
    Public Property Message() As String = ""
    Public Property Time() As DateTime = DateTime.Now

    Public Sub Save(ByRef xWriter As XmlWriter)
        xWriter.WriteStartElement(XMLTags.kUserFeedback)
        xWriter.WriteElementString(XMLTags.MESSAGE_TYPE, If(MessageType, ""))
        xWriter.WriteElementString(XMLTags.kDeviceID, If(SourceDeviceID, ""))
        If Not String.IsNullOrEmpty(RecipientDeviceID) Then xWriter.WriteElementString(XMLTags.RECIPIENT_DEVICE_ID, RecipientDeviceID)
        xWriter.WriteElementString(XMLTags.kMessage, If(Message, ""))
        xWriter.WriteElementString(XMLTags.kTime, XmlConvert.ToString(Time, XmlDateTimeSerializationMode.RoundtripKind))
        xWriter.WriteEndElement()
    End Sub

    ''' <summary>Reads a UserFeedback element (reader on its start tag) and leaves the reader after it.</summary>
    Public Sub Load(ByVal reader As XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(reader)
        MessageType = If(CStr(x.Element(XMLTags.MESSAGE_TYPE)), XMLTags.kUserFeedback)
        SourceDeviceID = If(CStr(x.Element(XMLTags.kDeviceID)), "")
        RecipientDeviceID = If(CStr(x.Element(XMLTags.RECIPIENT_DEVICE_ID)), "")
        Message = If(CStr(x.Element(XMLTags.kMessage)), "")
        Dim t As String = CStr(x.Element(XMLTags.kTime))
        If Not String.IsNullOrEmpty(t) Then Time = XmlConvert.ToDateTime(t, XmlDateTimeSerializationMode.RoundtripKind)
    End Sub
End Class
