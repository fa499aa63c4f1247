' Gives tests a typed handle on the shadowed event type, forwarding GetDescription, Save and the
' private _index field through reflection. The shared constructor fixes the target type, and
' AttachShadow or the constructor attaches an instance. The base accessor's m_privateObject then
' carries out each invocation and field access on that instance.
Imports System.Xml
Imports Microsoft.VisualStudio.TestTools.UnitTesting
Namespace TTEvents
    <Shadowing("Lorvonia.TTSessionLibrary.TTEvents.QuestionPollingOpenedEvent")>
    Public Class QuestionPollingOpenedEvent_Accessor
        Inherits TTSessionEvent_Accessor

        Protected Shared m_privateType As PrivateType

        Shared Sub New()
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.QuestionPollingOpenedEvent")
        End Sub

        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub

        Public Shared ReadOnly Property ShadowedType As PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        Public Shared Function AttachShadow(ByVal o As Object) As QuestionPollingOpenedEvent_Accessor
            Return New QuestionPollingOpenedEvent_Accessor(New PrivateObject(o, m_privateType))
        End Function

        <Shadowing("GetDescription@0")>
        Public Overrides Function GetDescription() As String
            Dim o(-1) As Type
            Dim x(-1) As Object
            Return DirectCast(m_privateObject.Invoke("GetDescription", o, x), String)
        End Function

        <Shadowing("Save@1")>
        Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter)
            ' A one-element signature and argument pair, so Invoke targets the Save overload that
            ' takes a single ByRef XmlWriter.
            Dim o(0) As Type
            Dim x(0) As Object
            o(0) = BaseShadow.MakeByRefType(GetType(System.Xml.XmlWriter))
            x(0) = xWriter
            m_privateObject.Invoke("Save", o, x)
            xWriter = DirectCast(x(0), System.Xml.XmlWriter)
        End Sub

        <Shadowing("_index")>
        Public Property _index As Integer
            Get
                ' Unboxing with DirectCast needs the stored value to be an Integer exactly; for
                ' example, a field holding 3 comes back as 3, while a field of another numeric
                ' type would throw InvalidCastException.
                Return DirectCast(m_privateObject.GetField("_index"), Integer)
            End Get
            Set(ByVal value As Integer)
                m_privateObject.SetField("_index", value)
            End Set
        End Property
    End Class
End Namespace
