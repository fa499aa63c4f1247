' Exposes the shadowed event type's private _description field and its two overrides to tests. The
' shared constructor looks up the type once, and AttachShadow wraps a given object with it. From
' then on, each call and field access is resolved by name on that object through the base
' accessor's m_privateObject.
Imports System.Xml
Imports Microsoft.VisualStudio.TestTools.UnitTesting
Namespace TTEvents
    <Shadowing("Lorvonia.TTSessionLibrary.TTEvents.LegacySessionEvent")>
    Public Class LegacySessionEvent_Accessor
        Inherits TTSessionEvent_Accessor

        Protected Shared m_privateType As PrivateType

        Shared Sub New()
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.LegacySessionEvent")
        End Sub

        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub

        Public Shared ReadOnly Property ShadowedType As PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        Public Shared Function AttachShadow(ByVal o As Object) As LegacySessionEvent_Accessor
            ' Builds the PrivateObject from the resolved type and then hands it to the public
            ' constructor, so both ways of creating an accessor end in the same state.
            Return New LegacySessionEvent_Accessor(New PrivateObject(o, m_privateType))
        End Function

        <Shadowing("GetDescription@0")>
        Public Overrides Function GetDescription() As String
            Dim o(-1) As Type
            Dim x(-1) As Object
            Return DirectCast(m_privateObject.Invoke("GetDescription", o, x), String)
        End Function

        <Shadowing("Save@1")>
        Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter)
            Dim o(0) As Type
            Dim x(0) As Object
            o(0) = BaseShadow.MakeByRefType(GetType(System.Xml.XmlWriter))
            x(0) = xWriter
            m_privateObject.Invoke("Save", o, x)
            xWriter = DirectCast(x(0), System.Xml.XmlWriter)
        End Sub

        <Shadowing("_description")>
        Public Property _description As String
            Get
                ' Reads the value stored in the wrapped instance on every call, because nothing is
                ' cached in the accessor.
                Return DirectCast(m_privateObject.GetField("_description"), String)
            End Get
            Set(ByVal value As String)
                m_privateObject.SetField("_description", value)
            End Set
        End Property
    End Class
End Namespace
