' Exposes the private state of a session object to test code by reaching into its fields by name
' instead of through its public API. Each instance property forwards to the base class's
' PrivateObject, which reads or writes the named field on the wrapped session. Each Shared
' property does the same through the class's PrivateType for static fields. Nested shadow classes
' wrap the session's private nested comparers and delegates, each bound to its own nested type.
' Their methods pack parameter types and values into parallel arrays and call the real member by
' name.
Option Strict Off
Option Explicit On

Imports System.Reflection
Imports Lorvonia.TTSessionLibrary.TTEvents

Partial Public Class TTSession_Accessor
    Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
    Implements ITTQuestionList_Accessor

    ''' <summary>
    ''' Each shadow property forwards to the private field whose name is in the string, so the
    ''' string must match the session's field name exactly. A renamed field is not caught when
    ''' compiling and only fails when the property is used.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_groups")> _
    Public Property _groups() As System.Collections.Generic.List(Of TTQuestionGroup)
        Get
            ' The field comes back as Object and CType converts it to the declared list type. If
            ' the real field has a different type, the cast throws InvalidCastException here.
            Return CType(m_privateObject.GetField("_groups"), System.Collections.Generic.List(Of TTQuestionGroup))
        End Get
        Set(value As System.Collections.Generic.List(Of TTQuestionGroup))
            ' Replaces the session's field with the list the test passes, including Nothing, with
            ' no copy or check. After this the session works on the caller's list.
            m_privateObject.SetField("_groups", value)
        End Set
    End Property

    ''' <summary>
    ''' The shadowed field is keyed by String and kept in key order. A SortedList throws
    ''' ArgumentException when Add is given a key it already holds.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_responders")> _
    Public Property _responders() As System.Collections.Generic.SortedList(Of String, TTResponder)
        Get
            Return CType(m_privateObject.GetField("_responders"), System.Collections.Generic.SortedList(Of String, TTResponder))
        End Get
        Set(value As System.Collections.Generic.SortedList(Of String, TTResponder))
            m_privateObject.SetField("_responders", value)
        End Set
    End Property

    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_unassignedAnonymousResponders")> _
    Public Property _unassignedAnonymousResponders() As System.Collections.Generic.List(Of TTResponder)
        Get
            ' Same read-through pattern as _groups. The value is whatever the session currently
            ' stores, so tests see its state as of this call.
            Return CType(m_privateObject.GetField("_unassignedAnonymousResponders"), System.Collections.Generic.List(Of TTResponder))
        End Get
        Set(value As System.Collections.Generic.List(Of TTResponder))
            m_privateObject.SetField("_unassignedAnonymousResponders", value)
        End Set
    End Property

    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_attendance")> _
    Public Property _attendance() As System.Collections.Generic.List(Of TTAttendance)
        Get
            Return CType(m_privateObject.GetField("_attendance"), System.Collections.Generic.List(Of TTAttendance))
        End Get
        Set(value As System.Collections.Generic.List(Of TTAttendance))
            m_privateObject.SetField("_attendance", value)
        End Set
    End Property

    ''' <summary>
    ''' The session keeps TTVersion objects in two fields, this list and the keyed _versions below.
    ''' Each setter writes only its own field, so a test that replaces one must keep the other
    ''' consistent itself.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_versionList")> _
    Public Property _versionList() As System.Collections.Generic.List(Of TTVersion)
        Get
            Return CType(m_privateObject.GetField("_versionList"), System.Collections.Generic.List(Of TTVersion))
        End Get
        Set(value As System.Collections.Generic.List(Of TTVersion))
            m_privateObject.SetField("_versionList", value)
        End Set
    End Property

    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_versions")> _
    Public Property _versions() As System.Collections.Generic.SortedList(Of String, TTVersion)
        Get
            ' Reading this property does not consult _versionList. Each shadow property touches
            ' exactly one field.
            Return CType(m_privateObject.GetField("_versions"), System.Collections.Generic.SortedList(Of String, TTVersion))
        End Get
        Set(value As System.Collections.Generic.SortedList(Of String, TTVersion))
            m_privateObject.SetField("_versions", value)
        End Set
    End Property

    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_userFeedBack")> _
    Public Property _userFeedBack() As System.Collections.Generic.List(Of TTMessage)
        Get
            Return CType(m_privateObject.GetField("_userFeedBack"), System.Collections.Generic.List(Of TTMessage))
        End Get
        Set(value As System.Collections.Generic.List(Of TTMessage))
            m_privateObject.SetField("_userFeedBack", value)
        End Set
    End Property

    ''' <summary>
    ''' _narratives and _narrativesLookup pair up like _versionList and _versions. Setting one
    ''' through the shadow leaves the other as it was.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_narratives")> _
    Public Property _narratives() As System.Collections.Generic.List(Of TTNarrative)
        Get
            Return CType(m_privateObject.GetField("_narratives"), System.Collections.Generic.List(Of TTNarrative))
        End Get
        Set(value As System.Collections.Generic.List(Of TTNarrative))
            m_privateObject.SetField("_narratives", value)
        End Set
    End Property

    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_narrativesLookup")> _
    Public Property _narrativesLookup() As System.Collections.Generic.SortedList(Of String, TTNarrative)
        Get
            ' Lookups are by String key in sorted order. The values are the same type as in
            ' _narratives, but nothing here ties the two fields together.
            Return CType(m_privateObject.GetField("_narrativesLookup"), System.Collections.Generic.SortedList(Of String, TTNarrative))
        End Get
        Set(value As System.Collections.Generic.SortedList(Of String, TTNarrative))
            m_privateObject.SetField("_narrativesLookup", value)
        End Set
    End Property

    ''' <summary>
    ''' GetField returns a boxed Integer and CType unboxes it. The setter writes the given value
    ''' unchecked, so a negative count reaches the session as is.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_activeSeatCount")> _
    Public Property _activeSeatCount() As Integer
        Get
            Return CType(m_privateObject.GetField("_activeSeatCount"), Integer)
        End Get
        Set(value As Integer)
            m_privateObject.SetField("_activeSeatCount", value)
        End Set
    End Property

    ''' <summary>
    ''' This is a separate field from _activeSeatCount. Setting one through the shadow does not
    ''' change the other.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_runtimeSeatCount")> _
    Public Property _runtimeSeatCount() As Integer
        Get
            Return CType(m_privateObject.GetField("_runtimeSeatCount"), Integer)
        End Get
        Set(value As Integer)
            m_privateObject.SetField("_runtimeSeatCount", value)
        End Set
    End Property

    ''' <summary>
    ''' There is no setter, so tests can read this field but cannot replace it through the shadow.
    ''' It is still reached with GetField, so on the session it is a field despite its unprefixed
    ''' name.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TTSessionEvents")> _
    Public ReadOnly Property TTSessionEvents() As System.Collections.Generic.List(Of Lorvonia.TTSessionLibrary.TTEvents.TTSessionEvent)
        Get
            Return CType(m_privateObject.GetField("TTSessionEvents"), System.Collections.Generic.List(Of Lorvonia.TTSessionLibrary.TTEvents.TTSessionEvent))
        End Get
    End Property

    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TTParticipantEvents")> _
    Public ReadOnly Property TTParticipantEvents() As System.Collections.Generic.List(Of Lorvonia.TTSessionLibrary.TTEvents.TTParticipantEvent)
        Get
            ' Same read-only pattern as TTSessionEvents, for the participant event list.
            Return CType(m_privateObject.GetField("TTParticipantEvents"), System.Collections.Generic.List(Of Lorvonia.TTSessionLibrary.TTEvents.TTParticipantEvent))
        End Get
    End Property

    ''' <summary>
    ''' The key is Integer, so entries sort numerically. For example, keys 10 and 2 enumerate as 2
    ''' then 10, where String keys would give "10" before "2".
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_InstructorLicenses")> _
    Public Property _InstructorLicenses() As System.Collections.Generic.SortedList(Of Integer, TTParticipant)
        Get
            Return CType(m_privateObject.GetField("_InstructorLicenses"), System.Collections.Generic.SortedList(Of Integer, TTParticipant))
        End Get
        Set(value As System.Collections.Generic.SortedList(Of Integer, TTParticipant))
            m_privateObject.SetField("_InstructorLicenses", value)
        End Set
    End Property

    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_isDirty")> _
    Public Property _isDirty() As Boolean
        Get
            ' CType to Boolean unboxes the stored flag. The setter lets a test force the flag
            ' either way without going through the session's own methods.
            Return CType(m_privateObject.GetField("_isDirty"), Boolean)
        End Get
        Set(value As Boolean)
            m_privateObject.SetField("_isDirty", value)
        End Set
    End Property

    ''' <summary>
    ''' Static fields have no instance, so this goes through the PrivateType rather than the
    ''' PrivateObject. A value set here stays in place for every session in the process until
    ''' something resets it, including in later tests.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("XMLVersion")> _
    Public Shared Property XMLVersion() As String
        Get
            Return CType(m_privateType.GetStaticField("XMLVersion"), String)
        End Get
        Set(value As String)
            m_privateType.SetStaticField("XMLVersion", value)
        End Set
    End Property

    ''' <summary>
    ''' This is a Shared flag like XMLVersion, so a test that sets it should restore it, or later
    ''' tests run with the changed value.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AlwaysIgnoreResultRestrictions")> _
    Public Shared Property AlwaysIgnoreResultRestrictions() As Boolean
        Get
            Return CType(m_privateType.GetStaticField("AlwaysIgnoreResultRestrictions"), Boolean)
        End Get
        Set(value As Boolean)
            m_privateType.SetStaticField("AlwaysIgnoreResultRestrictions", value)
        End Set
    End Property

    ''' <summary>
    ''' The property name keeps the session's spelling, because the string passed to GetStaticField
    ''' must match the real field name.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DESCRIPTION_SEPERATOR")> _
    Public Shared ReadOnly Property DESCRIPTION_SEPERATOR() As String
        Get
            Return CType(m_privateType.GetStaticField("DESCRIPTION_SEPERATOR"), String)
        End Get
    End Property

    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSession+ParticipantScoreComparer")> _
    Public Class ParticipantScoreComparer
        Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
        Implements System.Collections.Generic.IComparer(Of TTParticipant)

        ''' <summary>
        ''' The nested shadow declares its own Shared PrivateType, so static lookups and
        ''' AttachShadow resolve against the nested comparer type instead of the outer session type.
        ''' </summary>
        Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

        ''' <summary>
        ''' Runs once, before the class is first used. It locates the nested type by assembly
        ''' display name and the full name with '+' between outer and nested class. If the type
        ''' cannot be found, this initializer fails and every later use of the class throws
        ''' TypeInitializationException.
        ''' </summary>
        Shared Sub New()
            m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSession+ParticipantScoreComparer")
        End Sub

        ''' <summary>
        ''' Takes a PrivateObject already bound to a real comparer instance. AttachShadow below
        ''' builds one from a plain object.
        ''' </summary>
        Public Sub New(ByVal o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
            MyBase.New(o)
        End Sub

        ''' <summary>
        ''' Shadows hides the base member of the same name, so callers using this class get the
        ''' nested comparer's PrivateType.
        ''' </summary>
        Public Shared Shadows ReadOnly Property ShadowedType() As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        ''' <summary>
        ''' Wraps an existing comparer object, pairing it with this class's PrivateType so member
        ''' lookups target the nested type.
        ''' </summary>
        Public Shared Shadows Function AttachShadow(ByVal o As Object) As ParticipantScoreComparer
            Return New ParticipantScoreComparer(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
        End Function

        ''' <summary>
        ''' The suffix after @ in each shadowing name matches the member's parameter count:
        ''' Compare@2 takes two participants.
        ''' </summary>
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Compare@2")> _
        Public Function Compare(ByVal x As TTParticipant, ByVal y As TTParticipant) As Integer Implements System.Collections.Generic.IComparer(Of TTParticipant).Compare
            ' A VB array bound is the upper index, so (1) gives two slots, indices 0 and 1, one
            ' per parameter.
            Dim arguments(1) As System.Type
            Dim paramvalues(1) As Object
            ' Declared types travel alongside the values so Invoke can pick the overload by
            ' signature. This still works when x or y is Nothing and its type cannot be read from
            ' the value.
            arguments(0) = GetType(TTParticipant)
            paramvalues(0) = x
            arguments(1) = GetType(TTParticipant)
            paramvalues(1) = y
            ' The real comparer's Integer result is unboxed and returned unchanged. Under
            ' IComparer a negative value means x sorts before y, zero means equal, and positive
            ' means after.
            Return CType(m_privateObject.Invoke("Compare", CType(arguments, System.Type()), CType(paramvalues, Object())), Integer)
        End Function

    End Class

    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSession+TeamScoreComparer")> _
    Public Class TeamScoreComparer
        Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
        Implements System.Collections.Generic.IComparer(Of TTTeam)

        ''' <summary>
        ''' Like ParticipantScoreComparer, this keeps a PrivateType of its own for the nested team
        ''' comparer type.
        ''' </summary>
        Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

        Shared Sub New()
            ' Same one-time type lookup as above, here for the nested team comparer.
            m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSession+TeamScoreComparer")
        End Sub

        Public Sub New(ByVal o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
            MyBase.New(o)
        End Sub

        Public Shared Shadows ReadOnly Property ShadowedType() As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        Public Shared Shadows Function AttachShadow(ByVal o As Object) As TeamScoreComparer
            ' Wraps an existing team comparer instance so its private Compare and field can be
            ' reached.
            Return New TeamScoreComparer(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
        End Function

        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Compare@2")> _
        Public Function Compare(ByVal x As TTTeam, ByVal y As TTTeam) As Integer Implements System.Collections.Generic.IComparer(Of TTTeam).Compare
            ' Two slots for the two TTTeam parameters, matching Compare@2.
            Dim arguments(1) As System.Type
            Dim paramvalues(1) As Object
            arguments(0) = GetType(TTTeam)
            paramvalues(0) = x
            arguments(1) = GetType(TTTeam)
            paramvalues(1) = y
            ' Dispatches by name and the parameter types above to the wrapped comparer's Compare
            ' and returns its result.
            Return CType(m_privateObject.Invoke("Compare", CType(arguments, System.Type()), CType(paramvalues, Object())), Integer)
        End Function

        ''' <summary>
        ''' This field belongs to the wrapped comparer instance, not to the session. Two comparer
        ''' objects can hold different values, and setting it through one shadow affects only the
        ''' object that shadow wraps.
        ''' </summary>
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_includeNonResponders")> _
        Public Property _includeNonResponders() As Boolean
            Get
                Return CType(m_privateObject.GetField("_includeNonResponders"), Boolean)
            End Get
            Set(value As Boolean)
                m_privateObject.SetField("_includeNonResponders", value)
            End Set
        End Property
    End Class


    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSession+MergeProgressEventHandler")> _
    Public Class MergeProgressEventHandler
        Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow

        ''' <summary>
        ''' Each delegate shadow below also keeps its own PrivateType, bound to the nested delegate
        ''' type.
        ''' </summary>
        Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

        Shared Sub New()
            ' The type name uses '+' because the delegate type is declared inside the session
            ' class.
            m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSession+MergeProgressEventHandler")
        End Sub

        Public Sub New(ByVal o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
            MyBase.New(o)
        End Sub

        Public Shared Shadows ReadOnly Property ShadowedType() As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        Public Shared Shadows Function AttachShadow(ByVal o As Object) As MergeProgressEventHandler
            ' Wraps an existing delegate instance, so a test can call it through Invoke or the
            ' Begin/End pair.
            Return New MergeProgressEventHandler(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
        End Function

        ''' <summary>
        ''' A delegate's BeginInvoke takes its own parameters plus a callback and a state object.
        ''' This delegate has none of its own, so BeginInvoke takes two arguments.
        ''' </summary>
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BeginInvoke@2")> _
        Public Overridable Function BeginInvoke(ByVal DelegateCallback As System.AsyncCallback, ByVal DelegateAsyncState As Object) As System.IAsyncResult
            Dim arguments(1) As System.Type
            Dim paramvalues(1) As Object
            arguments(0) = GetType(System.AsyncCallback)
            paramvalues(0) = DelegateCallback
            arguments(1) = GetType(Object)
            ' When the caller passes a shadow as the state, its Target, the wrapped real object,
            ' is passed instead. The delegate then receives the real object rather than the
            ' shadow, while Nothing and ordinary objects pass through unchanged.
            If DelegateAsyncState IsNot Nothing AndAlso TypeOf DelegateAsyncState Is Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow Then
                paramvalues(1) = CType(DelegateAsyncState, Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow).Target
            Else
                paramvalues(1) = DelegateAsyncState
            End If
            ' The returned IAsyncResult is what EndInvoke below expects. That pairing finishes the
            ' asynchronous call.
            Return CType(m_privateObject.Invoke("BeginInvoke", CType(arguments, System.Type()), CType(paramvalues, Object())), System.IAsyncResult)
        End Function

        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EndInvoke@1")> _
        Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As System.IAsyncResult)
            ' A bound of (0) gives exactly one slot, for the single IAsyncResult parameter.
            Dim arguments(0) As System.Type
            Dim paramvalues(0) As Object
            arguments(0) = GetType(System.IAsyncResult)
            paramvalues(0) = DelegateAsyncResult
            m_privateObject.Invoke("EndInvoke", CType(arguments, System.Type()), CType(paramvalues, Object()))
        End Sub

        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Invoke@0")> _
        Public Overridable Sub Invoke()
            ' A bound of (-1) gives empty arrays, so Invoke is looked up as the parameterless
            ' overload, matching Invoke@0.
            Dim arguments(-1) As System.Type
            Dim paramvalues(-1) As Object
            m_privateObject.Invoke("Invoke", CType(arguments, System.Type()), CType(paramvalues, Object()))
        End Sub

    End Class


    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSession+ApplyInstructorLicenseEventHandler")> _
    Public Class ApplyInstructorLicenseEventHandler
        Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow

        Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

        Shared Sub New()
            ' Locates the nested delegate type that takes a session argument. If the lookup fails,
            ' this class is unusable for the rest of the process.
            m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSession+ApplyInstructorLicenseEventHandler")
        End Sub

        Public Sub New(ByVal o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
            MyBase.New(o)
        End Sub

        Public Shared Shadows ReadOnly Property ShadowedType() As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        Public Shared Shadows Function AttachShadow(ByVal o As Object) As ApplyInstructorLicenseEventHandler
            Return New ApplyInstructorLicenseEventHandler(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
        End Function

        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BeginInvoke@3")> _
        Public Overridable Function BeginInvoke(ByVal session As Global.Lorvonia.TTSessionLibrary.TTSession, ByVal DelegateCallback As System.AsyncCallback, ByVal DelegateAsyncState As Object) As System.IAsyncResult
            Dim arguments(2) As System.Type
            Dim paramvalues(2) As Object
            ' The session argument sits at index 0, ahead of callback and state, following the
            ' delegate BeginInvoke order.
            arguments(0) = GetType(Global.Lorvonia.TTSessionLibrary.TTSession)
            paramvalues(0) = session
            arguments(1) = GetType(System.AsyncCallback)
            paramvalues(1) = DelegateCallback
            arguments(2) = GetType(Object)
            ' State is unwrapped as in the other BeginInvoke methods, but at index 2 because the
            ' session occupies index 0.
            If DelegateAsyncState IsNot Nothing AndAlso TypeOf DelegateAsyncState Is Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow Then
                paramvalues(2) = CType(DelegateAsyncState, Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow).Target
            Else
                paramvalues(2) = DelegateAsyncState
            End If
            Return CType(m_privateObject.Invoke("BeginInvoke", CType(arguments, System.Type()), CType(paramvalues, Object())), System.IAsyncResult)
        End Function

        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EndInvoke@1")> _
        Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As System.IAsyncResult)
            Dim arguments(0) As System.Type
            Dim paramvalues(0) As Object
            arguments(0) = GetType(System.IAsyncResult)
            paramvalues(0) = DelegateAsyncResult
            m_privateObject.Invoke("EndInvoke", CType(arguments, System.Type()), CType(paramvalues, Object()))
        End Sub

        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Invoke@1")> _
        Public Overridable Sub Invoke(ByVal session As Global.Lorvonia.TTSessionLibrary.TTSession)
            Dim arguments(0) As System.Type
            Dim paramvalues(0) As Object
            arguments(0) = GetType(Global.Lorvonia.TTSessionLibrary.TTSession)
            paramvalues(0) = session
            m_privateObject.Invoke("Invoke", CType(arguments, System.Type()), CType(paramvalues, Object()))
        End Sub

    End Class


    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSession+SessionLoadedEventHandler")> _
    Public Class SessionLoadedEventHandler
        Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow

        Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

        Shared Sub New()
            ' Same one-time lookup, for the nested session-loaded delegate type, which takes no
            ' parameters.
            m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSession+SessionLoadedEventHandler")
        End Sub

        Public Sub New(ByVal o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
            MyBase.New(o)
        End Sub

        Public Shared Shadows ReadOnly Property ShadowedType() As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        Public Shared Shadows Function AttachShadow(ByVal o As Object) As SessionLoadedEventHandler
            Return New SessionLoadedEventHandler(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
        End Function

        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BeginInvoke@2")> _
        Public Overridable Function BeginInvoke(ByVal DelegateCallback As System.AsyncCallback, ByVal DelegateAsyncState As Object) As System.IAsyncResult
            Dim arguments(1) As System.Type
            Dim paramvalues(1) As Object
            arguments(0) = GetType(System.AsyncCallback)
            paramvalues(0) = DelegateCallback
            arguments(1) = GetType(Object)
            ' A shadow passed as state is replaced by its Target, so the real delegate never sees
            ' the shadow wrapper.
            If DelegateAsyncState IsNot Nothing AndAlso TypeOf DelegateAsyncState Is Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow Then
                paramvalues(1) = CType(DelegateAsyncState, Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow).Target
            Else
                paramvalues(1) = DelegateAsyncState
            End If
            Return CType(m_privateObject.Invoke("BeginInvoke", CType(arguments, System.Type()), CType(paramvalues, Object())), System.IAsyncResult)
        End Function

        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EndInvoke@1")> _
        Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As System.IAsyncResult)
            Dim arguments(0) As System.Type
            Dim paramvalues(0) As Object
            arguments(0) = GetType(System.IAsyncResult)
            paramvalues(0) = DelegateAsyncResult
            ' Passing an IAsyncResult that did not come from this delegate's BeginInvoke is not
            ' handled here. The call goes straight to the real EndInvoke.
            m_privateObject.Invoke("EndInvoke", CType(arguments, System.Type()), CType(paramvalues, Object()))
        End Sub

        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Invoke@0")> _
        Public Overridable Sub Invoke()
            ' Empty type and value arrays select the parameterless Invoke.
            Dim arguments(-1) As System.Type
            Dim paramvalues(-1) As Object
            m_privateObject.Invoke("Invoke", CType(arguments, System.Type()), CType(paramvalues, Object()))
        End Sub

    End Class


    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSession+QuestionAddedEventHandler")> _
    Public Class QuestionAddedEventHandler
        Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow

        Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

        Shared Sub New()
            ' Locates the nested question-added delegate type, whose single parameter is a
            ' TTQuestion.
            m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSession+QuestionAddedEventHandler")
        End Sub

        Public Sub New(ByVal o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
            MyBase.New(o)
        End Sub

        Public Shared Shadows ReadOnly Property ShadowedType() As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        Public Shared Shadows Function AttachShadow(ByVal o As Object) As QuestionAddedEventHandler
            Return New QuestionAddedEventHandler(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
        End Function

        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BeginInvoke@3")> _
        Public Overridable Function BeginInvoke(ByVal oQuestion As Global.Lorvonia.TTSessionLibrary.TTQuestion, ByVal DelegateCallback As System.AsyncCallback, ByVal DelegateAsyncState As Object) As System.IAsyncResult
            Dim arguments(2) As System.Type
            Dim paramvalues(2) As Object
            ' The declared type TTQuestion is given explicitly, so an oQuestion of Nothing still
            ' resolves the right overload.
            arguments(0) = GetType(Global.Lorvonia.TTSessionLibrary.TTQuestion)
            paramvalues(0) = oQuestion
            arguments(1) = GetType(System.AsyncCallback)
            paramvalues(1) = DelegateCallback
            arguments(2) = GetType(Object)
            ' Only shadows are unwrapped. Any other state object, or Nothing, is forwarded as
            ' given.
            If DelegateAsyncState IsNot Nothing AndAlso TypeOf DelegateAsyncState Is Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow Then
                paramvalues(2) = CType(DelegateAsyncState, Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow).Target
            Else
                paramvalues(2) = DelegateAsyncState
            End If
            Return CType(m_privateObject.Invoke("BeginInvoke", CType(arguments, System.Type()), CType(paramvalues, Object())), System.IAsyncResult)
        End Function

        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EndInvoke@1")> _
        Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As System.IAsyncResult)
            Dim arguments(0) As System.Type
            Dim paramvalues(0) As Object
            arguments(0) = GetType(System.IAsyncResult)
            paramvalues(0) = DelegateAsyncResult
            m_privateObject.Invoke("EndInvoke", CType(arguments, System.Type()), CType(paramvalues, Object()))
        End Sub

        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Invoke@1")> _
        Public Overridable Sub Invoke(ByVal oQuestion As Global.Lorvonia.TTSessionLibrary.TTQuestion)
            Dim arguments(0) As System.Type
            Dim paramvalues(0) As Object
            arguments(0) = GetType(Global.Lorvonia.TTSessionLibrary.TTQuestion)
            paramvalues(0) = oQuestion
            m_privateObject.Invoke("Invoke", CType(arguments, System.Type()), CType(paramvalues, Object()))
        End Sub

    End Class


    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSession+QuestionRemovedEventHandler")> _
    Partial Public Class QuestionRemovedEventHandler
        Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow

        ''' <summary>
        ''' The question-removed delegate shadow keeps its own PrivateType like the other nested
        ''' shadows.
        ''' </summary>
        Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

        Shared Sub New()
            ' The nested type name again uses '+' between the outer session class and the
            ' delegate.
            m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSession+QuestionRemovedEventHandler")
        End Sub

        Public Sub New(ByVal o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
            MyBase.New(o)
        End Sub

        Public Shared Shadows ReadOnly Property ShadowedType() As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        Public Shared Shadows Function AttachShadow(ByVal o As Object) As QuestionRemovedEventHandler
            ' Wraps an existing question-removed delegate so tests can start it asynchronously
            ' through BeginInvoke.
            Return New QuestionRemovedEventHandler(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
        End Function

        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BeginInvoke@3")> _
        Public Overridable Function BeginInvoke(ByVal question As Global.Lorvonia.TTSessionLibrary.TTQuestion, ByVal DelegateCallback As System.AsyncCallback, ByVal DelegateAsyncState As Object) As System.IAsyncResult
            Dim arguments(2) As System.Type
            Dim paramvalues(2) As Object
            ' The type array fixes the first parameter as TTQuestion, so a question of Nothing is
            ' still dispatched correctly.
            arguments(0) = GetType(Global.Lorvonia.TTSessionLibrary.TTQuestion)
            paramvalues(0) = question
            arguments(1) = GetType(System.AsyncCallback)
            paramvalues(1) = DelegateCallback
            arguments(2) = GetType(Object)
            ' The state unwrapping matches the other delegate shadows, here at index 2 after the
            ' question and callback.
            If DelegateAsyncState IsNot Nothing AndAlso TypeOf DelegateAsyncState Is Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow Then
                paramvalues(2) = CType(DelegateAsyncState, Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow).Target
            Else
                paramvalues(2) = DelegateAsyncState
            End If
            ' Returns the IAsyncResult from the real delegate. Completing the call requires
            ' passing it to the delegate's EndInvoke.
            Return CType(m_privateObject.Invoke("BeginInvoke", CType(arguments, System.Type()), CType(paramvalues, Object())), System.IAsyncResult)
        End Function

    End Class


End Class
