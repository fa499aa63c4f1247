' Exposes the library's JoinedSessionEvent to tests and adds read and write access to three
' private string fields: _deviceType, _appVersion and _osVersion. The fields go through GetField
' and SetField by exact name. GetDescription and Save are forwarded through Invoke with the same
' parallel-array scheme the other event accessors use.
Option Strict Off
Imports Microsoft.VisualStudio.TestTools.UnitTesting

Namespace TTEvents
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTEvents.JoinedSessionEvent")>  _
Public Class JoinedSessionEvent_Accessor
    Inherits TTParticipantEvent_Accessor
    
    ''' <summary>
    ''' Shadows the base PrivateType so the members here bind to JoinedSessionEvent.
    ''' </summary>
    Protected Shared Shadows m_privateType As PrivateType
    
    Shared Sub New()
        m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.JoinedSessionEvent")
    End Sub
    
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub
    
    Public Shared Shadows ReadOnly Property ShadowedType() As PrivateType
        Get
            Return JoinedSessionEvent_Accessor.m_privateType
        End Get
    End Property
    
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As JoinedSessionEvent_Accessor
        Return New JoinedSessionEvent_Accessor(New PrivateObject(o, JoinedSessionEvent_Accessor.m_privateType))
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_deviceType")>  _
    Public Property _deviceType() As String
        Get
            ' Reads the field's stored value directly, so no code in the wrapped object runs, and
            ' a Nothing field comes back as Nothing.
            Return CType(Me.m_privateObject.GetField("_deviceType"),String)
        End Get
        Set
            ' Writes straight to the field, so no property or setter logic of the event runs.
            Me.m_privateObject.SetField("_deviceType", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_appVersion")>  _
    Public Property _appVersion() As String
        Get
            Return CType(Me.m_privateObject.GetField("_appVersion"),String)
        End Get
        Set
            ' Same direct write as the other fields. The name string must match the library's
            ' field name exactly, since lookup is by name.
            Me.m_privateObject.SetField("_appVersion", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_osVersion")>  _
    Public Property _osVersion() As String
        Get
            Return CType(Me.m_privateObject.GetField("_osVersion"),String)
        End Get
        Set
            Me.m_privateObject.SetField("_osVersion", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetDescription@0")>  _
    Public Overrides Overloads Function GetDescription() As String
        ' Zero-length arrays (upper bound -1) select the parameterless GetDescription.
        Dim args As Type() = New Type(-1) {}
        Dim objects As Object() = New Object(-1) {}
        Return CType(Me.m_privateObject.Invoke("GetDescription", CType(args,Type()), CType(objects,Object())),String)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@1")>  _
    Public Overrides Overloads Sub Save(ByRef xWriter As System.Xml.XmlWriter)
        Dim args As Type() = New Type(0) {}
        Dim objects As Object() = New Object(0) {}
        args(0) = MakeByRefType(GetType(System.Xml.XmlWriter))
        ' The by-ref type lets reflection match Save's ByRef parameter, and the writer comes back
        ' through objects(0) after the call.
        objects(0) = xWriter
        Me.m_privateObject.Invoke("Save", CType(args,Type()), CType(objects,Object()))
        xWriter = CType(objects(0),System.Xml.XmlWriter)
    End Sub
End Class
End Namespace
