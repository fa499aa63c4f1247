' Gives tests access to the NumericResponseValueType enumeration through MSTest's PrivateType and
' PrivateObject. A Shared PrivateType finds the enum by assembly and type name. Each instance
' wraps one boxed enum value, either a new zero value or an existing value passed to AttachShadow.
' value__ reaches the enum's underlying Integer, and the Shared properties read the named
' constants as static fields.
Imports Microsoft.VisualStudio.TestTools.UnitTesting

<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.NumericResponseValueType")> _
Public Class NumericResponseValueType_Accessor
    Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow

    Protected Shared m_privateType As PrivateType

    Shared Sub New()
        m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, " & _
                "PublicKeyToken=null", "Lorvonia.TTSessionLibrary.NumericResponseValueType")
    End Sub

    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub

    Public Sub New()
        ' Passing Nothing as the argument array creates a default instance of the referenced type,
        ' which for an enum is the boxed zero value.
        MyBase.New(New PrivateObject(m_privateType.ReferencedType, CType(Nothing, Object())))
    End Sub

    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property

    Public Shared Function AttachShadow(ByVal o As Object) As NumericResponseValueType_Accessor
        Return New NumericResponseValueType_Accessor(New PrivateObject(o, m_privateType))
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("value__")> _
    Public Property value__() As Integer
        Get
            ' value__ is the instance field in which the runtime keeps an enum's underlying value.
            ' Setting it changes only the box this PrivateObject holds, never a variable the value
            ' was copied from.
            Return CType(Me.m_privateObject.GetField("value__"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me.m_privateObject.SetField("value__", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("None")> _
    Public Shared ReadOnly Property None() As Lorvonia.TTSessionLibrary.NumericResponseValueType
        Get
            ' Enum members are Shared literal fields, so GetStaticField reads each constant
            ' without an instance, and the cast returns it as the real enum type.
            Return CType(NumericResponseValueType_Accessor.m_privateType.GetStaticField("None"), Lorvonia.TTSessionLibrary.NumericResponseValueType)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CorrectOnly")> _
    Public Shared ReadOnly Property CorrectOnly() As Lorvonia.TTSessionLibrary.NumericResponseValueType
        Get
            Return CType(NumericResponseValueType_Accessor.m_privateType.GetStaticField("CorrectOnly"), Lorvonia.TTSessionLibrary.NumericResponseValueType)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RangeOnly")> _
    Public Shared ReadOnly Property RangeOnly() As Lorvonia.TTSessionLibrary.NumericResponseValueType
        Get
            Return CType(NumericResponseValueType_Accessor.m_privateType.GetStaticField("RangeOnly"), Lorvonia.TTSessionLibrary.NumericResponseValueType)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CorrectAndRange")> _
    Public Shared ReadOnly Property CorrectAndRange() As Lorvonia.TTSessionLibrary.NumericResponseValueType
        Get
            Return CType(NumericResponseValueType_Accessor.m_privateType.GetStaticField("CorrectAndRange"), Lorvonia.TTSessionLibrary.NumericResponseValueType)
        End Get
    End Property
End Class
