' Wraps an instance of the shadowed event type so tests can call its descriptive and saving
' overrides and read or write its private _deviceID field. Member access goes by name through
' reflection. The shared constructor resolves the target type once, AttachShadow pairs it with an
' object, and the base accessor's m_privateObject carries every later call.
Imports System.Xml
Imports Microsoft.VisualStudio.TestTools.UnitTesting
Namespace TTEvents
    <Shadowing("Lorvonia.TTSessionLibrary.TTEvents.BadDeviceIdEvent")>
    Public Class BadDeviceIdEvent_Accessor
        Inherits TTSessionEvent_Accessor

        Protected Shared m_privateType As PrivateType

        Shared Sub New()
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.BadDeviceIdEvent")
        End Sub

        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub

        Public Shared ReadOnly Property ShadowedType As PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        Public Shared Function AttachShadow(ByVal o As Object) As BadDeviceIdEvent_Accessor
            ' Pairs the object with the type resolved in the shared constructor, so member lookups
            ' search that type.
            Return New BadDeviceIdEvent_Accessor(New PrivateObject(o, m_privateType))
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
            ' Copied back after Invoke because reflection stores any updated ByRef argument in
            ' x(0) rather than in xWriter, so reading it before the call would miss a replaced
            ' writer.
            xWriter = DirectCast(x(0), System.Xml.XmlWriter)
        End Sub

        <Shadowing("_deviceID")>
        Public Property _deviceID As String
            Get
                Return DirectCast(m_privateObject.GetField("_deviceID"), String)
            End Get
            Set(ByVal value As String)
                m_privateObject.SetField("_deviceID", value)
            End Set
        End Property
    End Class
End Namespace
