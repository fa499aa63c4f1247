' Gives test code access to the non-public members of the library's NumericResponse type through
' the MSTest reflection helpers PrivateType and PrivateObject. A shared PrivateType finds the real
' type once, by assembly name and type name. Each accessor instance wraps one real object in a
' PrivateObject and hands it to the base accessor. Every member here then forwards to that object
' by member name. The two culture properties reach shared fields, so they act on the real type as
' a whole.
Option Strict Off
Option Explicit On

Imports System
Imports Microsoft.VisualStudio.TestTools.UnitTesting


<ShadowingAttribute("Lorvonia.TTSessionLibrary.NumericResponse")> _
Public Class NumericResponse_Accessor
    Inherits TTResponse_Accessor

    ''' <summary>
    ''' This class declares its own copy of this field, which hides the base accessor's field, so
    ''' shared calls here resolve against NumericResponse and not against its parent type.
    ''' </summary>
    Protected Shared m_privateType As PrivateType

    Shared Sub New()
        ' Runs once, before the class's first use; if this assembly or type name cannot be
        ' resolved, every later call on the class fails.
        m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.NumericResponse")
    End Sub

    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub

    Public Shared Shadows ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property

    ''' <summary>
    ''' Wraps an existing object as a NumericResponse instead of constructing a new one, so tests
    ''' can inspect objects produced elsewhere.
    ''' </summary>
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As NumericResponse_Accessor
        Return New NumericResponse_Accessor(New PrivateObject(o, m_privateType))
    End Function

    <ShadowingAttribute("Response")> _
     Public Overrides Property Response() As String
        <ShadowingAttribute("get_Response@0")> _
        Get
            ' Zero-length arrays (upper bound -1) select the parameterless getter; the setter
            ' below uses one-element arrays (upper bound 0) holding String and the value to match
            ' set_Response.
            Dim o() As Type = New Type(-1) {}
            Dim x() As Object = New Object(-1) {}
            Return DirectCast(m_privateObject.Invoke("get_Response", DirectCast(o, Type()), x), String)
        End Get
        <ShadowingAttribute("set_Response@1")> _
        Set(ByVal value As String)
            Dim o() As Type = New Type(0) {}
            Dim x() As Object = New Object(0) {}
            o(0) = GetType(String)
            x(0) = value
            m_privateObject.Invoke("set_Response", DirectCast(o, Type()), x)
        End Set
    End Property

    <ShadowingAttribute("ReportResponse")> _
    Public Overrides ReadOnly Property ReportResponse() As String
        <ShadowingAttribute("get_ReportResponse@0")> _
        Get
            Dim o() As Type = New Type(-1) {}
            Dim x() As Object = New Object(-1) {}
            Return DirectCast(m_privateObject.Invoke("get_ReportResponse", DirectCast(o, Type()), x), String)
        End Get
    End Property


    <ShadowingAttribute("_response")> _
    Public Property _response() As Double
        Get
            ' Reads the stored Double directly rather than the Response getter's String, so a test
            ' can check what a setter actually stored.
            Return CType(m_privateObject.GetField("_response"), Double)
        End Get
        Set(ByVal value As Double)
            m_privateObject.SetField("_response", value)
        End Set
    End Property

    <ShadowingAttribute("_invalidResponse")> _
    Public Property _invalidResponse() As String
        Get
            Return CType(m_privateObject.GetField("_invalidResponse"), String)
        End Get
        Set(ByVal value As String)
            m_privateObject.SetField("_invalidResponse", value)
        End Set
    End Property

    <ShadowingAttribute("_NumericStyle")> _
    Public Property _NumericStyle() As Globalization.NumberStyles
        Get
            Return CType(m_privateObject.GetField("_NumericStyle"), Globalization.NumberStyles)
        End Get
        Set(ByVal value As Globalization.NumberStyles)
            m_privateObject.SetField("_NumericStyle", value)
        End Set
    End Property

    <ShadowingAttribute("_DefaultCulture")> _
    Public Shared Property _DefaultCulture() As Globalization.CultureInfo
        Get
            ' This is a shared field, so a value set here changes the real type for every instance
            ' in the process; tests that alter it should put the old value back.
            Return CType(m_privateType.GetStaticField("_DefaultCulture"), Globalization.CultureInfo)
        End Get
        Set(ByVal value As Globalization.CultureInfo)
            m_privateType.SetStaticField("_DefaultCulture", value)
        End Set
    End Property

    <ShadowingAttribute("_CommaCulture")> _
    Public Shared Property _CommaCulture() As Globalization.CultureInfo
        Get
            Return CType(m_privateType.GetStaticField("_CommaCulture"), Globalization.CultureInfo)
        End Get
        Set(ByVal value As Globalization.CultureInfo)
            m_privateType.SetStaticField("_CommaCulture", value)
        End Set
    End Property

End Class
