Imports System.Xml

''' <summary>
''' A question's wagering: participants stake points on their answer. The session file keeps it as
''' an element named after its kind (inside the question's Wagering element). This base class stands for a kind this library does
''' not know: it keeps the element as read, writes it back unchanged, holds no stakes and scores
''' nothing. OriginalWager is the kind the library plays.
''' </summary>
Public Class TTWager
    Private _name As String = UNKNOWN_WAGER_NAME
    Private _text As String
    Public Overridable ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property
    ''' <summary>The wager's text shown to participants.</summary>
    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = value
        End Set
    End Property
    ''' <summary>The points a device staked (0 when none).</summary>
    Public Overridable Property Wager(ByVal deviceID As String) As Double
        Get
            Return 0.0
        End Get
        Set(ByVal value As Double)
            Throw New NotSupportedException("A wager of kind " & Name & " is kept as read and takes no stakes.")
        End Set
    End Property
    Protected Friend ReadOnly Property WagerQuestion() As TTQuestion
        Get
            Return _question
        End Get
    End Property
    Private _question As TTQuestion
    Private _wagerXML As String
    Public Overridable Sub DeleteWager(ByVal deviceID As String)
        Throw New NotSupportedException("A wager of kind " & Name & " is kept as read and takes no stakes.")
    End Sub
    ''' <summary>Reads the wager's element (reader on its start tag) and keeps it whole.</summary>
    Public Overridable Sub Load(ByVal reader As System.Xml.XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(reader)
        _wagerXML = x.ToString(SaveOptions.DisableFormatting)
        _name = x.Name.LocalName
        _text = CStr(x.Attribute(XMLTags.kText))
    End Sub
    ''' <summary>Reads a wager's element (reader on its start tag) into a wager of its kind.</summary>
    Public Shared Function LoadWager(ByVal reader As System.Xml.XmlReader) As TTWager
        reader.MoveToContent()
        Dim w As TTWager = If(reader.LocalName = OriginalWager.ORIGINAL_WAGER_NAME, New OriginalWager(), New TTWager())
        w.Load(reader)
        Return w
    End Function
    ''' <summary>Writes the element back as it was read.</summary>
    Public Overridable Sub Save(ByVal xWriter As System.Xml.XmlWriter)
        If _wagerXML Is Nothing Then
            xWriter.WriteStartElement(Name)
            If _text IsNot Nothing Then xWriter.WriteAttributeString(XMLTags.kText, _text)
            xWriter.WriteEndElement()
        Else
            XElement.Parse(_wagerXML).WriteTo(xWriter)
        End If
    End Sub
    ''' <summary>The points a response wins or loses by its stake: none for an unknown kind.</summary>
    Public Overridable Function Score(ByVal response As TTResponse) As Double
        Return 0.0
    End Function
    Public Sub SetQuestion(ByVal question As TTQuestion)
        _question = question
    End Sub
    Public Shared UNKNOWN_WAGER_NAME As String = "Unknown"
End Class
