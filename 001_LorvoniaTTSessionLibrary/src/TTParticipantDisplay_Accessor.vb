Option Strict Off
Option Explicit On


Imports Microsoft.VisualStudio.TestTools.UnitTesting
Imports System
Imports System.Reflection

'''<summary>
'''TTParticipantDisplay_Accessor shadow 
'''</summary>
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTParticipantDisplay")> _
Public Class TTParticipantDisplay_Accessor

    Inherits BaseShadow

    ''' <summary>
    ''' The assembly name and version must match the loaded library, or this class fails on first
    ''' use.
    ''' </summary>
    Protected Shared m_privateType As PrivateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTParticipantDisplay")

    '''<summary>
    '''Creates a shadow accessor for the TTParticipantDisplay class using the provided 
    '''parameters and to match the Private class constructors.
    '''</summary>
    '''<param name="o">The object to shadow. This should only be a System.Type for static accessors.</param>
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub

    '''<summary>
    '''Creates a shadow accessor for the TTParticipantDisplay class using the provided 
    '''parameters and to match the Private class constructors where the number of
    '''arguments doesn't match any exposed class constructors.
    '''</summary>
    Public Sub New()
        ' The cast to Object() selects the PrivateObject overload taking a type and an argument
        ' array. Nothing as that array requests construction with no arguments.
        MyBase.New(New PrivateObject(m_privateType.ReferencedType, CType(Nothing, System.Object())))
    End Sub

    '''<summary>
    '''Gets the PrivateType object to access Private static fields and methods.
    '''</summary>
    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property

    '''<summary>
    '''Attaches an accessor to object 'o'
    '''</summary>
    '''<param name="o">The object to shadow. This should be any class or base class in the heirarchy of the 'this' pointer.</param>
    Public Shared Function AttachShadow(ByVal o As Object) As TTParticipantDisplay_Accessor
        ' The wrapped value is o as passed. A value type arrives boxed, so later SetField calls
        ' change that box, not the caller's variable.
        Return New TTParticipantDisplay_Accessor(New PrivateObject(o, m_privateType))
    End Function

    '''<summary>
    '''Provides read and write access to the value__ shadowed field
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("value__")> _
    Public Property value__() As Integer
        Get
            ' value__ is the name the runtime gives an enum's underlying integer field. Reading it
            ' returns the numeric value of the wrapped member.
            Return CType(m_privateObject.GetField("value__"), Integer)
        End Get
        Set(ByVal value As Integer)
            m_privateObject.SetField("value__", value)
        End Set
    End Property

    '''<summary>
    '''Provides static read access to the NAME shadowed field
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("NAME")> _
    Public Shared ReadOnly Property NAME() As TTParticipantDisplay
        Get
            ' Static members are fetched by name, so renaming one in the library breaks this
            ' lookup only at run time, not at build time.
            Return CType(m_privateType.GetStaticField("NAME"), TTParticipantDisplay)
        End Get
    End Property

    '''<summary>
    '''Provides static read access to the DEVICE_ID shadowed field
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DEVICE_ID")> _
    Public Shared ReadOnly Property DEVICE_ID() As TTParticipantDisplay
        Get
            Return CType(m_privateType.GetStaticField("DEVICE_ID"), TTParticipantDisplay)
        End Get
    End Property

    '''<summary>
    '''Provides static read access to the USER_ID shadowed field
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("USER_ID")> _
    Public Shared ReadOnly Property USER_ID() As TTParticipantDisplay
        Get
            Return CType(m_privateType.GetStaticField("USER_ID"), TTParticipantDisplay)
        End Get
    End Property
End Class
