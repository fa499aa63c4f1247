''' <summary>
''' Exposes TTDemographic's members and fields to tests by name, using reflection over one shared
''' PrivateType and a per-instance PrivateObject. The static factories and merge helpers go through
''' InvokeStatic and return real library objects. Tests can wrap those with AttachShadow to reach
''' instance members such as RefreshData, GetGroup, the GroupName indexer, GroupList and
''' GetGroupResults. The nested TTDemographicType class does the same for the enum declared inside
''' TTDemographic and reads its members as static fields. Overloads share one method name, so the
''' Type array passed with each call is what selects the intended overload.
''' </summary>
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTDemographic")> _
Public Class TTDemographic_Accessor
    Inherits Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow

#Region "Shadowing Implementation"
    'The following code contains the implementation of the shadowed type. DO NOT modify the code 
    'in this region unless you are familiar with the inner workings of shadowing. Otherwise, your 
    'changes may result in incorrect code execution.

    Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

    ''' <summary>
    ''' Targets TTDemographic by its full name in the library assembly. It runs once before first
    ''' use, and its result serves every instance and all the shared helpers below.
    ''' </summary>
    Shared Sub New()
        m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTDemographic")
    End Sub

    Public Sub New(ByVal o As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
        MyBase.New(o)
    End Sub

    Public Shared ReadOnly Property ShadowedType() As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        Get
            Return m_privateType
        End Get
    End Property

    ''' <summary>
    ''' Usual entry point: wrap a TTDemographic returned by MakeDemographic, then call instance
    ''' members through the result.
    ''' </summary>
    Public Shared Function AttachShadow(ByVal o As Object) As TTDemographic_Accessor
        Return New TTDemographic_Accessor(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
    End Function

    ''' <summary>
    ''' Accessor for the enum nested in TTDemographic. The plus sign in the attribute and in the
    ''' PrivateType name is the reflection notation for a nested type.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTDemographic+TTDemographicType")> _
    Public Class TTDemographicType
        Inherits Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow

#Region "Shadowing Implementation"
        'The following code contains the implementation of the shadowed type. DO NOT modify the code 
        'in this region unless you are familiar with the inner workings of shadowing. Otherwise, your 
        'changes may result in incorrect code execution.

        Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

        ''' <summary>
        ''' This class declares its own m_privateType, which hides the outer field of the same name.
        ''' As a result, the members here resolve against the enum rather than against
        ''' TTDemographic.
        ''' </summary>
        Shared Sub New()
            m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTDemographic+TTDemographicType")
        End Sub

        Public Sub New(ByVal o As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
            MyBase.New(o)
        End Sub

        ''' <summary>
        ''' Creates a fresh boxed instance of the enum with no constructor arguments, which gives
        ''' its default value. Tests can use it when no existing value is at hand.
        ''' </summary>
        Public Sub New()
            MyBase.New(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(m_privateType.ReferencedType, CType(Nothing, Object())))
        End Sub

        Public Shared ReadOnly Property ShadowedType() As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        Public Shared Function AttachShadow(ByVal o As Object) As TTDemographicType
            Return New TTDemographicType(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
        End Function

        ''' <summary>
        ''' value__ is the field the runtime gives every enum instance to hold its underlying
        ''' Integer. Reading it shows the raw number behind a wrapped value.
        ''' </summary>
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("value__")> _
        Public Property value__() As Integer
            Get
                Return CType(m_privateObject.GetField("value__"),Integer)
            End Get
            Set
                m_privateObject.SetField("value__", value)
            End Set
        End Property

        ''' <summary>
        ''' Enum members are static fields of the enum type, so GetStaticField reads them by member
        ''' name and CType gives back the enum value.
        ''' </summary>
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ParticipantListHeader")> _
        Public Shared ReadOnly Property [ParticipantListHeader]() As TTDemographic.TTDemographicType
            Get
                Return CType(m_privateType.GetStaticField("ParticipantListHeader"),TTDemographic.TTDemographicType)
            End Get
        End Property

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Question")> _
        Public Shared ReadOnly Property [Question]() As TTDemographic.TTDemographicType
            Get
                Return CType(m_privateType.GetStaticField("Question"),TTDemographic.TTDemographicType)
            End Get
        End Property

#End Region
    End Class


#End Region

    ''' <summary>
    ''' Calls the library getter, so the result is whatever that getter returns; _DemographicType
    ''' below reads the stored field itself.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DemographicType")> _
    Public ReadOnly Property [DemographicType]() As TTDemographic.TTDemographicType
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_DemographicType@0")> _
    Get
        Dim argTypes(-1) As Global.System.Type
        Dim args(-1) As Object
        Return CType(m_privateObject.Invoke("get_DemographicType", argTypes, args),TTDemographic.TTDemographicType)
    End Get
End Property

    ''' <summary>
    ''' Three-argument factory. The Type array lists List(Of TTParticipant), TTQuestion and Boolean
    ''' in parameter order, which is how InvokeStatic tells it apart from the two-argument overload.
    ''' args(2) always carries suppressGradeGroups, so the library method receives all three values.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("MakeDemographic@3")> _
    Public Overloads Shared Function [MakeDemographic](ByVal participants As Global.System.Collections.Generic.List(Of TTParticipant), ByVal question As TTQuestion, <Global.System.Runtime.InteropServices.OptionalAttribute()> ByVal suppressGradeGroups As Boolean) As TTDemographic
        ' Upper bound 2 gives three slots, one for each parameter.
        Dim argTypes(2) As Global.System.Type
        Dim args(2) As Object
        argTypes(0) = GetType(Global.System.Collections.Generic.List(Of TTParticipant))
        argTypes(1) = GetType(TTQuestion)
        argTypes(2) = GetType(Boolean)
        args(0) = participants
        args(1) = question
        args(2) = suppressGradeGroups
        Return CType(m_privateType.InvokeStatic("MakeDemographic", argTypes, args),TTDemographic)
    End Function

    ''' <summary>
    ''' Two-argument overload that takes a participant header instead of a question. The second
    ''' Type, TTParticipantHeader, keeps it apart from the overload above.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("MakeDemographic@2")> _
    Public Overloads Shared Function [MakeDemographic](ByVal oList As Global.System.Collections.Generic.List(Of TTParticipant), ByVal oHeader As TTParticipantHeader) As TTDemographic
        Dim argTypes(1) As Global.System.Type
        Dim args(1) As Object
        argTypes(0) = GetType(Global.System.Collections.Generic.List(Of TTParticipant))
        argTypes(1) = GetType(TTParticipantHeader)
        args(0) = oList
        args(1) = oHeader
        Return CType(m_privateType.InvokeStatic("MakeDemographic", argTypes, args),TTDemographic)
    End Function

    ''' <summary>
    ''' Both parameters are declared with the same Type, so the lookup succeeds whatever lists are
    ''' passed; what the order of oList1 and oList2 means is decided inside the library method.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("MergeInclusive@2")> _
    Public Overloads Shared Function [MergeInclusive](ByVal oList1 As Global.System.Collections.Generic.List(Of TTParticipant), ByVal oList2 As Global.System.Collections.Generic.List(Of TTParticipant)) As Global.System.Collections.Generic.List(Of TTParticipant)
        Dim argTypes(1) As Global.System.Type
        Dim args(1) As Object
        argTypes(0) = GetType(Global.System.Collections.Generic.List(Of TTParticipant))
        argTypes(1) = GetType(Global.System.Collections.Generic.List(Of TTParticipant))
        args(0) = oList1
        args(1) = oList2
        Return CType(m_privateType.InvokeStatic("MergeInclusive", argTypes, args),Global.System.Collections.Generic.List(Of TTParticipant))
    End Function

    ''' <summary>
    ''' Same call shape as MergeInclusive: the method name string is the only thing that tells the
    ''' two apart.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("MergeExclusive@2")> _
    Public Overloads Shared Function [MergeExclusive](ByVal oList1 As Global.System.Collections.Generic.List(Of TTParticipant), ByVal oList2 As Global.System.Collections.Generic.List(Of TTParticipant)) As Global.System.Collections.Generic.List(Of TTParticipant)
        Dim argTypes(1) As Global.System.Type
        Dim args(1) As Object
        argTypes(0) = GetType(Global.System.Collections.Generic.List(Of TTParticipant))
        argTypes(1) = GetType(Global.System.Collections.Generic.List(Of TTParticipant))
        args(0) = oList1
        args(1) = oList2
        Return CType(m_privateType.InvokeStatic("MergeExclusive", argTypes, args),Global.System.Collections.Generic.List(Of TTParticipant))
    End Function

    ''' <summary>
    ''' Read-only on this accessor. DisplayName below can be written through the target's setter,
    ''' and _displayName gives field-level access.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Name")> _
    Public ReadOnly Property [Name]() As String
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Name@0")> _
    Get
        Dim argTypes(-1) As Global.System.Type
        Dim args(-1) As Object
        Return CType(m_privateObject.Invoke("get_Name", argTypes, args),String)
    End Get
End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DisplayName")> _
    Public Property [DisplayName]() As String
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_DisplayName@0")> _
    Get
        Dim argTypes(-1) As Global.System.Type
        Dim args(-1) As Object
        Return CType(m_privateObject.Invoke("get_DisplayName", argTypes, args),String)
    End Get
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_DisplayName@1")> _
    Set
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(String)
        args(0) = value
        m_privateObject.Invoke("set_DisplayName", argTypes, args)
    End Set
End Property

    ''' <summary>
    ''' Instance call on the wrapped TTDemographic. A one-element Type array holding Boolean selects
    ''' the single-argument RefreshData.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RefreshData@1")> _
    Public Overloads Sub [RefreshData](<Global.System.Runtime.InteropServices.OptionalAttribute()> ByVal suppressGradeGroups As Boolean)
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(Boolean)
        args(0) = suppressGradeGroups
        m_privateObject.Invoke("RefreshData", argTypes, args)
    End Sub

    ''' <summary>
    ''' Hands the lookup name to the target and returns whatever list object it gives back, Nothing
    ''' included.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetGroup@1")> _
    Public Overloads Function [GetGroup](ByVal lookupName As String) As Global.System.Collections.Generic.List(Of TTParticipant)
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(String)
        args(0) = lookupName
        Return CType(m_privateObject.Invoke("GetGroup", argTypes, args),Global.System.Collections.Generic.List(Of TTParticipant))
    End Function

    ''' <summary>
    ''' Default makes this the accessor's indexer. For example, accessor(2) calls get_GroupName with
    ''' args(0) = 2. The setter sends the index first and the new name second.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GroupName")> _
    Default Public Overloads Property [GroupName](ByVal index As Integer) As String
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_GroupName@1")> _
    Get
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(Integer)
        args(0) = index
        Return CType(m_privateObject.Invoke("get_GroupName", argTypes, args),String)
    End Get
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_GroupName@2")> _
    Set
        ' Two slots: index first, then value. This is the order in which .NET indexed property
        ' setters take their arguments.
        Dim argTypes(1) As Global.System.Type
        Dim args(1) As Object
        argTypes(0) = GetType(Integer)
        argTypes(1) = GetType(String)
        args(0) = index
        args(1) = value
        m_privateObject.Invoke("set_GroupName", argTypes, args)
    End Set
End Property

    ''' <summary>
    ''' GroupList has two overloads, by name and by index, and both carry the same get_GroupList@1
    ''' tag. At runtime, only GetType(String) versus GetType(Integer) in argTypes chooses between
    ''' them.
    ''' </summary>
    Public ReadOnly Property [GroupList](ByVal sName As String) As Global.System.Collections.Generic.List(Of TTParticipant)
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_GroupList@1")> _
    Get
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(String)
        args(0) = sName
        Return CType(m_privateObject.Invoke("get_GroupList", argTypes, args),Global.System.Collections.Generic.List(Of TTParticipant))
    End Get
End Property

    ''' <summary>
    ''' For example, GroupList(0) sends argTypes(0) = Integer, so the target's index overload runs
    ''' instead of the name lookup.
    ''' </summary>
    Public ReadOnly Property [GroupList](ByVal index As Integer) As Global.System.Collections.Generic.List(Of TTParticipant)
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_GroupList@1")> _
    Get
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(Integer)
        args(0) = index
        Return CType(m_privateObject.Invoke("get_GroupList", argTypes, args),Global.System.Collections.Generic.List(Of TTParticipant))
    End Get
End Property

    ''' <summary>
    ''' Pairs with the indexer and GroupList(index). The accessor checks no bounds itself, so any
    ''' out-of-range index is handled, or rejected, by the target.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GroupCount")> _
    Public ReadOnly Property [GroupCount]() As Integer
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_GroupCount@0")> _
    Get
        Dim argTypes(-1) As Global.System.Type
        Dim args(-1) As Object
        Return CType(m_privateObject.Invoke("get_GroupCount", argTypes, args),Integer)
    End Get
End Property

    ''' <summary>
    ''' The returned list holds library TTDemographicGroupOption objects, not accessors. Wrap one
    ''' with TTDemographicGroupOption_Accessor.AttachShadow to reach its fields.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DemographicGroupOptions")> _
    Public ReadOnly Property [DemographicGroupOptions]() As Global.System.Collections.Generic.List(Of TTDemographicGroupOption)
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_DemographicGroupOptions@0")> _
    Get
        Dim argTypes(-1) As Global.System.Type
        Dim args(-1) As Object
        Return CType(m_privateObject.Invoke("get_DemographicGroupOptions", argTypes, args),Global.System.Collections.Generic.List(Of TTDemographicGroupOption))
    End Get
End Property

    ''' <summary>
    ''' This index overload and the string overload below share one getter name, and argTypes
    ''' decides which one runs.
    ''' </summary>
    Public ReadOnly Property [DemographicGroupOptions](ByVal index As Integer) As TTDemographicGroupOption
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_DemographicGroupOptions@1")> _
    Get
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(Integer)
        args(0) = index
        Return CType(m_privateObject.Invoke("get_DemographicGroupOptions", argTypes, args),TTDemographicGroupOption)
    End Get
End Property

    Public ReadOnly Property [DemographicGroupOptions](ByVal specificGroup As String) As TTDemographicGroupOption
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_DemographicGroupOptions@1")> _
    Get
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(String)
        args(0) = specificGroup
        Return CType(m_privateObject.Invoke("get_DemographicGroupOptions", argTypes, args),TTDemographicGroupOption)
    End Get
End Property

    ''' <summary>
    ''' Passes a second TTDemographic to the target; the comparison itself happens in the library
    ''' method.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("HasSameOrigin@1")> _
    Public Function [HasSameOrigin](ByVal demographic As TTDemographic) As Boolean
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(TTDemographic)
        args(0) = demographic
        Return CType(m_privateObject.Invoke("HasSameOrigin", argTypes, args),Boolean)
    End Function

    ''' <summary>
    ''' Group by name plus a question. argTypes names the ITTQuestion interface, as the parameter is
    ''' declared, rather than any concrete question class.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetGroupResults@2")> _
    Public Overloads Function [GetGroupResults](ByVal specificGroupName As String, ByVal oQuestion As ITTQuestion) As TTResults
        Dim argTypes(1) As Global.System.Type
        Dim args(1) As Object
        argTypes(0) = GetType(String)
        argTypes(1) = GetType(ITTQuestion)
        args(0) = specificGroupName
        args(1) = oQuestion
        Return CType(m_privateObject.Invoke("GetGroupResults", argTypes, args),TTResults)
    End Function

    ''' <summary>
    ''' Index form of the same call. With specificGroupIndex = 1 the Type array is Integer,
    ''' ITTQuestion, which selects this overload over the name form.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetGroupResults@2")> _
    Public Overloads Function [GetGroupResults](ByVal specificGroupIndex As Integer, ByVal oQuestion As ITTQuestion) As TTResults
        Dim argTypes(1) As Global.System.Type
        Dim args(1) As Object
        argTypes(0) = GetType(Integer)
        argTypes(1) = GetType(ITTQuestion)
        args(0) = specificGroupIndex
        args(1) = oQuestion
        Return CType(m_privateObject.Invoke("GetGroupResults", argTypes, args),TTResults)
    End Function

    ''' <summary>
    ''' _ParentList through _displayName read and write TTDemographic's fields directly and run no
    ''' property code. Tests can use them to inspect or plant the state the public members work
    ''' from.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_ParentList")> _
    Public Property [_ParentList]() As Global.System.Collections.Generic.List(Of TTParticipant)
    Get
        Dim fieldValue As Object = m_privateObject.GetField("_ParentList")
        Dim fieldType As Global.System.Type = GetType(Global.System.Collections.Generic.List(Of TTParticipant))
        ' For this List type the BaseShadow test is false, so the getter returns the same list
        ' object the target holds, and adding to it changes the target.
        If fieldType.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
            Dim attachMethod As Global.System.Reflection.MethodInfo = fieldType.GetMethod("AttachShadow")
            Dim attachArgs(0) As Object
            attachArgs(0) = fieldValue
            fieldValue = attachMethod.Invoke(Nothing, attachArgs)
        End If
        Return CType(fieldValue,Global.System.Collections.Generic.List(Of TTParticipant))
    End Get
    Set
        m_privateObject.SetField("_ParentList", value)
    End Set
End Property

    ''' <summary>
    ''' Field access to the header the target stores, without going through any library method.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_Header")> _
    Public Property [_Header]() As TTParticipantHeader
    Get
        Return CType(m_privateObject.GetField("_Header"),TTParticipantHeader)
    End Get
    Set
        m_privateObject.SetField("_Header", value)
    End Set
End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_Question")> _
    Public Property [_Question]() As TTQuestion
    Get
        Return CType(m_privateObject.GetField("_Question"),TTQuestion)
    End Get
    Set
        m_privateObject.SetField("_Question", value)
    End Set
End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_names")> _
    Public Property [_names]() As Global.System.Collections.Generic.List(Of String)
    Get
        ' Same pattern as the other list fields: the stored List(Of String) comes back as the
        ' shared object, not a copy.
        Dim fieldValue As Object = m_privateObject.GetField("_names")
        Dim fieldType As Global.System.Type = GetType(Global.System.Collections.Generic.List(Of String))
        If fieldType.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
            Dim attachMethod As Global.System.Reflection.MethodInfo = fieldType.GetMethod("AttachShadow")
            Dim attachArgs(0) As Object
            attachArgs(0) = fieldValue
            fieldValue = attachMethod.Invoke(Nothing, attachArgs)
        End If
        Return CType(fieldValue,Global.System.Collections.Generic.List(Of String))
    End Get
    Set
        m_privateObject.SetField("_names", value)
    End Set
End Property

    ''' <summary>
    ''' A list of participant lists, returned as the same outer object. Both levels are therefore
    ''' shared with the target.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_participantList")> _
    Public Property [_participantList]() As Global.System.Collections.Generic.List(Of Global.System.Collections.Generic.List(Of TTParticipant))
    Get
        Dim fieldValue As Object = m_privateObject.GetField("_participantList")
        Dim fieldType As Global.System.Type = GetType(Global.System.Collections.Generic.List(Of Global.System.Collections.Generic.List(Of TTParticipant)))
        If fieldType.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
            Dim attachMethod As Global.System.Reflection.MethodInfo = fieldType.GetMethod("AttachShadow")
            Dim attachArgs(0) As Object
            attachArgs(0) = fieldValue
            fieldValue = attachMethod.Invoke(Nothing, attachArgs)
        End If
        Return CType(fieldValue,Global.System.Collections.Generic.List(Of Global.System.Collections.Generic.List(Of TTParticipant)))
    End Get
    Set
        m_privateObject.SetField("_participantList", value)
    End Set
End Property

    ''' <summary>
    ''' The getter does not wrap the elements. Each TTDemographicGroupOption inside can be wrapped
    ''' separately with TTDemographicGroupOption_Accessor.AttachShadow.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_groupOptions")> _
    Public Property [_groupOptions]() As Global.System.Collections.Generic.List(Of TTDemographicGroupOption)
    Get
        Dim fieldValue As Object = m_privateObject.GetField("_groupOptions")
        Dim fieldType As Global.System.Type = GetType(Global.System.Collections.Generic.List(Of TTDemographicGroupOption))
        If fieldType.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
            Dim attachMethod As Global.System.Reflection.MethodInfo = fieldType.GetMethod("AttachShadow")
            Dim attachArgs(0) As Object
            attachArgs(0) = fieldValue
            fieldValue = attachMethod.Invoke(Nothing, attachArgs)
        End If
        Return CType(fieldValue,Global.System.Collections.Generic.List(Of TTDemographicGroupOption))
    End Get
    Set
        m_privateObject.SetField("_groupOptions", value)
    End Set
End Property

    ''' <summary>
    ''' Read through GetField rather than get_DemographicType, so it shows the stored value, not
    ''' what the property getter returns.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_DemographicType")> _
    Public Property [_DemographicType]() As TTDemographic.TTDemographicType
    Get
        Return CType(m_privateObject.GetField("_DemographicType"),TTDemographic.TTDemographicType)
    End Get
    Set
        m_privateObject.SetField("_DemographicType", value)
    End Set
End Property

    ''' <summary>
    ''' Setting this field skips set_DisplayName, so any code in that setter does not run.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_displayName")> _
    Public Property [_displayName]() As String
    Get
        Return CType(m_privateObject.GetField("_displayName"),String)
    End Get
    Set
        m_privateObject.SetField("_displayName", value)
    End Set
End Property

End Class
