' Lets tests reach the enum Lorvonia.TTSessionLibrary.TTSessionType and its named members through
' reflection. A shared PrivateType, resolved once in the static constructor, serves the read-only
' shared properties. Each of those properties fetches one enum member by name with GetStaticField
' and casts it to the real TTSessionType. An instance wraps a single enum value held by a
' PrivateObject, and value__ exposes that value's underlying Integer.
Option Strict Off
Option Explicit On

<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSessionType")>  _
Public Class TTSessionType_Accessor
    Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow

    Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

    Shared Sub New()
        ' Resolved the first time the class is used; if the type cannot be found, every shared
        ' property fails from then on.
        m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSessionType")
    End Sub

    Public Sub New(ByVal o As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
        MyBase.New(o)
    End Sub

    Public Sub New()
        ' Passing Nothing as the argument array constructs the shadowed type with no constructor
        ' arguments, so the wrapped value is the type's default rather than one of the named
        ' members.
        MyBase.New(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(m_privateType.ReferencedType, CType(Nothing, Object())))
    End Sub

    Public Shared ReadOnly Property ShadowedType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        Get
            Return m_privateType
        End Get
    End Property

    Public Shared Function AttachShadow(ByVal o As Object) As TTSessionType_Accessor
        ' Lets an existing TTSessionType value be wrapped; the value is boxed into Object on the
        ' way in.
        Return New TTSessionType_Accessor(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("value__")>  _
    Public Property value__ As Integer
        Get
            ' value__ is the name the runtime gives an enum's underlying field, so reading it
            ' yields the wrapped member's numeric value as an Integer.
            Return CType(m_privateObject.GetField("value__"), Integer)
        End Get
        Set(ByVal value As Integer)
            ' Writes the underlying number directly, which can store a value that matches none of
            ' the named members.
            m_privateObject.SetField("value__", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("QuestionList")>  _
    Public Shared ReadOnly Property QuestionList As TTSessionType
        Get
            ' Each shared property looks its member up by name at call time, so a renamed or
            ' missing member fails only when that property is read.
            Return CType(m_privateType.GetStaticField("QuestionList"), TTSessionType)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Unknown")>  _
    Public Shared ReadOnly Property Unknown As TTSessionType
        Get
            ' Like the other members, it is fetched as Object and cast to TTSessionType, so tests
            ' can compare it directly against real enum values.
            Return CType(m_privateType.GetStaticField("Unknown"), TTSessionType)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Manual")>  _
    Public Shared ReadOnly Property Manual As TTSessionType
        Get
            Return CType(m_privateType.GetStaticField("Manual"), TTSessionType)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DraleZa")>  _
    Public Shared ReadOnly Property DraleZa As TTSessionType
        Get
            Return CType(m_privateType.GetStaticField("DraleZa"), TTSessionType)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TPAW")>  _
    Public Shared ReadOnly Property TPAW As TTSessionType
        Get
            Return CType(m_privateType.GetStaticField("TPAW"), TTSessionType)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RCAW")>  _
    Public Shared ReadOnly Property RCAW As TTSessionType
        Get
            Return CType(m_privateType.GetStaticField("RCAW"), TTSessionType)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LorvoniaKey")>  _
    Public Shared ReadOnly Property LorvoniaKey As TTSessionType
        Get
            Return CType(m_privateType.GetStaticField("LorvoniaKey"), TTSessionType)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TestingPoint")>  _
    Public Shared ReadOnly Property TestingPoint As TTSessionType
        Get
            Return CType(m_privateType.GetStaticField("TestingPoint"), TTSessionType)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("HighStakes")>  _
    Public Shared ReadOnly Property HighStakes As TTSessionType
        Get
            Return CType(m_privateType.GetStaticField("HighStakes"), TTSessionType)
        End Get
    End Property
End Class
