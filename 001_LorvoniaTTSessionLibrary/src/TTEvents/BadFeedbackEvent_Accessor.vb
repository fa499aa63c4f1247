' Gives tests by-name access to a shadowed event type that carries two private string fields,
' _deviceID and _feedback, alongside its description and save overrides. The shared constructor
' builds the PrivateType once, and AttachShadow wraps an instance with it. Each property getter
' and setter then reads or writes the named field on that wrapped instance, and each method
' invokes the same-named override.
Imports System.Xml
Imports Microsoft.VisualStudio.TestTools.UnitTesting
Namespace TTEvents
    <Shadowing("Lorvonia.TTSessionLibrary.TTEvents.BadFeedbackEvent")>
    Public Class BadFeedbackEvent_Accessor
        Inherits TTSessionEvent_Accessor

        Protected Shared m_privateType As PrivateType

        Shared Sub New()
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.BadFeedbackEvent")
        End Sub

        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub

        Public Shared ReadOnly Property ShadowedType As PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        Public Shared Function AttachShadow(ByVal o As Object) As BadFeedbackEvent_Accessor
            Return New BadFeedbackEvent_Accessor(New PrivateObject(o, m_privateType))
        End Function

        <Shadowing("GetDescription@0")>
        Public Overrides Function GetDescription() As String
            ' An empty Type array tells Invoke to match the overload with no parameters, and the
            ' empty argument array supplies no values.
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

        <Shadowing("_deviceID")>
        Public Property _deviceID As String
            Get
                Return DirectCast(m_privateObject.GetField("_deviceID"), String)
            End Get
            Set(ByVal value As String)
                m_privateObject.SetField("_deviceID", value)
            End Set
        End Property

        ''' <summary>
        ''' String fields come back through DirectCast, so a field still set to Nothing returns
        ''' Nothing rather than an empty string.
        ''' </summary>
        <Shadowing("_feedback")>
        Public Property _feedback As String
            Get
                Return DirectCast(m_privateObject.GetField("_feedback"), String)
            End Get
            Set(ByVal value As String)
                m_privateObject.SetField("_feedback", value)
            End Set
        End Property
    End Class
End Namespace
