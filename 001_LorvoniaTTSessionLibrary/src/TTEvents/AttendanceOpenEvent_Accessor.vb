' Exposes the private state and overridden behaviour of the shadowed event type to tests through
' MSTest's PrivateType and PrivateObject. The shared constructor resolves a PrivateType once, and
' AttachShadow combines it with a caller's instance. After that, GetDescription, Save and the
' _index property all reach that instance by member name.
Imports System.Xml
Imports Microsoft.VisualStudio.TestTools.UnitTesting
Namespace TTEvents
    <Shadowing("Lorvonia.TTSessionLibrary.TTEvents.AttendanceOpenEvent")>
    Public Class AttendanceOpenEvent_Accessor
        Inherits TTSessionEvent_Accessor

        Protected Shared m_privateType As PrivateType

        Shared Sub New()
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.AttendanceOpenEvent")
        End Sub

        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub

        Public Shared ReadOnly Property ShadowedType As PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        Public Shared Function AttachShadow(ByVal o As Object) As AttendanceOpenEvent_Accessor
            Return New AttendanceOpenEvent_Accessor(New PrivateObject(o, m_privateType))
        End Function

        <Shadowing("GetDescription@0")>
        Public Overrides Function GetDescription() As String
            ' Zero-length type and argument arrays (upper bound -1) select the parameterless
            ' overload of GetDescription.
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
                ' DirectCast unboxes the boxed field value, so the target field must hold an
                ' Integer exactly, and any other type throws InvalidCastException.
                Return DirectCast(m_privateObject.GetField("_index"), Integer)
            End Get
            Set(ByVal value As Integer)
                ' Writes straight into the wrapped instance's field, and no check on the value is
                ' made here.
                m_privateObject.SetField("_index", value)
            End Set
        End Property
    End Class
End Namespace
