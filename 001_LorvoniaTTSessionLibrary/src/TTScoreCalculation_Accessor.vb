Option Strict Off
Option Explicit On


Imports Microsoft.VisualStudio.TestTools.UnitTesting
Imports System
Imports System.Reflection

'''<summary>
'''TTScoreCalculation_Accessor shadow 
'''</summary>
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTScoreCalculation")> _
Public Class TTScoreCalculation_Accessor

    Inherits BaseShadow

    ''' <summary>
    ''' The assembly name and version must match the loaded library, or this class fails on first
    ''' use.
    ''' </summary>
    Protected Shared m_privateType As PrivateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTScoreCalculation")

    '''<summary>
    '''Creates a shadow accessor for the TTScoreCalculation class using the provided 
    '''parameters and to match the Private class constructors.
    '''</summary>
    '''<param name="o">The object to shadow. This should only be a System.Type for static accessors.</param>
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub

    '''<summary>
    '''Creates a shadow accessor for the TTScoreCalculation class using the provided 
    '''parameters and to match the Private class constructors where the number of
    '''arguments doesn't match any exposed class constructors.
    '''</summary>
    Public Sub New()
        ' Casting Nothing to Object() picks the overload taking a type and an argument array, and
        ' requests construction with no arguments.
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
    Public Shared Function AttachShadow(ByVal o As Object) As TTScoreCalculation_Accessor
        Return New TTScoreCalculation_Accessor(New PrivateObject(o, m_privateType))
    End Function

    '''<summary>
    '''Provides read and write access to the value__ shadowed field
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("value__")> _
    Public Property value__() As Integer
        Get
            ' value__ is the runtime's name for an enum's underlying integer field.
            Return CType(m_privateObject.GetField("value__"), Integer)
        End Get
        Set(ByVal value As Integer)
            ' This writes into the object held by the PrivateObject. For a boxed value it does not
            ' reach the caller's original variable.
            m_privateObject.SetField("value__", value)
        End Set
    End Property

    '''<summary>
    '''Provides static read access to the SESSION shadowed field
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SESSION")> _
    Public Shared ReadOnly Property SESSION() As TTScoreCalculation
        Get
            ' Static members are looked up by name at run time, so a rename in the library
            ' surfaces only when a test runs.
            Return CType(m_privateType.GetStaticField("SESSION"), TTScoreCalculation)
        End Get
    End Property

    '''<summary>
    '''Provides static read access to the LAST_QUESTION shadowed field
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LAST_QUESTION")> _
    Public Shared ReadOnly Property LAST_QUESTION() As TTScoreCalculation
        Get
            Return CType(m_privateType.GetStaticField("LAST_QUESTION"), TTScoreCalculation)
        End Get
    End Property

End Class
