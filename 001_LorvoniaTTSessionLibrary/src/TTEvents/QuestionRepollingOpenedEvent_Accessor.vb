' Lets tests call the shadowed event type's description and save overrides and get or set its
' private _index field. The shared constructor resolves the target type from its assembly and full
' name, and AttachShadow combines that type with a live object. Each member then hands its request
' by name to the base accessor's m_privateObject.
Imports System.Xml
Imports Microsoft.VisualStudio.TestTools.UnitTesting
Namespace TTEvents
    <Shadowing("Lorvonia.TTSessionLibrary.TTEvents.QuestionRepollingOpenedEvent")>
    Public Class QuestionRepollingOpenedEvent_Accessor
        Inherits TTSessionEvent_Accessor

        Protected Shared m_privateType As PrivateType

        Shared Sub New()
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.QuestionRepollingOpenedEvent")
        End Sub

        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub

        Public Shared ReadOnly Property ShadowedType As PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        Public Shared Function AttachShadow(ByVal o As Object) As QuestionRepollingOpenedEvent_Accessor
            ' Wraps the given object with this class's resolved type, so later calls through the
            ' accessor act on that object.
            Return New QuestionRepollingOpenedEvent_Accessor(New PrivateObject(o, m_privateType))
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
            ' Copying x(0) back after Invoke hands the caller whatever writer the target's Save
            ' left in its ByRef parameter.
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
