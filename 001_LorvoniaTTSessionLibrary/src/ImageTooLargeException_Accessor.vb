' Gives tests reflective access to ImageTooLargeException's non-public members. The HTML getter is
' called through its accessor method, and the _html field is read and written directly.
Imports Microsoft.VisualStudio.TestTools.UnitTesting

<Shadowing("Lorvonia.TTSessionLibrary.ImageTooLargeException")>
Public Class ImageTooLargeException_Accessor
    Inherits BaseShadow

    Protected Shared m_privateType As PrivateType

    Shared Sub New()
        m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.ImageTooLargeException")
    End Sub

    Public Sub New(ByVal privateObject As PrivateObject)
        MyBase.New(privateObject)
    End Sub

    Public Shared ReadOnly Property ShadowedType As PrivateType
        Get
            Return m_privateType
        End Get
    End Property

    Public Shared Function AttachShadow(ByVal target As Object) As ImageTooLargeException_Accessor
        Return New ImageTooLargeException_Accessor(New PrivateObject(target, m_privateType))
    End Function

    <Shadowing("HTML")>
    Public ReadOnly Property HTML() As String
        <Shadowing("get_HTML@0")> Get
            ' get_HTML is the method behind the HTML property. The empty arrays select its
            ' parameterless form.
            Dim parameterTypes(-1) As Type
            Dim args(-1) As Object
            Return DirectCast(m_privateObject.Invoke("get_HTML", parameterTypes, args), String)
        End Get
    End Property

    <Shadowing("_html")>
    Public Property [_html]() As String
        Get
            ' Reading and writing the field directly lets a test set state that the read-only HTML
            ' property has no way to set.
            Return DirectCast(m_privateObject.GetField("_html"), String)
        End Get
        Set(value As String)
            m_privateObject.SetField("_html", value)
        End Set
    End Property

End Class
