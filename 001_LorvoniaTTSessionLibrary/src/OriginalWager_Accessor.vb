' Exposes the non-public members of Lorvonia.TTSessionLibrary.OriginalWager to test code by
' routing every property, method and field access through MSTest reflection helpers. A shared
' PrivateType, built once in the static constructor, names the target assembly and type. Each
' instance wraps one PrivateObject that points at a real OriginalWager. Each member builds a
' parameter-type array and an argument array and then calls Invoke by member name, so choosing the
' right overload depends on those types matching the real signatures. Instances come from
' AttachShadow or the inherited constructor, and the per-device wager table and the points table
' can also be read or replaced directly as fields.
Option Strict Off
Option Explicit On

<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.OriginalWager")>  _
Public Class OriginalWager_Accessor
    Inherits Global.Lorvonia.TTSessionLibrary.TTWager_Accessor

    ''' <summary>
    ''' Shadows the base accessor's shared field so that static lookups made from this class, such
    ''' as ORIGINAL_WAGER_NAME, resolve against OriginalWager rather than against the base type.
    ''' </summary>
    Protected Shared Shadows m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

    Shared Sub New()
        ' Runs once, before the class is first used; if the assembly or type name does not
        ' resolve, the failure surfaces here and no member of this class can be used afterwards.
        m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.OriginalWager")
    End Sub

    Public Sub New(ByVal o As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
        MyBase.New(o)
    End Sub

    Public Shared Shadows ReadOnly Property ShadowedType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        Get
            Return m_privateType
        End Get
    End Property

    ''' <summary>
    ''' Wraps any object without checking its type first; a mismatched object is caught by
    ''' PrivateObject, or later, when a member name cannot be found on it.
    ''' </summary>
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As OriginalWager_Accessor
        Return New OriginalWager_Accessor(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
    End Function

    <Global.System.Runtime.CompilerServices.IndexerName("Wager")>  _
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Wager")>  _
    Default Public Overrides Property Wager(ByVal sDeviceID As String) As Double
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Wager@1")>  _
        Get
            ' The one-element String type array selects get_Wager(String), and the device
            ' identifier is the lookup key.
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(String)
            a(0) = sDeviceID
            Return CType(m_privateObject.Invoke("get_Wager", p, a), Double)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_Wager@2")>  _
        Set(ByVal value As Double)
            ' The argument order follows the underlying setter: the index parameter comes first
            ' and the assigned value second, so a(0) is the device id and a(1) is the wager.
            Dim p(1) As System.Type
            Dim a(1) As Object
            p(0) = GetType(String)
            p(1) = GetType(Double)
            a(0) = sDeviceID
            a(1) = value
            m_privateObject.Invoke("set_Wager", p, a)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Name")>  _
    Public Overrides ReadOnly Property Name As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Name@0")>  _
        Get
            ' Zero-length arrays (upper bound -1) select the parameterless getter.
            Dim p() As System.Type = New System.Type(-1) {}
            Dim a() As Object = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_Name", p, a), String)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Score@1")>  _
    Public Overrides Function Score(ByVal oResponse As TTResponse) As Double
        Dim p(0) As System.Type
        Dim a(0) As Object
        p(0) = GetType(TTResponse)
        a(0) = oResponse
        ' The response is passed through unchanged; the Double comes back boxed as Object and
        ' CType unboxes it.
        Return CType(m_privateObject.Invoke("Score", p, a), Double)
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Load@1")>  _
    Public Overrides Sub Load(ByVal srData As Global.System.Xml.XmlReader)
        Dim p(0) As System.Type
        Dim a(0) As Object
        p(0) = GetType(Global.System.Xml.XmlReader)
        a(0) = srData
        m_privateObject.Invoke("Load", p, a)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LoadWagers@1")>  _
    Public Sub LoadWagers(ByVal srData As Global.System.Xml.XmlReader)
        Dim p(0) As System.Type
        Dim a(0) As Object
        p(0) = GetType(Global.System.Xml.XmlReader)
        a(0) = srData
        m_privateObject.Invoke("LoadWagers", p, a)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@1")>  _
    Public Overrides Sub Save(ByVal xWriter As Global.System.Xml.XmlWriter)
        Dim p(0) As System.Type
        Dim a(0) As Object
        p(0) = GetType(Global.System.Xml.XmlWriter)
        a(0) = xWriter
        m_privateObject.Invoke("Save", p, a)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DeleteWager@1")>  _
    Public Overrides Sub DeleteWager(ByVal deviceId As String)
        Dim p(0) As System.Type
        Dim a(0) As Object
        p(0) = GetType(String)
        a(0) = deviceId
        m_privateObject.Invoke("DeleteWager", p, a)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_wagers")>  _
    Public Overloads Property _wagers As Global.System.Collections.Generic.SortedList(Of String, Double)
        Get
            ' Reads the private field directly and bypasses any property logic on the target.
            Dim retVal As Object = m_privateObject.GetField("_wagers")
            Dim wrapperType As Global.System.Type = GetType(Global.System.Collections.Generic.SortedList(Of String, Double))
            ' Wraps the value in its own accessor only when the declared field type is itself a
            ' shadow class; SortedList(Of String, Double) is not, so the raw list is returned.
            If wrapperType.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim wrapperCtor As Global.System.Reflection.MethodInfo = wrapperType.GetMethod("AttachShadow")
                retVal = wrapperCtor.Invoke((Nothing), New Object() {retVal})
            End If
            Return CType(retVal, Global.System.Collections.Generic.SortedList(Of String, Double))
        End Get
        Set(ByVal value As Global.System.Collections.Generic.SortedList(Of String, Double))
            ' Replaces the field reference on the target object; Nothing is stored as given.
            m_privateObject.SetField("_wagers", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_points")>  _
    Public Overloads Property _points As Global.System.Collections.Generic.SortedList(Of String, Double)
        Get
            ' Follows the same path as _wagers: the field is read raw, and because SortedList is
            ' not a shadow the list is returned without a wrapper.
            Dim retVal As Object = m_privateObject.GetField("_points")
            Dim wrapperType As Global.System.Type = GetType(Global.System.Collections.Generic.SortedList(Of String, Double))
            If wrapperType.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim wrapperCtor As Global.System.Reflection.MethodInfo = wrapperType.GetMethod("AttachShadow")
                retVal = wrapperCtor.Invoke((Nothing), New Object() {retVal})
            End If
            Return CType(retVal, Global.System.Collections.Generic.SortedList(Of String, Double))
        End Get
        Set(ByVal value As Global.System.Collections.Generic.SortedList(Of String, Double))
            m_privateObject.SetField("_points", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ORIGINAL_WAGER_NAME")>  _
    Public Shared Shadows ReadOnly Property ORIGINAL_WAGER_NAME As String
        Get
            ' Goes through this class's shadowing m_privateType, so the shared field is looked up
            ' on OriginalWager.
            Return CType(m_privateType.GetStaticField("ORIGINAL_WAGER_NAME"), String)
        End Get
    End Property
End Class
