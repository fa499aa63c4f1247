' Gives unit tests reflective access to the library's TTStandardHeaders enumeration. One shared
' PrivateType, built once in the shared constructor from an assembly-qualified name, serves every
' static lookup, while each instance wraps a PrivateObject holding one boxed enumeration value.
' The static properties fetch named members with GetStaticField and convert them to
' TTStandardHeaders, and value__ reads or writes the underlying integer of the wrapped box.
' Instances come from the PrivateObject constructor, from the parameterless constructor, or from
' AttachShadow around an existing value.
Option Strict Off
Option Explicit On

''' <summary>
''' Shadow of the TTStandardHeaders enumeration: Custom plus the standard participant field kinds
''' listed below.
''' </summary>
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTStandardHeaders")>  _
Public Class TTStandardHeaders_Accessor
    Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow

    ''' <summary>
    ''' Set only by the shared constructor, which runs before any shared member of this class is
    ''' used, so ShadowedType and the static properties see it already assigned. Every instance of
    ''' this class shares this one value.
    ''' </summary>
    Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

    Shared Sub New()
        ' Must name the same assembly identity as the library under test. A mismatch makes every
        ' member of this class throw on first use.
        m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTStandardHeaders")
    End Sub

    ''' <summary>
    ''' Hands o to BaseShadow, which keeps it as m_privateObject, the object that value__ reads and
    ''' writes. This constructor does no type check of its own, so a PrivateObject around some other
    ''' type fails only when value__ is used.
    ''' </summary>
    Public Sub New(ByVal o As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
        MyBase.New(o)
    End Sub

    Public Sub New()
        ' Builds the default value, with value__ equal to 0. Which member, if any, carries 0 is
        ' not fixed here, so tests should compare against the named properties.
        MyBase.New(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(m_privateType.ReferencedType, CType(Nothing, Object())))
    End Sub

    ''' <summary>
    ''' Lets tests make their own reflective calls on the enumeration type, using the same assembly
    ''' identity as the properties below.
    ''' </summary>
    Public Shared ReadOnly Property ShadowedType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        Get
            Return m_privateType
        End Get
    End Property

    Public Shared Function AttachShadow(ByVal o As Object) As TTStandardHeaders_Accessor
        ' An enumeration value arrives boxed, and boxing copies it. Writing value__ through the
        ' wrapper therefore changes the boxed copy, not the caller's variable.
        Return New TTStandardHeaders_Accessor(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
    End Function

    ''' <summary>
    ''' The underlying integer of the wrapped value. Any integer can be stored, including one that
    ''' matches no named member.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("value__")>  _
    Public Property value__ As Integer
        Get
            ' GetField returns the integer boxed as Object, and CType unboxes it. For example, if
            ' the wrapper was attached to FirstName, this returns FirstName's underlying number.
            Return CType(m_privateObject.GetField("value__"), Integer)
        End Get
        Set(ByVal value As Integer)
            ' The write goes through reflection into the box held by the PrivateObject. Storing 7
            ' succeeds even when no named member has the number 7.
            m_privateObject.SetField("value__", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Custom")>  _
    Public Shared ReadOnly Property Custom As TTStandardHeaders
        Get
            ' Each property below looks up a member by its exact name at run time. A renamed or
            ' removed member fails only when its property is read. The order of these properties
            ' says nothing about the underlying numbers.
            Return CType(m_privateType.GetStaticField("Custom"), TTStandardHeaders)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("FirstName")>  _
    Public Shared ReadOnly Property FirstName As TTStandardHeaders
        Get
            ' Enumeration members are public shared literal fields, so GetStaticField can read
            ' them. The result comes back boxed, and CType unboxes it to the real enumeration
            ' type.
            Return CType(m_privateType.GetStaticField("FirstName"), TTStandardHeaders)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LastName")>  _
    Public Shared ReadOnly Property LastName As TTStandardHeaders
        Get
            Return CType(m_privateType.GetStaticField("LastName"), TTStandardHeaders)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("VotingWeight")>  _
    Public Shared ReadOnly Property VotingWeight As TTStandardHeaders
        Get
            Return CType(m_privateType.GetStaticField("VotingWeight"), TTStandardHeaders)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Address1")>  _
    Public Shared ReadOnly Property Address1 As TTStandardHeaders
        Get
            Return CType(m_privateType.GetStaticField("Address1"), TTStandardHeaders)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Address2")>  _
    Public Shared ReadOnly Property Address2 As TTStandardHeaders
        Get
            Return CType(m_privateType.GetStaticField("Address2"), TTStandardHeaders)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("City")>  _
    Public Shared ReadOnly Property City As TTStandardHeaders
        Get
            Return CType(m_privateType.GetStaticField("City"), TTStandardHeaders)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("State")>  _
    Public Shared ReadOnly Property State As TTStandardHeaders
        Get
            Return CType(m_privateType.GetStaticField("State"), TTStandardHeaders)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ZipCode")>  _
    Public Shared ReadOnly Property ZipCode As TTStandardHeaders
        Get
            ' Tests that check a stored number should compare against this returned value, for
            ' example CInt(ZipCode), and not against a hard-coded integer, because the numbers are
            ' defined only in the library.
            Return CType(m_privateType.GetStaticField("ZipCode"), TTStandardHeaders)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Country")>  _
    Public Shared ReadOnly Property Country As TTStandardHeaders
        Get
            Return CType(m_privateType.GetStaticField("Country"), TTStandardHeaders)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Phone")>  _
    Public Shared ReadOnly Property Phone As TTStandardHeaders
        Get
            Return CType(m_privateType.GetStaticField("Phone"), TTStandardHeaders)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Mobile")>  _
    Public Shared ReadOnly Property Mobile As TTStandardHeaders
        Get
            Return CType(m_privateType.GetStaticField("Mobile"), TTStandardHeaders)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Fax")>  _
    Public Shared ReadOnly Property Fax As TTStandardHeaders
        Get
            Return CType(m_privateType.GetStaticField("Fax"), TTStandardHeaders)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Company")>  _
    Public Shared ReadOnly Property Company As TTStandardHeaders
        Get
            Return CType(m_privateType.GetStaticField("Company"), TTStandardHeaders)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Title")>  _
    Public Shared ReadOnly Property Title As TTStandardHeaders
        Get
            ' A misspelled name string here would compile and then throw on the first read,
            ' because the lookup happens at run time.
            Return CType(m_privateType.GetStaticField("Title"), TTStandardHeaders)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Email")>  _
    Public Shared ReadOnly Property Email As TTStandardHeaders
        Get
            Return CType(m_privateType.GetStaticField("Email"), TTStandardHeaders)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Department")>  _
    Public Shared ReadOnly Property Department As TTStandardHeaders
        Get
            Return CType(m_privateType.GetStaticField("Department"), TTStandardHeaders)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("StudentID")>  _
    Public Shared ReadOnly Property StudentID As TTStandardHeaders
        Get
            Return CType(m_privateType.GetStaticField("StudentID"), TTStandardHeaders)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("InitialPoints")>  _
    Public Shared ReadOnly Property InitialPoints As TTStandardHeaders
        Get
            ' Same pattern as the properties above: one reflective read for each access, with no
            ' caching between calls.
            Return CType(m_privateType.GetStaticField("InitialPoints"), TTStandardHeaders)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("UserData")>  _
    Public Shared ReadOnly Property UserData As TTStandardHeaders
        Get
            Return CType(m_privateType.GetStaticField("UserData"), TTStandardHeaders)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DeviceID")>  _
    Public Shared ReadOnly Property DeviceID As TTStandardHeaders
        Get
            ' DeviceID is read in the same way. Its number, like those of the other members, comes
            ' only from the library, so any change to it there needs no edit here.
            Return CType(m_privateType.GetStaticField("DeviceID"), TTStandardHeaders)
        End Get
    End Property
End Class
