' Gives tests reflection-based access to the library's TTRankingItem type, covering its XML and
' text persistence and its name, identifier and coordinate fields. Instance Save runs on the
' object wrapped by AttachShadow. Create, the list-level Save, SaveText, Load and LoadText are
' shared, so they are invoked on the type itself and need no instance.
Imports Microsoft.VisualStudio.TestTools.UnitTesting

<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTRankingItem")>  _
Public Class TTRankingItem_Accessor
    Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
    
    ''' <summary>
    ''' This static PrivateType serves the shared methods through InvokeStatic, and AttachShadow
    ''' uses it to build instance wrappers.
    ''' </summary>
    Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
    
    Shared Sub New()
        ' The target is resolved by name, so an assembly or type name mismatch surfaces as a type
        ' initialization failure on first use of this class.
        m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTRankingItem")
    End Sub
    
    Public Sub New(ByVal o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
        MyBase.New(o)
    End Sub
    
    Public Shared ReadOnly Property ShadowedType() As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As TTRankingItem_Accessor
        ' The argument must really be a TTRankingItem. The PrivateObject binds member lookups to
        ' that type, so lookups fail on any other object.
        Return New TTRankingItem_Accessor(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@1")>  _
    Public Overloads Sub Save(ByVal xWriter As Global.System.Xml.XmlWriter)
        Dim args(0) As Object
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(Global.System.Xml.XmlWriter)
        args(0) = xWriter
        ' The instance Save and the shared Save are told apart by parameter count and by the
        ' target, which is the wrapped object here and the type itself for the two-argument
        ' overload.
        Me.m_privateObject.Invoke("Save", paramTypes, args)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Create@1")>  _
    Public Overloads Shared Function Create(ByVal xReader As Global.System.Xml.XmlReader) As TTRankingItem
        Dim args(0) As Object
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(Global.System.Xml.XmlReader)
        args(0) = xReader
        ' InvokeStatic calls the shared factory with no instance. It returns the real
        ' TTRankingItem, which can be passed to AttachShadow for further private access.
        Return CType(m_privateType.InvokeStatic("Create", paramTypes, args),TTRankingItem)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@2")>  _
    Public Overloads Shared Sub Save(ByVal xWriter As Global.System.Xml.XmlWriter, ByVal oList As Global.System.Collections.Generic.List(Of TTRankingItem))
        Dim args(1) As Object
        Dim paramTypes(1) As System.Type
        paramTypes(0) = GetType(Global.System.Xml.XmlWriter)
        ' The closed generic type List(Of TTRankingItem) must match the target's parameter
        ' exactly. A looser type, such as IEnumerable, would not select this overload.
        paramTypes(1) = GetType(Global.System.Collections.Generic.List(Of TTRankingItem))
        args(0) = xWriter
        args(1) = oList
        m_privateType.InvokeStatic("Save", paramTypes, args)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SaveText@1")>  _
    Public Overloads Shared Function SaveText(ByVal oList As Global.System.Collections.Generic.List(Of TTRankingItem)) As String
        Dim args(0) As Object
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(Global.System.Collections.Generic.List(Of TTRankingItem))
        args(0) = oList
        ' The list goes to the target's SaveText, and the resulting string comes back unchanged
        ' apart from the cast.
        Return CType(m_privateType.InvokeStatic("SaveText", paramTypes, args),String)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Load@1")>  _
    Public Overloads Shared Function Load(ByVal srData As Global.System.Xml.XmlReader) As Global.System.Collections.Generic.List(Of TTRankingItem)
        Dim args(0) As Object
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(Global.System.Xml.XmlReader)
        args(0) = srData
        ' The reader is handed straight to the target's Load, so where the reader is positioned
        ' when the call is made is left to the target's code.
        Return CType(m_privateType.InvokeStatic("Load", paramTypes, args),Global.System.Collections.Generic.List(Of TTRankingItem))
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LoadText@1")>  _
    Public Overloads Shared Function LoadText(ByVal sData As String) As Global.System.Collections.Generic.List(Of TTRankingItem)
        Dim args(0) As Object
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(String)
        args(0) = sData
        ' Takes a string, where Load takes an XmlReader. Both return the list built by the target.
        Return CType(m_privateType.InvokeStatic("LoadText", paramTypes, args),Global.System.Collections.Generic.List(Of TTRankingItem))
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Name")>  _
    Public Property Name() As String
        Get
            Return CType(Me.m_privateObject.GetField("Name"),String)
        End Get
        Set
            Me.m_privateObject.SetField("Name", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ID")>  _
    Public Property ID() As Global.System.Guid
        Get
            ' Guid is a structure, so the unboxed value is a copy. The ID changes on the target
            ' only when this setter is called.
            Return CType(Me.m_privateObject.GetField("ID"),Global.System.Guid)
        End Get
        Set
            Me.m_privateObject.SetField("ID", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("X")>  _
    Public Property X() As Double
        Get
            ' X, Y and Z are Double fields read and written raw, with no conversion or validation
            ' from the target.
            Return CType(Me.m_privateObject.GetField("X"),Double)
        End Get
        Set
            Me.m_privateObject.SetField("X", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Y")>  _
    Public Property Y() As Double
        Get
            Return CType(Me.m_privateObject.GetField("Y"),Double)
        End Get
        Set
            Me.m_privateObject.SetField("Y", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Z")>  _
    Public Property Z() As Double
        Get
            Return CType(Me.m_privateObject.GetField("Z"),Double)
        End Get
        Set
            Me.m_privateObject.SetField("Z", value)
        End Set
    End Property
End Class
