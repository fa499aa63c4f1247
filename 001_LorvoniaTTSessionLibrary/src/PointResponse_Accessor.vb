' Gives test code reflective access to the library's PointResponse type. X, Y and InnerPoint are
' reached by calling their getter and setter methods by name on the wrapped object. DeviceId and
' _point are read and written directly as fields. The class derives straight from BaseShadow
' rather than from another accessor, so its shared PrivateType is the only type it binds to.
Option Strict Off
Option Explicit On

Imports System
Imports Microsoft.VisualStudio.TestTools.UnitTesting


<ShadowingAttribute("Lorvonia.TTSessionLibrary.PointResponse")> _
Public Class PointResponse_Accessor
    Inherits BaseShadow

    ''' <summary>
    ''' This class has its own copy of this field, so it resolves members against PointResponse
    ''' only.
    ''' </summary>
    Protected Shared m_privateType As PrivateType

    Shared Sub New()
        ' Runs once, before the class's first use; a name that fails to resolve makes every later
        ' call fail.
        m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.PointResponse")
    End Sub

    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub

    Public Shared Shadows ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property

    Public Shared Shadows Function AttachShadow(ByVal o As Object) As PointResponse_Accessor
        ' Wraps an existing object as a PointResponse so that its hidden members can be read
        ' without constructing a new one.
        Return New PointResponse_Accessor(New PrivateObject(o, m_privateType))
    End Function

    <ShadowingAttribute("InnerPoint")> _
    Public ReadOnly Property InnerPoint() As System.Drawing.PointF
        <ShadowingAttribute("get_InnerPoint@0")> _
        Get
            Dim o() As Type = New Type(-1) {}
            Dim x() As Object = New Object(-1) {}
            ' Invoke returns a boxed PointF, and DirectCast unboxes it, so the real getter must
            ' return exactly that structure type.
            Return DirectCast(m_privateObject.Invoke("get_InnerPoint", DirectCast(o, Type()), x), System.Drawing.PointF)
        End Get
    End Property


    <ShadowingAttribute("X")> _
    Public Property X() As Single
        <ShadowingAttribute("get_X@0")> _
        Get
            Dim o() As Type = New Type(-1) {}
            Dim args() As Object = New Object(-1) {}
            Return DirectCast(m_privateObject.Invoke("get_X", DirectCast(o, Type()), args), Single)
        End Get
        <ShadowingAttribute("set_X@1")> _
        Set(ByVal value As Single)
            ' One-element arrays: o(0) = Single names the parameter type, so Invoke matches set_X
            ' with a single Single argument, and args(0) carries the value.
            Dim o() As Type = New Type(0) {}
            Dim args() As Object = New Object(0) {}
            o(0) = GetType(Single)
            args(0) = value
            m_privateObject.Invoke("set_X", DirectCast(o, Type()), args)
        End Set
    End Property

    <ShadowingAttribute("Y")> _
    Public Property Y() As Single
        <ShadowingAttribute("get_Y@0")> _
        Get
            Dim o() As Type = New Type(-1) {}
            Dim x() As Object = New Object(-1) {}
            Return DirectCast(m_privateObject.Invoke("get_Y", DirectCast(o, Type()), x), Single)
        End Get
        <ShadowingAttribute("set_Y@1")> _
        Set(ByVal value As Single)
            Dim o() As Type = New Type(0) {}
            Dim x() As Object = New Object(0) {}
            o(0) = GetType(Single)
            x(0) = value
            m_privateObject.Invoke("set_Y", DirectCast(o, Type()), x)
        End Set
    End Property


    <ShadowingAttribute("DeviceId")> _
    Public Property DeviceId() As String
        Get
            Return CType(m_privateObject.GetField("DeviceId"), String)
        End Get
        Set(ByVal value As String)
            m_privateObject.SetField("DeviceId", value)
        End Set
    End Property

    <ShadowingAttribute("_point")> _
    Public Property _point() As System.Drawing.PointF
        Get
            ' Reads the stored PointF itself; comparing it with X, Y or InnerPoint shows how those
            ' members relate to the field.
            Return CType(m_privateObject.GetField("_point"), System.Drawing.PointF)
        End Get
        Set(ByVal value As System.Drawing.PointF)
            m_privateObject.SetField("_point", value)
        End Set
    End Property

End Class
