' Mirrors the shadowed event type for tests, forwarding its two overrides and its private
' _deviceID and _response fields by name. The shared constructor resolves the PrivateType once per
' class. Before any member is touched, the accessor must come from AttachShadow or from the
' constructor with a ready PrivateObject, since every member goes through the base accessor's
' m_privateObject.
Imports System.Xml
Imports Microsoft.VisualStudio.TestTools.UnitTesting
Namespace TTEvents
    <Shadowing("Lorvonia.TTSessionLibrary.TTEvents.BadResponseEvent")>
    Public Class BadResponseEvent_Accessor
        Inherits TTSessionEvent_Accessor

        ''' <summary>
        ''' Each accessor class declares this field itself, so each keeps its own resolved type
        ''' rather than sharing one across the event hierarchy.
        ''' </summary>
        Protected Shared m_privateType As PrivateType

        Shared Sub New()
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.BadResponseEvent")
        End Sub

        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub

        Public Shared ReadOnly Property ShadowedType As PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        Public Shared Function AttachShadow(ByVal o As Object) As BadResponseEvent_Accessor
            Return New BadResponseEvent_Accessor(New PrivateObject(o, m_privateType))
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
            ' Reflection writes the callee's final writer back into x(0), and copying it here
            ' makes the ByRef contract hold for the caller too.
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

        <Shadowing("_response")>
        Public Property _response As String
            Get
                Return DirectCast(m_privateObject.GetField("_response"), String)
            End Get
            Set(ByVal value As String)
                m_privateObject.SetField("_response", value)
            End Set
        End Property
    End Class
End Namespace
