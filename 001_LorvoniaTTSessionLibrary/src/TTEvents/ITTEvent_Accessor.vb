' Declares an event's time, its readable description, XML saving and the message built from it.
Imports System.Xml

Namespace TTEvents
    Public Interface ITTEvent_Accessor
        Property TimeStamp() As Date
        Function GetDescription() As String
        Sub Save(ByRef xWriter As XmlWriter)
        Function CreateEventMessage() As TTMessage
    End Interface
End Namespace
