' Lets tests reach the non-public members of the library's TTResult type and of its nested
' TTResultComparer. Five properties go through their getter and setter methods by name: Name,
' Bullet, SecondaryName, ValueType and Key. Count and PointResponses are read and written directly
' as fields. The nested comparer is an accessor in its own right, with its own PrivateType and
' wrapped object. Because it implements IComparer(Of TTResult), sorting code can call Compare on
' it, and each call is forwarded to the real comparer.
Option Strict Off
Option Explicit On

Imports System
Imports Microsoft.VisualStudio.TestTools.UnitTesting


<ShadowingAttribute("Lorvonia.TTSessionLibrary.TTResult")> _
Public Class TTResult_Accessor
    Inherits BaseShadow

    ''' <summary>
    ''' The outer class has its own copy of this field, and the nested comparer declares another, so
    ''' each one resolves members against its own real type.
    ''' </summary>
    Protected Shared m_privateType As PrivateType

    Shared Sub New()
        ' Runs once, before the class's first use; if the assembly or type name fails to resolve,
        ' every later call on the class fails.
        m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTResult")
    End Sub

    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub

    Public Shared Shadows ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property

    Public Shared Shadows Function AttachShadow(ByVal o As Object) As TTResult_Accessor
        ' Wraps an existing TTResult object so that its hidden members can be inspected without
        ' constructing a new one.
        Return New TTResult_Accessor(New PrivateObject(o, m_privateType))
    End Function

    <ShadowingAttribute("Name")> _
    Public Property Name() As String
        <ShadowingAttribute("get_Name@0")> _
        Get
            Dim o() As Type = New Type(-1) {}
            Dim x() As Object = New Object(-1) {}
            ' In each get and set pair in this class, the attribute suffix matches the argument
            ' count: getters are marked @0 and pass empty arrays, while setters are marked @1 and
            ' pass one type and one value.
            Return DirectCast(m_privateObject.Invoke("get_Name", DirectCast(o, Type()), x), String)
        End Get
        <ShadowingAttribute("set_Name@1")> _
        Set(ByVal value As String)
            Dim o() As Type = New Type(0) {}
            Dim x() As Object = New Object(0) {}
            o(0) = GetType(String)
            x(0) = value
            m_privateObject.Invoke("set_Name", DirectCast(o, Type()), x)
        End Set
    End Property

    <ShadowingAttribute("Bullet")> _
    Public Property Bullet() As String
        <ShadowingAttribute("get_Bullet@0")> _
        Get
            Dim o() As Type = New Type(-1) {}
            Dim x() As Object = New Object(-1) {}
            Return DirectCast(m_privateObject.Invoke("get_Bullet", DirectCast(o, Type()), x), String)
        End Get
        <ShadowingAttribute("set_Bullet@1")> _
        Set(ByVal value As String)
            Dim o() As Type = New Type(0) {}
            Dim x() As Object = New Object(0) {}
            o(0) = GetType(String)
            x(0) = value
            m_privateObject.Invoke("set_Bullet", DirectCast(o, Type()), x)
        End Set
    End Property

    <ShadowingAttribute("SecondaryName")> _
    Public Property SecondaryName() As String
        <ShadowingAttribute("get_SecondaryName@0")> _
        Get
            Dim o() As Type = New Type(-1) {}
            Dim x() As Object = New Object(-1) {}
            Return DirectCast(m_privateObject.Invoke("get_SecondaryName", DirectCast(o, Type()), x), String)
        End Get
        <ShadowingAttribute("set_SecondaryName@1")> _
        Set(ByVal value As String)
            Dim o() As Type = New Type(0) {}
            Dim x() As Object = New Object(0) {}
            o(0) = GetType(String)
            x(0) = value
            m_privateObject.Invoke("set_SecondaryName", DirectCast(o, Type()), x)
        End Set
    End Property

    <ShadowingAttribute("ValueType")> _
    Public Property ValueType() As TTValueType
        <ShadowingAttribute("get_ValueType@0")> _
        Get
            Dim o() As Type = New Type(-1) {}
            Dim x() As Object = New Object(-1) {}
            ' DirectCast unboxes the returned object, so the real getter must return exactly
            ' TTValueType.
            Return DirectCast(m_privateObject.Invoke("get_ValueType", DirectCast(o, Type()), x), TTValueType)
        End Get
        <ShadowingAttribute("set_ValueType@1")> _
        Set(ByVal value As TTValueType)
            Dim o() As Type = New Type(0) {}
            Dim x() As Object = New Object(0) {}
            ' GetType(TTValueType) in the type array is what matches set_ValueType's single
            ' parameter when Invoke looks the method up.
            o(0) = GetType(TTValueType)
            x(0) = value
            m_privateObject.Invoke("set_ValueType", DirectCast(o, Type()), x)
        End Set
    End Property

    <ShadowingAttribute("Key")> _
    Public Property Key() As String
        <ShadowingAttribute("get_Key@0")> _
        Get
            Dim o() As Type = New Type(-1) {}
            Dim x() As Object = New Object(-1) {}
            Return DirectCast(m_privateObject.Invoke("get_Key", DirectCast(o, Type()), x), String)
        End Get
        <ShadowingAttribute("set_Key@1")> _
        Set(ByVal value As String)
            Dim o() As Type = New Type(0) {}
            Dim x() As Object = New Object(0) {}
            o(0) = GetType(String)
            x(0) = value
            m_privateObject.Invoke("set_Key", DirectCast(o, Type()), x)
        End Set
    End Property

    <ShadowingAttribute("Count")> _
    Public Property Count() As Double
        Get
            ' Count is read as a Double field, not through a property, so the value comes straight
            ' from stored state and no getter logic runs.
            Return CType(m_privateObject.GetField("Count"), Double)
        End Get
        Set(ByVal value As Double)
            m_privateObject.SetField("Count", value)
        End Set
    End Property

    <ShadowingAttribute("PointResponses")> _
    Public Property PointResponses() As List(Of PointResponse)
        Get
            ' Returns the List object held in the field itself, so adding or removing items
            ' through it changes the wrapped TTResult directly.
            Return CType(m_privateObject.GetField("PointResponses"), List(Of PointResponse))
        End Get
        Set(ByVal value As List(Of PointResponse))
            m_privateObject.SetField("PointResponses", value)
        End Set
    End Property

    ''' <summary>
    ''' Mirrors the comparer type nested inside TTResult; it wraps its own PrivateObject and does
    ''' not depend on the outer accessor's wrapped object.
    ''' </summary>
    <ShadowingAttribute("Lorvonia.TTSessionLibrary.TTResult+TTResultComparer")> _
    Public Class TTResultComparer
        Inherits BaseShadow
        Implements System.Collections.Generic.IComparer(Of TTResult)

        Protected Shared m_privateType As PrivateType

        Shared Sub New()
            ' The "+" in the type name is how reflection names a nested type, so this resolves
            ' TTResultComparer as a member of TTResult.
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTResult+TTResultComparer")
        End Sub

        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub

        Public Shared Shadows ReadOnly Property ShadowedType() As PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        Public Shared Shadows Function AttachShadow(ByVal o As Object) As TTResultComparer
            ' Wraps an existing comparer instance so that it can be used wherever an IComparer(Of
            ' TTResult) is expected.
            Return New TTResultComparer(New PrivateObject(o, m_privateType))
        End Function

        <ShadowingAttribute("Compare@2")> _
        Public Function Compare(ByVal x As TTResult, ByVal y As TTResult) As Integer Implements IComparer(Of TTResult).Compare
            ' Two-element arrays (upper bound 1): both parameter types are TTResult, and x and y
            ' keep their order, so the real comparer sees the caller's argument order. By the
            ' IComparer convention, the result is negative when x sorts first, zero when the two
            ' are equal, and positive when y sorts first.
            Dim o() As Type = New Type(1) {}
            Dim ano() As Object = New Object(1) {}
            o(0) = GetType(TTResult)
            o(1) = GetType(TTResult)
            ano(0) = x
            ano(1) = y
            ' Under Option Strict Off, CType converts the boxed return value to Integer.
            Return CType(m_privateObject.Invoke("Compare", DirectCast(o, Type()), ano), Integer)
        End Function

    End Class

End Class
