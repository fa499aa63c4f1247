''' <summary>
''' Gives test code access to the non-public members of TTDemographicGroupOption by naming them as
''' strings and calling them through reflection. A shared PrivateType, built once when this class is
''' first touched, finds the library type by assembly display name and full type name. Each accessor
''' instance wraps one target object in a PrivateObject held by the base class. Each property either
''' calls the target's own get_ and set_ methods or reads and writes its backing fields directly. An
''' instance must be made through AttachShadow or the PrivateObject constructor before any instance
''' member is used, because all of them go through that wrapped object.
''' </summary>
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTDemographicGroupOption")> _
Public Class TTDemographicGroupOption_Accessor
    Inherits Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow

#Region "Shadowing Implementation"
    'The following code contains the implementation of the shadowed type. DO NOT modify the code 
    'in this region unless you are familiar with the inner workings of shadowing. Otherwise, your 
    'changes may result in incorrect code execution.

    Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

    ''' <summary>
    ''' Runs once, before the first use of this class, so every accessor instance shares one
    ''' PrivateType. An exception thrown while building it surfaces as a TypeInitializationException
    ''' at that first use.
    ''' </summary>
    Shared Sub New()
        m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTDemographicGroupOption")
    End Sub

    ''' <summary>
    ''' Takes a PrivateObject that already wraps the target. The base constructor keeps it as
    ''' m_privateObject, which every instance member below reads.
    ''' </summary>
    Public Sub New(ByVal o As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
        MyBase.New(o)
    End Sub

    Public Shared ReadOnly Property ShadowedType() As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        Get
            Return m_privateType
        End Get
    End Property

    ''' <summary>
    ''' Wraps an existing TTDemographicGroupOption, passed as Object. Pairing it with m_privateType
    ''' makes later name lookups resolve against that library type.
    ''' </summary>
    Public Shared Function AttachShadow(ByVal o As Object) As TTDemographicGroupOption_Accessor
        Return New TTDemographicGroupOption_Accessor(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
    End Function

#End Region

    ''' <summary>
    ''' Name goes through the target's get_Name and set_Name methods rather than its field, so the
    ''' real property code runs; _name below skips that code.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Name")> _
    Public Property [Name]() As String
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Name@0")> _
    Get
        ' Zero-length arrays (upper bound -1) select the parameterless getter, and CType turns the
        ' returned Object back into a String.
        Dim argTypes(-1) As Global.System.Type
        Dim args(-1) As Object
        Return CType(m_privateObject.Invoke("get_Name", argTypes, args),String)
    End Get
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_Name@1")> _
    Set
        ' Upper bound 0 gives one-element arrays. The declared String type picks the one-argument
        ' setter, and args carries the new value.
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(String)
        args(0) = value
        m_privateObject.Invoke("set_Name", argTypes, args)
    End Set
End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Participants")> _
    Public Property [Participants]() As Global.System.Collections.Generic.List(Of TTParticipant)
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Participants@0")> _
    Get
        Dim argTypes(-1) As Global.System.Type
        Dim args(-1) As Object
        Return CType(m_privateObject.Invoke("get_Participants", argTypes, args),Global.System.Collections.Generic.List(Of TTParticipant))
    End Get
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_Participants@1")> _
    Set
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(Global.System.Collections.Generic.List(Of TTParticipant))
        args(0) = value
        m_privateObject.Invoke("set_Participants", argTypes, args)
    End Set
End Property

    ''' <summary>
    ''' The accessor has only a getter here, so Demographic can't be assigned through it;
    ''' _demographic further down writes the field directly.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Demographic")> _
    Public ReadOnly Property [Demographic]() As TTDemographic
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Demographic@0")> _
    Get
        Dim argTypes(-1) As Global.System.Type
        Dim args(-1) As Object
        Return CType(m_privateObject.Invoke("get_Demographic", argTypes, args),TTDemographic)
    End Get
End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsSelected")> _
    Public Property [IsSelected]() As Boolean
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsSelected@0")> _
    Get
        Dim argTypes(-1) As Global.System.Type
        Dim args(-1) As Object
        Return CType(m_privateObject.Invoke("get_IsSelected", argTypes, args),Boolean)
    End Get
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_IsSelected@1")> _
    Set
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(Boolean)
        args(0) = value
        m_privateObject.Invoke("set_IsSelected", argTypes, args)
    End Set
End Property

    ''' <summary>
    ''' Printing the accessor, for example in an assertion message, yields the target's own ToString
    ''' text instead of the accessor's type name.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ToString@0")> _
    Public Overrides Function [ToString]() As String
        Dim argTypes(-1) As Global.System.Type
        Dim args(-1) As Object
        Return CType(m_privateObject.Invoke("ToString", argTypes, args),String)
    End Function

    ''' <summary>
    ''' From here on, members use GetField and SetField by name and run no property code, so a test
    ''' can read or plant raw state.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_name")> _
    Public Property [_name]() As String
    Get
        Return CType(m_privateObject.GetField("_name"),String)
    End Get
    Set
        m_privateObject.SetField("_name", value)
    End Set
End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_participants")> _
    Public Property [_participants]() As Global.System.Collections.Generic.List(Of TTParticipant)
    Get
        Dim fieldValue As Object = m_privateObject.GetField("_participants")
        Dim fieldType As Global.System.Type = GetType(Global.System.Collections.Generic.List(Of TTParticipant))
        ' The wrapping step applies only when the declared field type derives from BaseShadow. For
        ' List(Of TTParticipant) the test is false, so the getter returns the very list the target
        ' holds, and changes made to it reach the target.
        If fieldType.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
            Dim attachMethod As Global.System.Reflection.MethodInfo = fieldType.GetMethod("AttachShadow")
            Dim attachArgs(0) As Object
            attachArgs(0) = fieldValue
            fieldValue = attachMethod.Invoke(Nothing, attachArgs)
        End If
        Return CType(fieldValue,Global.System.Collections.Generic.List(Of TTParticipant))
    End Get
    Set
        m_privateObject.SetField("_participants", value)
    End Set
End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_demographic")> _
    Public Property [_demographic]() As TTDemographic
    Get
        Return CType(m_privateObject.GetField("_demographic"),TTDemographic)
    End Get
    Set
        m_privateObject.SetField("_demographic", value)
    End Set
End Property

    ''' <summary>
    ''' The stored Boolean is unboxed as is; no conversion logic from the library runs.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_isSelected")> _
    Public Property [_isSelected]() As Boolean
    Get
        Return CType(m_privateObject.GetField("_isSelected"),Boolean)
    End Get
    Set
        m_privateObject.SetField("_isSelected", value)
    End Set
End Property

End Class
