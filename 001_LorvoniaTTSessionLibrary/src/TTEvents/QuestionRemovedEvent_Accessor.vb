' Surfaces the shadowed event type's private members to tests: its GetDescription and Save
' overrides plus the _index field. The PrivateType built once in the shared constructor identifies
' the target, and AttachShadow wraps an instance with it. All later calls travel by name through
' the base accessor's m_privateObject.
Imports System.Xml
Imports Microsoft.VisualStudio.TestTools.UnitTesting
Namespace TTEvents
    <Shadowing("Lorvonia.TTSessionLibrary.TTEvents.QuestionRemovedEvent")>
    Public Class QuestionRemovedEvent_Accessor
        Inherits TTSessionEvent_Accessor

        Protected Shared m_privateType As PrivateType

        Shared Sub New()
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.QuestionRemovedEvent")
        End Sub

        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub

        Public Shared ReadOnly Property ShadowedType As PrivateType
            Get
                ' Returns the one PrivateType made in the shared constructor, which tests can use
                ' to reach static members of the target type.
                Return m_privateType
            End Get
        End Property

        Public Shared Function AttachShadow(ByVal o As Object) As QuestionRemovedEvent_Accessor
            Return New QuestionRemovedEvent_Accessor(New PrivateObject(o, m_privateType))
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
            ' Without the by-reference type, the signature would describe a by-value XmlWriter and
            ' the lookup could not match the target's ByRef Save.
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
                m_privateObject.SetField("_index", value)
            End Set
        End Property
    End Class
End Namespace
