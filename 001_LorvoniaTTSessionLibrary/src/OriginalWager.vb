Imports System.Xml

''' <summary>
''' The plain wager: each device stakes points; a correct response wins its stake, any other loses
''' it. The points won or lost are kept per device.
''' </summary>
Public Class OriginalWager
    Inherits TTWager
    Public Overrides ReadOnly Property Name() As String
        Get
            Return ORIGINAL_WAGER_NAME
        End Get
    End Property
    Public Overrides Property Wager(ByVal deviceID As String) As Double
        Get
            Dim d As Double
            Return If(_wagers.TryGetValue(deviceID, d), d, 0.0)
        End Get
        Set(ByVal value As Double)
            _wagers(deviceID) = value
        End Set
    End Property
    Private _points As New System.Collections.Generic.SortedList(Of String, Double)
    Private _wagers As New System.Collections.Generic.SortedList(Of String, Double)
    Public Overrides Sub DeleteWager(ByVal deviceID As String)
        _wagers.Remove(deviceID)
        _points.Remove(deviceID)
    End Sub
    Public Overrides Sub Load(ByVal reader As System.Xml.XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(reader)
        Text = CStr(x.Attribute(XMLTags.kText))
        _wagers.Clear()
        _points.Clear()
        Dim wagers As XElement = x.Element(XMLTags.kWagers)
        If wagers IsNot Nothing Then
            LoadWagers(XMLMethods.ElementReader(wagers))
        End If
    End Sub
    ''' <summary>Reads a Wagers element (reader on its start tag): each device's stake and points.</summary>
    Public Sub LoadWagers(ByVal reader As System.Xml.XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(reader)
        For Each w As XElement In x.Elements(XMLTags.kWager)
            Dim device As String = CStr(w.Attribute(XMLTags.kDeviceID))
            _wagers(device) = XmlConvert.ToDouble(If(CStr(w.Attribute(XMLTags.kValue)), "0"))
            Dim pts As String = CStr(w.Attribute(XMLTags.kPoints))
            If pts IsNot Nothing Then _points(device) = XmlConvert.ToDouble(pts)
        Next
    End Sub
    Public Shared ORIGINAL_WAGER_NAME As String = XMLTags.kOriginalWager
    Public Overrides Sub Save(ByVal xWriter As System.Xml.XmlWriter)
        xWriter.WriteStartElement(XMLTags.kOriginalWager)
        If Text IsNot Nothing Then xWriter.WriteAttributeString(XMLTags.kText, Text)
        xWriter.WriteStartElement(XMLTags.kWagers)
        For Each kv As KeyValuePair(Of String, Double) In _wagers
            xWriter.WriteStartElement(XMLTags.kWager)
            xWriter.WriteAttributeString(XMLTags.kDeviceID, kv.Key)
            xWriter.WriteAttributeString(XMLTags.kValue, XmlConvert.ToString(kv.Value))
            Dim pts As Double
            If _points.TryGetValue(kv.Key, pts) Then xWriter.WriteAttributeString(XMLTags.kPoints, XmlConvert.ToString(pts))
            xWriter.WriteEndElement()
        Next
        xWriter.WriteEndElement()
        xWriter.WriteEndElement()
    End Sub
    ''' <summary>
    ''' The stake for a correct response, minus the stake otherwise; kept as the device's points.
    ''' The wager's question decides whether the response is correct.
    ''' </summary>
    Public Overrides Function Score(ByVal response As TTResponse) As Double
        If WagerQuestion IsNot Nothing Then WagerQuestion.InternalScore(response)
        Dim device As String = response.DeviceID
        Dim stake As Double = Wager(device)
        Dim pts As Double = If(response.State = TTValueType.Correct, stake, -stake)
        _points(device) = pts
        Return pts
    End Function
End Class
