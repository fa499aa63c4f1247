Imports System.Xml
Namespace TTEvents
    ''' <summary>
    ''' Represents various objects associated with an Event
    ''' </summary>
    ''' <remarks>
    ''' NOT USED IN CURRENT CASE. May be of use in a future release.
    ''' </remarks>
    Public Interface ITTEvent
        Property TimeStamp As DateTime
        Function GetDescription() As String
        ''' <summary>
        ''' xWriter is passed ByRef, so an implementation may replace the caller's writer variable
        ''' as well as write to it.
        ''' </summary>
        Sub Save(ByRef xWriter As XmlWriter)
        Function CreateEventMessage() As TTMessage
    End Interface
End Namespace
