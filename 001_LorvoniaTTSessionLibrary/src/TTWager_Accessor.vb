' Exposes TTWager's public and private members to unit tests through reflection. A shared
' PrivateType, built once, handles the static LoadWager call and the UNKNOWN_WAGER_NAME value, and
' each instance wraps a PrivateObject for one TTWager. Each instance member forwards by name,
' passing an array of parameter types and a matching array of arguments. Property accessors are
' reached through their get_ and set_ method names, while _question and _wagerXML are read and
' written directly as fields. Results come back as Object and are converted with CType.
Option Strict Off
Option Explicit On

''' <summary>
''' Shadow of TTWager. The members marked Overridable here are redeclared by OriginalWager_Accessor,
''' so calls made through a TTWager_Accessor reference reach the derived wrapper.
''' </summary>
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTWager")>  _
Public Class TTWager_Accessor
    Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow

    ''' <summary>
    ''' Separate from TTStandardHeaders_Accessor's field of the same name, because a shared field
    ''' belongs to the class that declares it.
    ''' </summary>
    Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

    Shared Sub New()
        ' Must name the same assembly identity as the library under test. A mismatch makes every
        ' member of this class throw on first use.
        m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTWager")
    End Sub

    ''' <summary>
    ''' This class has no parameterless constructor, so instances come only from this constructor or
    ''' from AttachShadow.
    ''' </summary>
    Public Sub New(ByVal o As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
        MyBase.New(o)
    End Sub

    Public Shared ReadOnly Property ShadowedType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        Get
            Return m_privateType
        End Get
    End Property

    ''' <summary>
    ''' The returned wrapper forwards every instance call to o.
    ''' </summary>
    Public Shared Function AttachShadow(ByVal o As Object) As TTWager_Accessor
        Return New TTWager_Accessor(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LoadWager@1")>  _
    Public Shared Function LoadWager(ByVal srData As Global.System.Xml.XmlReader) As TTWager
        ' The method is chosen by the type in p(0) and not by the runtime type of a(0), so a
        ' Nothing srData still resolves to the overload that takes an XmlReader.
        Dim p(0) As System.Type
        Dim a(0) As Object
        p(0) = GetType(Global.System.Xml.XmlReader)
        a(0) = srData
        Return CType(m_privateType.InvokeStatic("LoadWager", p, a), TTWager)
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Name")>  _
    Public Overridable ReadOnly Property Name As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Name@0")>  _
        Get
            ' An upper bound of -1 gives zero-length arrays, so the lookup matches get_Name with
            ' no parameters.
            Dim p() As System.Type = New System.Type(-1) {}
            Dim a() As Object = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_Name", p, a), String)
        End Get
    End Property

    ''' <summary>
    ''' IndexerName keeps the default property named Wager in metadata. Entries are keyed by the
    ''' device ID string.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.IndexerName("Wager")>  _
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Wager")>  _
    Default Public Overridable Property Wager(ByVal sDeviceID As String) As Double
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Wager@1")>  _
        Get
            ' The getter takes one String parameter, the device ID, which goes in a(0).
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(String)
            a(0) = sDeviceID
            Return CType(m_privateObject.Invoke("get_Wager", p, a), Double)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_Wager@2")>  _
        Set(ByVal value As Double)
            ' Dim p(1) holds two entries: the device ID first and the value second, matching the
            ' setter's declared order. If the order is swapped, the lookup finds no matching
            ' method.
            Dim p(1) As System.Type
            Dim a(1) As Object
            p(0) = GetType(String)
            p(1) = GetType(Double)
            a(0) = sDeviceID
            a(1) = value
            m_privateObject.Invoke("set_Wager", p, a)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SetQuestion@1")>  _
    Public Sub SetQuestion(ByVal question As TTQuestion)
        Dim p(0) As System.Type
        Dim a(0) As Object
        p(0) = GetType(TTQuestion)
        a(0) = question
        m_privateObject.Invoke("SetQuestion", p, a)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Score@1")>  _
    Public Overridable Function Score(ByVal oResponse As TTResponse) As Double
        Dim p(0) As System.Type
        Dim a(0) As Object
        p(0) = GetType(TTResponse)
        a(0) = oResponse
        ' Score runs on the wrapped object, which returns a boxed Double that CType unboxes.
        Return CType(m_privateObject.Invoke("Score", p, a), Double)
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Load@1")>  _
    Public Overridable Sub Load(ByVal srData As Global.System.Xml.XmlReader)
        ' The reader is passed as it is, so the wrapped object reads from its current position.
        Dim p(0) As System.Type
        Dim a(0) As Object
        p(0) = GetType(Global.System.Xml.XmlReader)
        a(0) = srData
        m_privateObject.Invoke("Load", p, a)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@1")>  _
    Public Overridable Sub Save(ByVal sbData As Global.System.Xml.XmlWriter)
        ' The writer is handed over unchanged, and nothing here flushes or closes it.
        Dim p(0) As System.Type
        Dim a(0) As Object
        p(0) = GetType(Global.System.Xml.XmlWriter)
        a(0) = sbData
        m_privateObject.Invoke("Save", p, a)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DeleteWager@1")>  _
    Public Overridable Sub DeleteWager(ByVal deviceId As String)
        Dim p(0) As System.Type
        Dim a(0) As Object
        p(0) = GetType(String)
        a(0) = deviceId
        m_privateObject.Invoke("DeleteWager", p, a)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Text")>  _
    Public Property Text As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Text@0")>  _
        Get
            Dim p() As System.Type = New System.Type(-1) {}
            Dim a() As Object = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_Text", p, a), String)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_Text@1")>  _
        Set(ByVal value As String)
            ' set_Text has one parameter, the new value, so only one type is listed.
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(String)
            a(0) = value
            m_privateObject.Invoke("set_Text", p, a)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_question")>  _
    Public Overloads Property _question As TTQuestion
        Get
            ' Reads the field directly and bypasses SetQuestion and any other method of the
            ' wrapped object.
            Return CType(m_privateObject.GetField("_question"), TTQuestion)
        End Get
        Set(ByVal value As TTQuestion)
            m_privateObject.SetField("_question", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_wagerXML")>  _
    Public Overloads Property _wagerXML As String
        Get
            Return CType(m_privateObject.GetField("_wagerXML"), String)
        End Get
        Set(ByVal value As String)
            ' Writes the field directly. Nothing in this wrapper keeps it consistent with the
            ' wrapped object's other state.
            m_privateObject.SetField("_wagerXML", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("UNKNOWN_WAGER_NAME")>  _
    Public Shared ReadOnly Property UNKNOWN_WAGER_NAME As String
        Get
            ' Read through the shared PrivateType, so no instance is needed. The string comes from
            ' the library at run time.
            Return CType(m_privateType.GetStaticField("UNKNOWN_WAGER_NAME"), String)
        End Get
    End Property
End Class
