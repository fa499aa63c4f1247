' Reaches into the shadowed event type for tests, invoking or reading its description and save
' overrides and its private Integer field _index by name. The shared constructor resolves one
' PrivateType, which AttachShadow reuses to wrap each instance. The base accessor's
' m_privateObject then performs every call.
Imports System.Xml
Imports Microsoft.VisualStudio.TestTools.UnitTesting
Namespace TTEvents
    <Shadowing("Lorvonia.TTSessionLibrary.TTEvents.QuestionPollingClosedEvent")>
    Public Class QuestionPollingClosedEvent_Accessor
        Inherits TTSessionEvent_Accessor

        Protected Shared m_privateType As PrivateType

        Shared Sub New()
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.QuestionPollingClosedEvent")
        End Sub

        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub

        Public Shared ReadOnly Property ShadowedType As PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        Public Shared Function AttachShadow(ByVal o As Object) As QuestionPollingClosedEvent_Accessor
            Return New QuestionPollingClosedEvent_Accessor(New PrivateObject(o, m_privateType))
        End Function

        <Shadowing("GetDescription@0")>
        Public Overrides Function GetDescription() As String
            ' o(-1) declares an array with no elements, and passing it as the signature makes
            ' Invoke look for GetDescription with zero parameters, matching the @0 in the
            ' attribute.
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

        <Shadowing("_index")>
        Public Property _index As Integer
            Get
                Return DirectCast(m_privateObject.GetField("_index"), Integer)
            End Get
            Set(ByVal value As Integer)
                ' The Integer value is boxed on its way into SetField and written to the wrapped
                ' instance's _index.
                m_privateObject.SetField("_index", value)
            End Set
        End Property
    End Class
End Namespace
