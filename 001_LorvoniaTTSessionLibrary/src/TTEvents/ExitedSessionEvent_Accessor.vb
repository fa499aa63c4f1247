' Wraps the library's ExitedSessionEvent in a PrivateObject so tests can call its description, XML
' save and message-building members. Each override rebuilds the reflection call: the type array
' selects the overload and the value array carries the arguments. The returned Object is then cast
' back to the declared type.
Option Strict Off
Imports Microsoft.VisualStudio.TestTools.UnitTesting

Namespace TTEvents
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTEvents.ExitedSessionEvent")>  _
Public Class ExitedSessionEvent_Accessor
    Inherits TTParticipantEvent_Accessor
    
    ''' <summary>
    ''' Shadowing keeps one PrivateType per accessor class, and AttachShadow here relies on this
    ''' one, not the base's.
    ''' </summary>
    Protected Shared Shadows m_privateType As PrivateType
    
    Shared Sub New()
        m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.ExitedSessionEvent")
    End Sub
    
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub
    
    Public Shared Shadows ReadOnly Property ShadowedType() As PrivateType
        Get
            Return ExitedSessionEvent_Accessor.m_privateType
        End Get
    End Property
    
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As ExitedSessionEvent_Accessor
        ' Builds the PrivateObject against the ExitedSessionEvent type, so the instance passed in
        ' is treated as that type for later Invoke calls.
        Return New ExitedSessionEvent_Accessor(New PrivateObject(o, ExitedSessionEvent_Accessor.m_privateType))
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
        ' New Object(0) has one slot (upper bound 0), matching the single XmlWriter parameter.
        Dim objects As Object() = New Object(0) {}
        args(0) = MakeByRefType(GetType(System.Xml.XmlWriter))
        objects(0) = xWriter
        Me.m_privateObject.Invoke("Save", CType(args,Type()), CType(objects,Object()))
        xWriter = CType(objects(0),System.Xml.XmlWriter)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CreateEventMessage@0")>  _
    Public Overrides Overloads Function CreateEventMessage() As Global.Lorvonia.TTSessionLibrary.TTMessage
        Dim args As Type() = New Type(-1) {}
        Dim objects As Object() = New Object(-1) {}
        ' No arguments are passed, and whatever message the library builds is returned as is.
        Return CType(Me.m_privateObject.Invoke("CreateEventMessage", CType(args,Type()), CType(objects,Object())),Global.Lorvonia.TTSessionLibrary.TTMessage)
    End Function
End Class
End Namespace
