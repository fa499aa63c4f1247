Imports System.Xml
Imports System.Drawing

''' <summary>
''' One region of a hot-spot image, made of shapes. A point inside any of its shapes is inside the
''' region.
''' </summary>
Public Class HotSpotGroup
    Private ReadOnly _shapes As New List(Of HotSpotShape)
    Public ReadOnly Property Shapes() As List(Of HotSpotShape)
        Get
            Return _shapes
        End Get
    End Property
    Public Function ContainsPoint(ByVal point As PointF) As Boolean
        Return _shapes.Any(Function(s) s.ContainsPoint(point))
    End Function
    ''' <summary>Writes a Group element holding its Shapes.</summary>
    Public Sub Save(ByRef xWriter As XmlWriter)
        xWriter.WriteStartElement(XMLTags.kGroup)
        xWriter.WriteStartElement(XMLTags.kShapes)
        For Each s As HotSpotShape In _shapes
            s.Save(xWriter)
        Next
        xWriter.WriteEndElement()
        xWriter.WriteEndElement()
    End Sub
    ''' <summary>Reads a Group element (reader on its start tag); shapes of unknown kinds are skipped.</summary>
    Public Sub Load(ByVal reader As XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(reader)
        _shapes.Clear()
        Dim shapes As XElement = x.Element(XMLTags.kShapes)
        If shapes Is Nothing Then Return
        For Each e As XElement In shapes.Elements()
            If e.Name.LocalName = XMLTags.kRectangle Then
                Dim r As New HotSpotRectangle()
                r.Load(XMLMethods.ElementReader(e))
                _shapes.Add(r)
            End If
        Next
    End Sub
End Class
