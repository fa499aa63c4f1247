' Lets tests drive the shadowed event type's description and save overrides and inspect its
' private _deviceID and _userInformation strings without public access. Calls flow from this
' accessor into the base accessor's m_privateObject, which invokes the real members on the
' instance given to AttachShadow or to the constructor. The shared constructor locates the target
' type once, from its assembly name and full name.
Imports System.Xml
Imports Microsoft.VisualStudio.TestTools.UnitTesting
Namespace TTEvents
    <Shadowing("Lorvonia.TTSessionLibrary.TTEvents.BadUserInfoEvent")>
    Public Class BadUserInfoEvent_Accessor
        Inherits TTSessionEvent_Accessor

        Protected Shared m_privateType As PrivateType

        Shared Sub New()
            ' If the assembly or type name here stops matching the real library, the mismatch
            ' shows up only at run time, when the class is first touched.
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.BadUserInfoEvent")
        End Sub

        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub

        Public Shared ReadOnly Property ShadowedType As PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        Public Shared Function AttachShadow(ByVal o As Object) As BadUserInfoEvent_Accessor
            Return New BadUserInfoEvent_Accessor(New PrivateObject(o, m_privateType))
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
        ''' The getter and setter name the field by string, so renaming the field in the target
        ''' breaks this property only at run time.
        ''' </summary>
        <Shadowing("_userInformation")>
        Public Property _userInformation As String
            Get
                Return DirectCast(m_privateObject.GetField("_userInformation"), String)
            End Get
            Set(ByVal value As String)
                m_privateObject.SetField("_userInformation", value)
            End Set
        End Property
    End Class
End Namespace
