Option Strict Off
Option Explicit On


Imports Microsoft.VisualStudio.TestTools.UnitTesting
Imports System
Imports System.Reflection

Namespace TTEvents
''' <summary>
''' Shadows the ITTEvent interface. Calls are made by name on whatever object is wrapped, so any
''' implementation can be driven through ITTEvent_Accessor.
''' </summary>
Public Class ITTEvent_Impl
    Inherits BaseShadow
    Implements ITTEvent_Accessor

    Protected Shared m_privateType As PrivateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.ITTEvent")

    '''<summary>
    '''Creates a shadow accessor for the ITTEvent class as it 
    '''exists in the Private fields. This field is the containing type and is used for static methods, and
    '''fields.
    '''</summary>
    '''<param name="o">The object to shadow. This should only be a System.Type for static accessors.</param>
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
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
    Public Shared Function AttachShadow(ByVal o As Object) As ITTEvent_Impl
        Return New ITTEvent_Impl(New PrivateObject(o, m_privateType))
    End Function

    '''<summary>
    '''TimeStamp shadow
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TimeStamp")> _
   Public Overridable Property TimeStamp() As Date Implements ITTEvent_Accessor.TimeStamp
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_TimeStamp@0")> _
        Get
            Dim ret As System.DateTime
            ' Dim x(-1) gives an empty array, which matches the accessor's parameterless
            ' signature.
            Dim paramTypes(-1) As System.Type
            Dim paramValues(-1) As Object

            ' Property accessors are reached through their get_ and set_ method names, like any
            ' other method.
            ret = m_privateObject.Invoke("get_TimeStamp", paramTypes, paramValues)
            Return ret
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_TimeStamp@1")> _
        Set(ByVal value As System.DateTime)
            Dim paramTypes(0) As System.Type
            Dim paramValues(0) As Object

            paramTypes(0) = GetType(System.DateTime)
            paramValues(0) = value
            m_privateObject.Invoke("set_TimeStamp", paramTypes, paramValues)
        End Set
    End Property

    '''<summary>
    '''GetDescription shadow
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetDescription@0")> _
    Public Overridable Function GetDescription() As String Implements ITTEvent_Accessor.GetDescription
        Dim ret As String
        Dim paramTypes(-1) As System.Type
        Dim paramValues(-1) As Object

        ret = m_privateObject.Invoke("GetDescription", paramTypes, paramValues)
        GetDescription = ret
    End Function

    '''<summary>
    '''Save shadow
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@1")> _
   Public Overridable Sub Save(ByRef xWriter As Global.System.Xml.XmlWriter) Implements ITTEvent_Accessor.Save
        Dim paramTypes(0) As System.Type
        Dim paramValues(0) As Object

        ' Save takes its writer ByRef, so the type must be the by-reference form. A plain
        ' XmlWriter type would not match the signature.
        paramTypes(0) = Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow.MakeByRefType(GetType(System.Xml.XmlWriter))
        paramValues(0) = xWriter
        m_privateObject.Invoke("Save", paramTypes, paramValues)
        ' Reflection writes ByRef results back into the argument array. Copying paramValues(0)
        ' back keeps ByRef behaviour if Save replaces the writer.
        xWriter = CType(paramValues(0), System.Xml.XmlWriter)
    End Sub

    '''<summary>
    '''CreateEventMessage shadow
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CreateEventMessage@0")> _
    Public Overridable Function CreateEventMessage() As Global.Lorvonia.TTSessionLibrary.TTMessage Implements ITTEvent_Accessor.CreateEventMessage
        Dim ret As Global.Lorvonia.TTSessionLibrary.TTMessage
        Dim paramTypes(-1) As System.Type
        Dim paramValues(-1) As Object

        ret = m_privateObject.Invoke("CreateEventMessage", paramTypes, paramValues)
        CreateEventMessage = ret
    End Function

End Class
End Namespace
