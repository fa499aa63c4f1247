' Gives tests access to the non-public members of the library's HotSpotResponse type through
' reflection. It builds on TTResponse_Accessor, so the response members of the base accessor are
' also available here. Static members go through the shadowed m_privateType and instance members
' through the PrivateObject that the base constructor stores. Properties written with Invoke call
' the target's own get_/set_ accessor methods, so the target's property logic runs. Properties
' written with GetField/SetField read and write the raw field directly.
Imports Microsoft.VisualStudio.TestTools.UnitTesting

<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.HotSpotResponse")>  _
Public Class HotSpotResponse_Accessor
    Inherits TTResponse_Accessor
    
    ''' <summary>
    ''' Shadows gives this class its own static PrivateType, separate from the one in
    ''' TTResponse_Accessor. Static lookups here resolve against HotSpotResponse, while static calls
    ''' made inside the base accessor still resolve against TTResponse.
    ''' </summary>
    Protected Shared Shadows m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
    
    Shared Sub New()
        ' The target is found by assembly display name and full type name rather than by a
        ' compile-time reference. If the library is renamed or re-versioned, the type initializer
        ' fails, and so does every member of this accessor.
        m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.HotSpotResponse")
    End Sub
    
    Public Sub New(ByVal o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
        ' The base constructor hands the PrivateObject to BaseShadow, which keeps it as
        ' m_privateObject; every instance member below depends on it.
        MyBase.New(o)
    End Sub
    
    Public Shared Shadows ReadOnly Property ShadowedType() As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As HotSpotResponse_Accessor
        ' Pairing the object with m_privateType makes member lookups use HotSpotResponse's
        ' declared members even when the object is held through a base-type reference.
        Return New HotSpotResponse_Accessor(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_DefaultCulture")>  _
    Public Overloads Shared Property _DefaultCulture() As Global.System.Globalization.CultureInfo
        Get
            ' The static field is looked up by its exact name string, so renaming the field in the
            ' library breaks this only at run time. The value is boxed, then cast back to
            ' CultureInfo.
            Return CType(m_privateType.GetStaticField("_DefaultCulture"),Global.System.Globalization.CultureInfo)
        End Get
        Set
            m_privateType.SetStaticField("_DefaultCulture", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_CommaCulture")>  _
    Public Overloads Shared Property _CommaCulture() As Global.System.Globalization.CultureInfo
        Get
            Return CType(m_privateType.GetStaticField("_CommaCulture"),Global.System.Globalization.CultureInfo)
        End Get
        Set
            m_privateType.SetStaticField("_CommaCulture", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("responseDisplay")>  _
    Public Shared ReadOnly Property responseDisplay() As String
        Get
            ' There is no setter, so tests can only read this static field through the accessor.
            Return CType(m_privateType.GetStaticField("responseDisplay"),String)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SetPointResponse@1")>  _
    Public Sub SetPointResponse(ByVal response As String)
        ' In VB, Dim args(0) declares one element, because the number is the upper bound. The two
        ' arrays must stay the same length, and paramTypes picks the overload, so a one-String
        ' signature here matches only SetPointResponse(String).
        Dim args(0) As Object
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(String)
        args(0) = response
        Me.m_privateObject.Invoke("SetPointResponse", paramTypes, args)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("PointResponse")>  _
    Public ReadOnly Property PointResponse() As PointResponse
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_PointResponse@0")>  _
        Get
            ' An upper bound of -1 gives an empty array, which selects the parameterless
            ' get_PointResponse accessor method.
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            Return CType(Me.m_privateObject.Invoke("get_PointResponse", paramTypes, args),PointResponse)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("X")>  _
    Public Shadows Property X() As Single
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_X@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            ' The getter returns a boxed Single, and CType unboxes it. If the target property's
            ' type changes, this cast throws an InvalidCastException at run time.
            Return CType(Me.m_privateObject.Invoke("get_X", paramTypes, args),Single)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_X@1")>  _
        Set
            Dim args(0) As Object
            Dim paramTypes(0) As System.Type
            paramTypes(0) = GetType(Single)
            args(0) = value
            Me.m_privateObject.Invoke("set_X", paramTypes, args)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Y")>  _
    Public Shadows Property Y() As Single
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Y@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            Return CType(Me.m_privateObject.Invoke("get_Y", paramTypes, args),Single)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_Y@1")>  _
        Set
            Dim args(0) As Object
            Dim paramTypes(0) As System.Type
            paramTypes(0) = GetType(Single)
            args(0) = value
            Me.m_privateObject.Invoke("set_Y", paramTypes, args)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Response")>  _
    Public Overrides Property Response() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Response@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            ' Overrides the Overridable Response in TTResponse_Accessor. Code that holds this
            ' accessor as a TTResponse_Accessor still reaches this body, which invokes the
            ' target's get_Response by name.
            Return CType(Me.m_privateObject.Invoke("get_Response", paramTypes, args),String)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_Response@1")>  _
        Set
            Dim args(0) As Object
            Dim paramTypes(0) As System.Type
            paramTypes(0) = GetType(String)
            args(0) = value
            Me.m_privateObject.Invoke("set_Response", paramTypes, args)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ReportResponse")>  _
    Public Overrides ReadOnly Property ReportResponse() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ReportResponse@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            Return CType(Me.m_privateObject.Invoke("get_ReportResponse", paramTypes, args),String)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("StoredResponse")>  _
    Public Overrides ReadOnly Property StoredResponse() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_StoredResponse@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            Return CType(Me.m_privateObject.Invoke("get_StoredResponse", paramTypes, args),String)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_invalidResponse")>  _
    Public Shadows Property _invalidResponse() As String
        Get
            ' Reads the raw field and runs none of the target's property code. Use Response when
            ' the target's own logic should apply.
            Return CType(Me.m_privateObject.GetField("_invalidResponse"),String)
        End Get
        Set
            Me.m_privateObject.SetField("_invalidResponse", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_NumericStyle")>  _
    Public Shadows Property _NumericStyle() As Global.System.Globalization.NumberStyles
        Get
            Return CType(Me.m_privateObject.GetField("_NumericStyle"),Global.System.Globalization.NumberStyles)
        End Get
        Set
            Me.m_privateObject.SetField("_NumericStyle", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Point")>  _
    Public Shadows Property Point() As Global.System.Drawing.PointF
        Get
            ' PointF is a structure, so the value returned here is a copy. Changing its X or Y
            ' leaves the target unchanged unless the whole Point is assigned back through the
            ' setter.
            Return CType(Me.m_privateObject.GetField("Point"),Global.System.Drawing.PointF)
        End Get
        Set
            Me.m_privateObject.SetField("Point", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Group")>  _
    Public Shadows Property Group() As HotSpotGroup
        Get
            ' The accessor returns the real HotSpotGroup object, not an accessor for it.
            Return CType(Me.m_privateObject.GetField("Group"),HotSpotGroup)
        End Get
        Set
            Me.m_privateObject.SetField("Group", value)
        End Set
    End Property
End Class
