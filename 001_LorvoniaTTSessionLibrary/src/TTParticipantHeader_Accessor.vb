' Gives tests access to the hidden members of Lorvonia.TTSessionLibrary.TTParticipantHeader, which
' holds a list of choice strings along with standard, group, team, read-only and hidden flags. The
' static constructor resolves the target type once into m_privateType. Each accessor instance
' holds a PrivateObject for one header and is obtained through AttachShadow or the constructor.
' Property and method members forward by name through Invoke to the real getters, setters and
' methods, so any logic inside them still runs. The Name member and the underscore-named members
' read and write the backing fields directly and skip that logic. LookupDisplayHeader is shared
' and goes through the PrivateType rather than an instance.
Option Strict Off
Option Explicit On

<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTParticipantHeader")>  _
Public Class TTParticipantHeader_Accessor
    Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow

    ''' <summary>
    ''' This field is shared by every accessor instance; LookupDisplayHeader depends on it because a
    ''' shared call has no target object.
    ''' </summary>
    Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

    Shared Sub New()
        ' Resolves once, the first time the class is used; a failure to find the assembly or type
        ' shows up here and leaves every member unusable.
        m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTParticipantHeader")
    End Sub

    Public Sub New(ByVal o As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
        MyBase.New(o)
    End Sub

    Public Shared ReadOnly Property ShadowedType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        Get
            Return m_privateType
        End Get
    End Property

    ''' <summary>
    ''' Other accessors' field getters find this method by reflection with GetMethod("AttachShadow")
    ''' when a field's declared type is a shadow. It therefore has to stay Public Shared, keep this
    ''' name and take one Object parameter.
    ''' </summary>
    Public Shared Function AttachShadow(ByVal o As Object) As TTParticipantHeader_Accessor
        Return New TTParticipantHeader_Accessor(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddChoice@1")>  _
    Public Sub AddChoice(ByVal sText As String)
        ' Runs the header's own AddChoice, so whatever that method does to the choices happens on
        ' the target; writing _choices instead replaces the whole list.
        Dim p(0) As System.Type
        Dim a(0) As Object
        p(0) = GetType(String)
        a(0) = sText
        m_privateObject.Invoke("AddChoice", p, a)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ChoiceCount")>  _
    Public ReadOnly Property ChoiceCount As Integer
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ChoiceCount@0")>  _
        Get
            Dim p() As System.Type = New System.Type(-1) {}
            Dim a() As Object = New Object(-1) {}
            ' The empty type array selects the parameterless getter; the Integer comes back boxed
            ' and is unboxed by CType.
            Return CType(m_privateObject.Invoke("get_ChoiceCount", p, a), Integer)
        End Get
    End Property

    <Global.System.Runtime.CompilerServices.IndexerName("Choice")>  _
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Choice")>  _
    Default Public ReadOnly Property Choice(ByVal index As Integer) As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Choice@1")>  _
        Get
            ' The index is declared as Integer so that Invoke matches get_Choice(Integer); range
            ' checking is left to the real getter.
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(Integer)
            a(0) = index
            Return CType(m_privateObject.Invoke("get_Choice", p, a), String)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Standard")>  _
    Public ReadOnly Property Standard As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Standard@0")>  _
        Get
            Dim p() As System.Type = New System.Type(-1) {}
            Dim a() As Object = New Object(-1) {}
            ' Reads through the real getter, whereas _standard reads the backing field; the two
            ' can give different results only if the getter adds logic.
            Return CType(m_privateObject.Invoke("get_Standard", p, a), Boolean)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Group")>  _
    Public ReadOnly Property Group As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Group@0")>  _
        Get
            Dim p() As System.Type = New System.Type(-1) {}
            Dim a() As Object = New Object(-1) {}
            ' The accessor has no setter for Group, so changing this flag from a test means
            ' writing _group directly.
            Return CType(m_privateObject.Invoke("get_Group", p, a), Boolean)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Team")>  _
    Public ReadOnly Property Team As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Team@0")>  _
        Get
            Dim p() As System.Type = New System.Type(-1) {}
            Dim a() As Object = New Object(-1) {}
            ' Team is read-only here as well; _team is the only way to change the flag from a
            ' test.
            Return CType(m_privateObject.Invoke("get_Team", p, a), Boolean)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DisplayName")>  _
    Public ReadOnly Property DisplayName As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_DisplayName@0")>  _
        Get
            Dim p() As System.Type = New System.Type(-1) {}
            Dim a() As Object = New Object(-1) {}
            ' Returns whatever the real getter produces, and Nothing passes through CType
            ' unchanged.
            Return CType(m_privateObject.Invoke("get_DisplayName", p, a), String)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LookupDisplayHeader@1")>  _
    Public Shared Function LookupDisplayHeader(ByVal headerName As String) As String
        Dim p(0) As System.Type
        Dim a(0) As Object
        p(0) = GetType(String)
        a(0) = headerName
        ' InvokeStatic runs on the PrivateType because the method is Shared, so it works without
        ' any header instance and before AttachShadow has been called.
        Return CType(m_privateType.InvokeStatic("LookupDisplayHeader", p, a), String)
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsReadOnly")>  _
    Public Property IsReadOnly As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsReadOnly@0")>  _
        Get
            Dim p() As System.Type = New System.Type(-1) {}
            Dim a() As Object = New Object(-1) {}
            ' This is a readable and writable pair, unlike Standard, Group and Team; both halves
            ' go through the real accessors.
            Return CType(m_privateObject.Invoke("get_IsReadOnly", p, a), Boolean)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_IsReadOnly@1")>  _
        Set(ByVal value As Boolean)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(Boolean)
            a(0) = value
            ' The Boolean is the only argument, which matches set_IsReadOnly(Boolean).
            m_privateObject.Invoke("set_IsReadOnly", p, a)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsHidden")>  _
    Public Property IsHidden As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsHidden@0")>  _
        Get
            Dim p() As System.Type = New System.Type(-1) {}
            Dim a() As Object = New Object(-1) {}
            ' Reads through the real getter rather than a field, so any derived logic on the
            ' target still applies.
            Return CType(m_privateObject.Invoke("get_IsHidden", p, a), Boolean)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_IsHidden@1")>  _
        Set(ByVal value As Boolean)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(Boolean)
            a(0) = value
            ' Routed through set_IsHidden, so any side effects of that setter run on the target.
            m_privateObject.Invoke("set_IsHidden", p, a)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Name")>  _
    Public Overloads Property Name As String
        Get
            ' Name is a field on the target and not a property, so GetField and SetField are used
            ' even though the accessor presents it as a property.
            Return CType(m_privateObject.GetField("Name"), String)
        End Get
        Set(ByVal value As String)
            m_privateObject.SetField("Name", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_group")>  _
    Public Overloads Property _group As Boolean
        Get
            Return CType(m_privateObject.GetField("_group"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            ' Writes the flag without passing through any setter on the target.
            m_privateObject.SetField("_group", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_team")>  _
    Public Overloads Property _team As Boolean
        Get
            Return CType(m_privateObject.GetField("_team"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            m_privateObject.SetField("_team", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_standard")>  _
    Public Overloads Property _standard As Boolean
        Get
            Return CType(m_privateObject.GetField("_standard"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            m_privateObject.SetField("_standard", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_choices")>  _
    Public Overloads Property _choices As Global.System.Collections.Generic.List(Of String)
        Get
            ' Returns the list object stored in the field; no copy is made here.
            Dim retVal As Object = m_privateObject.GetField("_choices")
            Dim wrapperType As Global.System.Type = GetType(Global.System.Collections.Generic.List(Of String))
            ' List(Of String) is not a shadow class, so this branch is skipped and the list is
            ' returned as stored.
            If wrapperType.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim wrapperCtor As Global.System.Reflection.MethodInfo = wrapperType.GetMethod("AttachShadow")
                retVal = wrapperCtor.Invoke((Nothing), New Object() {retVal})
            End If
            Return CType(retVal, Global.System.Collections.Generic.List(Of String))
        End Get
        Set(ByVal value As Global.System.Collections.Generic.List(Of String))
            ' Replaces the whole choice list on the target; Nothing is stored as given.
            m_privateObject.SetField("_choices", value)
        End Set
    End Property
End Class
