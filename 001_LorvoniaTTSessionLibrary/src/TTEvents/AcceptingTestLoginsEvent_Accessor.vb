' Gives tests reflective access to the private members of the event type named in the Shadowing
' attribute. The shared constructor resolves that type once from its assembly and full name.
' AttachShadow wraps a live instance of that type, and each member then forwards by name through
' the base accessor's m_privateObject. Names and parameter shapes here must match the target
' exactly, because a mismatch surfaces only at run time.
Imports System.Xml
Imports Microsoft.VisualStudio.TestTools.UnitTesting
Namespace TTEvents
    <Shadowing("Lorvonia.TTSessionLibrary.TTEvents.AcceptingTestLoginsEvent")>
    Public Class AcceptingTestLoginsEvent_Accessor
        Inherits TTSessionEvent_Accessor

        Protected Shared m_privateType As PrivateType

        Shared Sub New()
            ' Runs once, before the class is first used, so ShadowedType and every AttachShadow
            ' call share this one PrivateType.
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.AcceptingTestLoginsEvent")
        End Sub

        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub

        Public Shared ReadOnly Property ShadowedType As PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        Public Shared Function AttachShadow(ByVal o As Object) As AcceptingTestLoginsEvent_Accessor
            Return New AcceptingTestLoginsEvent_Accessor(New PrivateObject(o, m_privateType))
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
            ' The by-reference XmlWriter type lets the lookup match a ByRef parameter, and the @1
            ' suffix on the attribute above matches this single parameter.
            o(0) = BaseShadow.MakeByRefType(GetType(System.Xml.XmlWriter))
            x(0) = xWriter
            m_privateObject.Invoke("Save", o, x)
            xWriter = DirectCast(x(0), System.Xml.XmlWriter)
        End Sub

        <Shadowing("_testName")>
        Public Property _testName As String
            Get
                Return DirectCast(m_privateObject.GetField("_testName"), String)
            End Get
            Set(ByVal value As String)
                m_privateObject.SetField("_testName", value)
            End Set
        End Property
    End Class
End Namespace
