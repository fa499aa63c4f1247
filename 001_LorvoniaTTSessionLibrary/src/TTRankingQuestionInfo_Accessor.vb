' Gives tests reflection-based access to the library's TTRankingQuestionInfo type, which pairs two
' TTRankingItem values with an integer criteria and a string GUID. Instance Save writes the
' wrapped object. The shared Create and Load both need a TTRankingData argument along with the
' XmlReader, and the shared Save writes a whole list. Shared calls go through m_privateType, and
' instance fields go through the wrapped PrivateObject.
Imports Microsoft.VisualStudio.TestTools.UnitTesting

<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTRankingQuestionInfo")>  _
Public Class TTRankingQuestionInfo_Accessor
    Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
    
    Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
    
    Shared Sub New()
        ' The type is resolved by assembly display name and type name when this class is first
        ' used.
        m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTRankingQuestionInfo")
    End Sub
    
    Public Sub New(ByVal o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
        MyBase.New(o)
    End Sub
    
    Public Shared ReadOnly Property ShadowedType() As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As TTRankingQuestionInfo_Accessor
        ' Wraps an existing TTRankingQuestionInfo so that tests can reach its private fields and
        ' its instance Save.
        Return New TTRankingQuestionInfo_Accessor(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@1")>  _
    Public Overloads Sub Save(ByVal xWriter As Global.System.Xml.XmlWriter)
        Dim args(0) As Object
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(Global.System.Xml.XmlWriter)
        args(0) = xWriter
        ' With one XmlWriter parameter, this invocation matches only the instance Save.
        Me.m_privateObject.Invoke("Save", paramTypes, args)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Create@2")>  _
    Public Overloads Shared Function Create(ByVal xReader As Global.System.Xml.XmlReader, ByVal oData As TTRankingData) As TTRankingQuestionInfo
        ' Two-element arrays, since Dim args(1) has an upper bound of 1. Index 0 holds the reader
        ' and index 1 the TTRankingData. The order of paramTypes must follow the target's
        ' parameter order, or no overload is found.
        Dim args(1) As Object
        Dim paramTypes(1) As System.Type
        paramTypes(0) = GetType(Global.System.Xml.XmlReader)
        paramTypes(1) = GetType(TTRankingData)
        args(0) = xReader
        args(1) = oData
        Return CType(m_privateType.InvokeStatic("Create", paramTypes, args),TTRankingQuestionInfo)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@2")>  _
    Public Overloads Shared Sub Save(ByVal xWriter As Global.System.Xml.XmlWriter, ByVal oList As Global.System.Collections.Generic.List(Of TTRankingQuestionInfo))
        Dim args(1) As Object
        Dim paramTypes(1) As System.Type
        paramTypes(0) = GetType(Global.System.Xml.XmlWriter)
        ' Uses List(Of TTRankingQuestionInfo), not the item list type, so this overload is
        ' distinct from TTRankingItem_Accessor's Save.
        paramTypes(1) = GetType(Global.System.Collections.Generic.List(Of TTRankingQuestionInfo))
        args(0) = xWriter
        args(1) = oList
        m_privateType.InvokeStatic("Save", paramTypes, args)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Load@2")>  _
    Public Overloads Shared Function Load(ByVal srData As Global.System.Xml.XmlReader, ByVal oData As TTRankingData) As Global.System.Collections.Generic.List(Of TTRankingQuestionInfo)
        Dim args(1) As Object
        Dim paramTypes(1) As System.Type
        paramTypes(0) = GetType(Global.System.Xml.XmlReader)
        paramTypes(1) = GetType(TTRankingData)
        args(0) = srData
        args(1) = oData
        ' Returns the target's list of real TTRankingQuestionInfo objects. Each one needs
        ' AttachShadow before its private fields can be reached.
        Return CType(m_privateType.InvokeStatic("Load", paramTypes, args),Global.System.Collections.Generic.List(Of TTRankingQuestionInfo))
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GUID")>  _
    Public Property GUID() As String
        Get
            ' GUID is a String field here, whereas TTRankingItem keeps its ID as a System.Guid, so
            ' a comparison between the two needs a conversion.
            Return CType(Me.m_privateObject.GetField("GUID"),String)
        End Get
        Set
            Me.m_privateObject.SetField("GUID", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Criteria")>  _
    Public Shadows Property Criteria() As Integer
        Get
            ' Criteria is stored as a plain Integer and is written raw, with no range checks.
            Return CType(Me.m_privateObject.GetField("Criteria"),Integer)
        End Get
        Set
            Me.m_privateObject.SetField("Criteria", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("FirstItem")>  _
    Public Shadows Property FirstItem() As TTRankingItem
        Get
            ' Returns the real TTRankingItem. Wrap it with TTRankingItem_Accessor.AttachShadow to
            ' read its private fields.
            Return CType(Me.m_privateObject.GetField("FirstItem"),TTRankingItem)
        End Get
        Set
            Me.m_privateObject.SetField("FirstItem", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SecondItem")>  _
    Public Shadows Property SecondItem() As TTRankingItem
        Get
            ' Assigning through this setter replaces the target's reference directly, so both the
            ' accessor and the target end up sharing the same item object.
            Return CType(Me.m_privateObject.GetField("SecondItem"),TTRankingItem)
        End Get
        Set
            Me.m_privateObject.SetField("SecondItem", value)
        End Set
    End Property
End Class
