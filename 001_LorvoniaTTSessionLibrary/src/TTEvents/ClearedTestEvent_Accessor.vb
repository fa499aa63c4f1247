' Lets tests reach the library's ClearedTestEvent through a PrivateObject that wraps one instance
' and calls its members by name via reflection. AttachShadow wraps an existing object. Each member
' then packs parameter types and values into two parallel arrays and passes them to Invoke, where
' the Type array picks the overload.
Option Strict Off
Imports Microsoft.VisualStudio.TestTools.UnitTesting

Namespace TTEvents
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTEvents.ClearedTestEvent")>  _
Public Class ClearedTestEvent_Accessor
    Inherits TTParticipantEvent_Accessor
    
    ''' <summary>
    ''' Shadows the base field so the members here bind to the ClearedTestEvent type, while the
    ''' inherited shared members keep using the base type.
    ''' </summary>
    Protected Shared Shadows m_privateType As PrivateType
    
    Shared Sub New()
        m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.ClearedTestEvent")
    End Sub
    
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub
    
    Public Shared Shadows ReadOnly Property ShadowedType() As PrivateType
        Get
            Return ClearedTestEvent_Accessor.m_privateType
        End Get
    End Property
    
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As ClearedTestEvent_Accessor
        Return New ClearedTestEvent_Accessor(New PrivateObject(o, ClearedTestEvent_Accessor.m_privateType))
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetDescription@0")>  _
    Public Overrides Overloads Function GetDescription() As String
        Dim args As Type() = New Type(-1) {}
        Dim objects As Object() = New Object(-1) {}
        Return CType(Me.m_privateObject.Invoke("GetDescription", CType(args,Type()), CType(objects,Object())),String)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@1")>  _
    Public Overrides Overloads Sub Save(ByRef xWriter As System.Xml.XmlWriter)
        Dim args As Type() = New Type(0) {}
        Dim objects As Object() = New Object(0) {}
        ' Reflection can only match Save(ByRef XmlWriter) if the parameter is marked as a by-ref
        ' type. After the call, objects(0) holds whatever writer the method left there, and that
        ' writer is copied back to the caller.
        args(0) = MakeByRefType(GetType(System.Xml.XmlWriter))
        objects(0) = xWriter
        Me.m_privateObject.Invoke("Save", CType(args,Type()), CType(objects,Object()))
        xWriter = CType(objects(0),System.Xml.XmlWriter)
    End Sub
End Class
End Namespace
