' A rectangular hot-spot region that tests whether a picked point lies inside it and writes itself
' to and reads itself from XML through HotSpotShape. Its only state is Bounds: Save writes the
' four edges as invariant-format attributes of one element, and Load reads that element back into
' Bounds.
Imports System.Xml
Imports System.Drawing

''' <summary>A rectangular hot-spot shape; its edges count as inside.</summary>
Public Class HotSpotRectangle
    Implements HotSpotShape
    Public Sub New()
        Me.New(0, 0, 0, 0)
    End Sub
    Public Sub New(ByVal left As Single, ByVal top As Single, ByVal right As Single, ByVal bottom As Single)
        ' Min and Max put the corners in order, so New(10, 5, 2, 1) gives Left 2, Top 1, Right 10
        ' and Bottom 5, never a negative width or height.
        Bounds = RectangleF.FromLTRB(Math.Min(left, right), Math.Min(top, bottom), Math.Max(left, right), Math.Max(top, bottom))
    End Sub
    Public Property Bounds As RectangleF
    Public Function ContainsPoint(ByVal point As PointF) As Boolean Implements HotSpotShape.ContainsPoint
        ' All four comparisons are inclusive, so a point exactly on Right or Bottom counts as
        ' inside, where RectangleF.Contains would reject it.
        Return point.X >= Bounds.Left AndAlso point.X <= Bounds.Right AndAlso point.Y >= Bounds.Top AndAlso point.Y <= Bounds.Bottom
    End Function
    ''' <summary>Writes a Rectangle element with Left, Top, Right and Bottom.</summary>
    Public Sub Save(ByRef xWriter As XmlWriter) Implements HotSpotShape.Save
        xWriter.WriteStartElement(XMLTags.kRectangle)
        xWriter.WriteAttributeString(XMLTags.kLeft, XmlConvert.ToString(Bounds.Left))
        xWriter.WriteAttributeString(XMLTags.kTop, XmlConvert.ToString(Bounds.Top))
        xWriter.WriteAttributeString(XMLTags.kRight, XmlConvert.ToString(Bounds.Right))
        xWriter.WriteAttributeString(XMLTags.kBottom, XmlConvert.ToString(Bounds.Bottom))
        xWriter.WriteEndElement()
    End Sub
    Public Sub Load(ByVal srData As XmlReader) Implements HotSpotShape.Load
        Dim x As XElement = XMLMethods.ReadElement(srData)
        ' A missing attribute reads as "0", and XmlConvert parses the invariant format that Save
        ' writes.
        Dim edge = Function(name As String) XmlConvert.ToSingle(If(CStr(x.Attribute(name)), "0"))
        Bounds = RectangleF.FromLTRB(edge(XMLTags.kLeft), edge(XMLTags.kTop), edge(XMLTags.kRight), edge(XMLTags.kBottom))
    End Sub
End Class
