' Interface for a region that tests point containment and saves and loads itself through XML.
Imports System.Drawing
Imports System.Xml

Public Interface HotSpotShape
    Function ContainsPoint(ByVal point As PointF) As Boolean
    Sub Save(ByRef xWriter As XmlWriter)
    Sub Load(ByVal srData As XmlReader)
End Interface
