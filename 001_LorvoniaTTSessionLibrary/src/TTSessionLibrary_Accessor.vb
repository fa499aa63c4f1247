' Gives unit tests access to the non-public members of the session library's responder and
' essay-question types by forwarding each call through the MSTest reflection helpers PrivateObject
' and PrivateType. Each accessor class holds a PrivateObject around one real target instance, plus
' a shared PrivateType built once per class from an assembly-qualified type name. Instance members
' go through PrivateObject.Invoke, GetField or SetField, and static members go through the shared
' PrivateType. A test gets an accessor by passing an existing object to AttachShadow, then reads
' or writes that object's state as if the members were public. Fields whose types are private
' nested types are wrapped in nested accessors when read and unwrapped to the real object when
' written.
Option Strict On
Option Explicit On

''' <summary>
''' ShadowingAttribute names the full target type. BaseShadow keeps the PrivateObject given to the
''' constructor as m_privateObject, and every instance member below uses it to reach the real
''' responder.
''' </summary>
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTResponder")> _
Public Class TTResponder_Accessor
    Inherits Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow

    ''' <summary>
    ''' Each accessor class declares its own shared m_privateType, hiding any inherited one, so each
    ''' class's static members and AttachShadow bind to that class's own target type.
    ''' </summary>
    Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
    Shared Sub New()
        ' Runs once, before the class is first used, so all accessor instances share one type
        ' handle. If the named type cannot be resolved, the exception surfaces as a
        ' TypeInitializationException the first time the class is touched.
        m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTResponder")
    End Sub

    ''' <summary>
    ''' Takes a PrivateObject that is already bound to a target. Tests normally reach this through
    ''' AttachShadow rather than building the PrivateObject themselves.
    ''' </summary>
    Public Sub New(ByVal o As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
        MyBase.New(o)
    End Sub

    ''' <summary>
    ''' Exposes the shared PrivateType so a test can read or set static members of the real type
    ''' directly, without needing an instance.
    ''' </summary>
    Public Shared ReadOnly Property ShadowedType() As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        Get
            Return m_privateType
        End Get
    End Property

    ''' <summary>
    ''' Pairs the given responder with the shared type, so every later read and write through the
    ''' returned accessor acts on that same instance.
    ''' </summary>
    Public Shared Function AttachShadow(ByVal o As Object) As TTResponder_Accessor
        Return New TTResponder_Accessor(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
    End Function

    ''' <summary>
    ''' This is one of two Default overloads with the same member name. accessor(poll) resolves here
    ''' and accessor("id") resolves to the String overload below, chosen by the static type of the
    ''' argument.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AttendanceOffset")> _
    Default Public Shadows Property AttendanceOffset(ByVal AttendancePoll As TTAttendance) As Long
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_AttendanceOffset@1")> _
        Get
            Dim args(0) As Object
            Dim paramTypes(0) As Global.System.Type
            ' The paramTypes array, not the runtime type in args, is what Invoke uses to choose
            ' between the TTAttendance and String overloads of get_AttendanceOffset. It must match
            ' the target's declared signature exactly.
            paramTypes(0) = GetType(TTAttendance)
            args(0) = AttendancePoll
            ' Invoke returns Object, and CType unboxes it to Long. Under VB conversion rules a
            ' Nothing result would come back as 0 rather than throwing.
            Return CType(Me.m_privateObject.Invoke("get_AttendanceOffset", paramTypes, args), Long)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_AttendanceOffset@2")> _
        Set(ByVal value As Long)
            ' A setter with parameters takes the index first and the value last. For example,
            ' accessor(poll) = 5 becomes set_AttendanceOffset(poll, 5L), which is why the arrays
            ' have two slots in that order.
            Dim args(1) As Object
            Dim paramTypes(1) As Global.System.Type
            paramTypes(0) = GetType(TTAttendance)
            paramTypes(1) = GetType(Long)
            args(0) = AttendancePoll
            args(1) = value
            Me.m_privateObject.Invoke("set_AttendanceOffset", paramTypes, args)
        End Set
    End Property

    ''' <summary>
    ''' Same getter and setter names as the poll-keyed overload. The only difference is
    ''' paramTypes(0) = String, which routes the call to the id-keyed version on the target.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AttendanceOffset")> _
    Default Public Shadows Property AttendanceOffset(ByVal AttendanceId As String) As Long
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_AttendanceOffset@1")> _
        Get
            Dim args(0) As Object
            Dim paramTypes(0) As Global.System.Type
            paramTypes(0) = GetType(String)
            args(0) = AttendanceId
            Return CType(Me.m_privateObject.Invoke("get_AttendanceOffset", paramTypes, args), Long)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_AttendanceOffset@2")> _
        Set(ByVal value As Long)
            Dim args(1) As Object
            Dim paramTypes(1) As Global.System.Type
            paramTypes(0) = GetType(String)
            paramTypes(1) = GetType(Long)
            args(0) = AttendanceId
            args(1) = value
            Me.m_privateObject.Invoke("set_AttendanceOffset", paramTypes, args)
        End Set
    End Property

    ''' <summary>
    ''' Indexed by poll like AttendanceOffset, but not Default, so tests must write Attended(poll)
    ''' explicitly.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Attended")> _
    Public Shadows Property Attended(ByVal AttendancePoll As TTAttendance) As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Attended@1")> _
        Get
            Dim args(0) As Object
            Dim paramTypes(0) As Global.System.Type
            paramTypes(0) = GetType(TTAttendance)
            args(0) = AttendancePoll
            Return CType(Me.m_privateObject.Invoke("get_Attended", paramTypes, args), Boolean)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_Attended@2")> _
        Set(ByVal value As Boolean)
            Dim args(1) As Object
            Dim paramTypes(1) As Global.System.Type
            paramTypes(0) = GetType(TTAttendance)
            paramTypes(1) = GetType(Boolean)
            args(0) = AttendancePoll
            args(1) = value
            Me.m_privateObject.Invoke("set_Attended", paramTypes, args)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CanReceiveMessages")> _
    Public Shadows ReadOnly Property CanReceiveMessages() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_CanReceiveMessages@0")> _
        Get
            ' Dim args(-1) makes a zero-length array in VB. Invoke needs empty arrays, not
            ' Nothing, to match a getter that takes no parameters.
            Dim args(-1) As Object
            Dim paramTypes(-1) As Global.System.Type
            Return CType(Me.m_privateObject.Invoke("get_CanReceiveMessages", paramTypes, args), Boolean)
        End Get
    End Property

    ''' <summary>
    ''' These name fields go through the target's get_ accessors, so any logic inside those getters
    ''' runs. Compare _userData further down, which reads the stored record's fields directly.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AnonymousID")> _
    Public ReadOnly Property AnonymousID() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_AnonymousID@0")> _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As Global.System.Type
            Return CType(Me.m_privateObject.Invoke("get_AnonymousID", paramTypes, args), String)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("FirstName")> _
    Public ReadOnly Property FirstName() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_FirstName@0")> _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As Global.System.Type
            Return CType(Me.m_privateObject.Invoke("get_FirstName", paramTypes, args), String)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LastName")> _
    Public ReadOnly Property LastName() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_LastName@0")> _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As Global.System.Type
            Return CType(Me.m_privateObject.Invoke("get_LastName", paramTypes, args), String)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("UserID")> _
    Public ReadOnly Property UserID() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_UserID@0")> _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As Global.System.Type
            Return CType(Me.m_privateObject.Invoke("get_UserID", paramTypes, args), String)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Email")> _
    Public ReadOnly Property Email() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Email@0")> _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As Global.System.Type
            Return CType(Me.m_privateObject.Invoke("get_Email", paramTypes, args), String)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("UpdateParticipantInfo@1")> _
    Public Shadows Sub UpdateParticipantInfo(<Global.System.Runtime.InteropServices.Optional()> ByVal ignoreMatching As Boolean)
        Dim args(0) As Object
        Dim paramTypes(0) As Global.System.Type
        ' The Boolean is always forwarded as an explicit argument, so Invoke matches the
        ' one-parameter signature even if the target gives it a default.
        paramTypes(0) = GetType(Boolean)
        args(0) = ignoreMatching
        Me.m_privateObject.Invoke("UpdateParticipantInfo", paramTypes, args)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddUserData@4")> _
    Public Shadows Sub AddUserData(ByVal newFirstName As String, ByVal newLastName As String, ByVal newUserData As String, ByVal newEmail As String)
        Dim args(3) As Object
        Dim paramTypes(3) As Global.System.Type
        ' All four parameters are String, so the type list cannot catch arguments passed in the
        ' wrong order. They reach the target in exactly the order given here.
        paramTypes(0) = GetType(String)
        paramTypes(1) = GetType(String)
        paramTypes(2) = GetType(String)
        paramTypes(3) = GetType(String)
        args(0) = newFirstName
        args(1) = newLastName
        args(2) = newUserData
        args(3) = newEmail
        Me.m_privateObject.Invoke("AddUserData", paramTypes, args)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Version")> _
    Public Shadows ReadOnly Property Version() As TTVersion
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Version@0")> _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As Global.System.Type
            ' The TTVersion is returned as the target gives it. Reading the _version field below
            ' shows what is actually stored, which makes it useful to check after SetVersion or
            ' ClearVersion.
            Return CType(Me.m_privateObject.Invoke("get_Version", paramTypes, args), TTVersion)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ClearVersion@0")> _
    Public Shadows Function ClearVersion() As Boolean
        Dim args(-1) As Object
        Dim paramTypes(-1) As Global.System.Type
        ' The Boolean result is passed back from the target method unchanged.
        Return CType(Me.m_privateObject.Invoke("ClearVersion", paramTypes, args), Boolean)
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SetVersion@1")> _
    Public Shadows Function SetVersion(ByVal newVersion As TTVersion) As Boolean
        Dim args(0) As Object
        Dim paramTypes(0) As Global.System.Type
        paramTypes(0) = GetType(TTVersion)
        args(0) = newVersion
        ' newVersion is handed to the target as it is; the accessor does no validation or
        ' conversion.
        Return CType(Me.m_privateObject.Invoke("SetVersion", paramTypes, args), Boolean)
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ClearResponses@0")> _
    Public Shadows Sub ClearResponses()
        Dim args(-1) As Object
        Dim paramTypes(-1) As Global.System.Type
        ' Only forwards the call. Afterwards a test can check ResponseCount or _responses to see
        ' the effect.
        Me.m_privateObject.Invoke("ClearResponses", paramTypes, args)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CurrentResponse")> _
    Public ReadOnly Property CurrentResponse() As TTResponse
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_CurrentResponse@0")> _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As Global.System.Type
            Return CType(Me.m_privateObject.Invoke("get_CurrentResponse", paramTypes, args), TTResponse)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Responses")> _
    Public ReadOnly Property Responses() As Global.System.Collections.Generic.IEnumerable(Of TTResponse)
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Responses@0")> _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As Global.System.Type
            ' The parameterless get_Responses and the Integer-keyed overload below share one name.
            ' Invoke tells them apart only by the length and types of paramTypes.
            Return CType(Me.m_privateObject.Invoke("get_Responses", paramTypes, args), Global.System.Collections.Generic.IEnumerable(Of TTResponse))
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Responses")> _
    Public ReadOnly Property Responses(ByVal key As Integer) As TTResponse
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Responses@1")> _
        Get
            Dim args(0) As Object
            Dim paramTypes(0) As Global.System.Type
            ' Pins the Integer overload of get_Responses. Without this entry the call would
            ' resolve to the parameterless getter above.
            paramTypes(0) = GetType(Integer)
            args(0) = key
            Return CType(Me.m_privateObject.Invoke("get_Responses", paramTypes, args), TTResponse)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ResponseByIndex")> _
    Public ReadOnly Property ResponseByIndex(ByVal index As Integer) As TTResponse
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ResponseByIndex@1")> _
        Get
            Dim args(0) As Object
            Dim paramTypes(0) As Global.System.Type
            paramTypes(0) = GetType(Integer)
            ' Forwards a position to get_ResponseByIndex. How out-of-range values are handled is
            ' decided entirely by the target getter.
            args(0) = index
            Return CType(Me.m_privateObject.Invoke("get_ResponseByIndex", paramTypes, args), TTResponse)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ResponseCount")> _
    Public ReadOnly Property ResponseCount() As Integer
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ResponseCount@0")> _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As Global.System.Type
            ' The count comes from the target's getter, not from the size of the _responses field,
            ' so any filtering the getter does is included.
            Return CType(Me.m_privateObject.Invoke("get_ResponseCount", paramTypes, args), Integer)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Participant")> _
    Public ReadOnly Property Participant() As TTParticipant
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Participant@0")> _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As Global.System.Type
            ' Unlike _userData, no AttachShadow is applied here. The value is the target's own
            ' TTParticipant object.
            Return CType(Me.m_privateObject.Invoke("get_Participant", paramTypes, args), TTParticipant)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DeviceID")> _
    Public Shadows Property DeviceID() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_DeviceID@0")> _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As Global.System.Type
            Return CType(Me.m_privateObject.Invoke("get_DeviceID", paramTypes, args), String)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_DeviceID@1")> _
        Set(ByVal value As String)
            Dim args(0) As Object
            Dim paramTypes(0) As Global.System.Type
            ' The setter's single parameter is the new value, so the array holds one String.
            paramTypes(0) = GetType(String)
            args(0) = value
            Me.m_privateObject.Invoke("set_DeviceID", paramTypes, args)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DeviceTestIndex")> _
    Public Shadows Property DeviceTestIndex() As Integer
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_DeviceTestIndex@0")> _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As Global.System.Type
            Return CType(Me.m_privateObject.Invoke("get_DeviceTestIndex", paramTypes, args), Integer)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_DeviceTestIndex@1")> _
        Set(ByVal value As Integer)
            Dim args(0) As Object
            Dim paramTypes(0) As Global.System.Type
            ' The new index goes straight to set_DeviceTestIndex; range rules, if any, belong to
            ' the target.
            paramTypes(0) = GetType(Integer)
            args(0) = value
            Me.m_privateObject.Invoke("set_DeviceTestIndex", paramTypes, args)
        End Set
    End Property

    ''' <summary>
    ''' Typed as the real enum TTResponder.TTTestState, not the nested accessor class of the same
    ''' name. That lets the values compare directly with the constants exposed by
    ''' TTTestState.Unknown, LoggedIn and the others.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TestState")> _
    Public Shadows Property TestState() As TTResponder.TTTestState
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_TestState@0")> _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As Global.System.Type
            Return CType(Me.m_privateObject.Invoke("get_TestState", paramTypes, args), TTResponder.TTTestState)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_TestState@1")> _
        Set(ByVal value As TTResponder.TTTestState)
            Dim args(0) As Object
            Dim paramTypes(0) As Global.System.Type
            ' The parameter type must be the real enum type; the nested accessor type would not
            ' match the target setter's signature.
            paramTypes(0) = GetType(TTResponder.TTTestState)
            args(0) = value
            Me.m_privateObject.Invoke("set_TestState", paramTypes, args)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_session")> _
    Public ReadOnly Property _session() As TTSession
        Get
            ' GetField reads the private field directly, skipping any property logic. There is no
            ' setter, so tests can inspect the session but not replace it through this accessor.
            Return CType(Me.m_privateObject.GetField("_session"), TTSession)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_version")> _
    Public Property _version() As TTVersion
        Get
            Return CType(Me.m_privateObject.GetField("_version"), TTVersion)
        End Get
        Set(ByVal value As TTVersion)
            ' Writing the field directly skips whatever checks SetVersion performs. This lets a
            ' test put the responder into a version state that SetVersion might not produce.
            Me.m_privateObject.SetField("_version", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_anonymousID")> _
    Public Property _anonymousID() As String
        Get
            Return CType(Me.m_privateObject.GetField("_anonymousID"), String)
        End Get
        Set(ByVal value As String)
            ' Lets a test fix the anonymous id to a known value instead of depending on how the
            ' target normally assigns it.
            Me.m_privateObject.SetField("_anonymousID", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_responses")> _
    Public Property _responses() As Global.System.Collections.Generic.SortedList(Of String, TTResponse)
        Get
            ' The list comes back by reference, so adding or removing entries on the returned
            ' SortedList changes the responder's own responses.
            Dim fieldValue As Object = Me.m_privateObject.GetField("_responses")
            Dim fieldType As Global.System.Type = GetType(Global.System.Collections.Generic.SortedList(Of String, TTResponse))
            If fieldType.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim attachMethod As Global.System.Reflection.MethodInfo = fieldType.GetMethod("AttachShadow")
                Dim attachArgs(0) As Object
                attachArgs(0) = fieldValue
                fieldValue = attachMethod.Invoke(Nothing, attachArgs)
            End If
            Return CType(fieldValue, Global.System.Collections.Generic.SortedList(Of String, TTResponse))
        End Get
        Set(ByVal value As Global.System.Collections.Generic.SortedList(Of String, TTResponse))
            ' Replaces the whole list object on the target. Earlier references obtained from the
            ' getter no longer point at the responder's list.
            Me.m_privateObject.SetField("_responses", value)
        End Set
    End Property

    ''' <summary>
    ''' TTUserData is a private nested type that test code cannot name. The getter wraps it in the
    ''' nested accessor, and the setter unwraps it again.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_userData")> _
    Public Property _userData() As TTResponder_Accessor.TTUserData
        Get
            Dim fieldValue As Object = Me.m_privateObject.GetField("_userData")
            ' Nothing is returned as Nothing. Any other value gets a fresh wrapper from
            ' AttachShadow, so two reads return two different accessor objects over the same
            ' record.
            Return If(fieldValue Is Nothing, CType(fieldValue, TTResponder_Accessor.TTUserData), TTResponder_Accessor.TTUserData.AttachShadow(fieldValue))
        End Get
        Set(ByVal value As TTResponder_Accessor.TTUserData)
            ' The field holds the real TTUserData, so an accessor passed in is replaced by its
            ' Target before storing. A value that is not a shadow is stored as it is.
            Dim target As Object = value
            If value IsNot Nothing Then
                Dim shadow As Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow = TryCast(target, Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)
                If shadow IsNot Nothing Then
                    target = shadow.Target
                End If
            End If
            Me.m_privateObject.SetField("_userData", target)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_attendance")> _
    Public Property _attendance() As Global.System.Collections.Generic.SortedList(Of String, Long)
        Get
            ' Like _responses, this returns the target's own list object, so edits to the returned
            ' map show up in the responder at once.
            Dim fieldValue As Object = Me.m_privateObject.GetField("_attendance")
            Dim fieldType As Global.System.Type = GetType(Global.System.Collections.Generic.SortedList(Of String, Long))
            If fieldType.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim attachMethod As Global.System.Reflection.MethodInfo = fieldType.GetMethod("AttachShadow")
                Dim attachArgs(0) As Object
                attachArgs(0) = fieldValue
                fieldValue = attachMethod.Invoke(Nothing, attachArgs)
            End If
            Return CType(fieldValue, Global.System.Collections.Generic.SortedList(Of String, Long))
        End Get
        Set(ByVal value As Global.System.Collections.Generic.SortedList(Of String, Long))
            ' Replaces the responder's whole attendance map with the supplied instance.
            Me.m_privateObject.SetField("_attendance", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_anonymousIndex")> _
    Public Shared Property _anonymousIndex() As Integer
        Get
            ' This is a static field, so its value is shared by every responder in the test
            ' process. A test that changes it through the setter affects later tests unless it
            ' restores the old value.
            Return CType(m_privateType.GetStaticField("_anonymousIndex"), Integer)
        End Get
        Set(ByVal value As Integer)
            m_privateType.SetStaticField("_anonymousIndex", value)
        End Set
    End Property

    ''' <summary>
    ''' Accessor for the private record stored in _userData. It is reached through
    ''' TTResponder_Accessor._userData, which calls AttachShadow below.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTResponder+TTUserData")> _
    Public Class TTUserData
        Inherits Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow

        ''' <summary>
        ''' Hides the outer class's m_privateType so that this class's members and AttachShadow bind
        ''' to the nested record type.
        ''' </summary>
        Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        Shared Sub New()
            ' Reflection names a nested type by joining the outer and inner names with '+', which
            ' is how the nested record type is located.
            m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTResponder+TTUserData")
        End Sub

        Public Sub New(ByVal o As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
            MyBase.New(o)
        End Sub

        Public Shared ReadOnly Property ShadowedType() As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        Public Shared Function AttachShadow(ByVal o As Object) As TTResponder_Accessor.TTUserData
            ' Called by the outer _userData getter for each non-Nothing read, so every call
            ' returns a new wrapper.
            Return New TTResponder_Accessor.TTUserData(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
        End Function

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("FirstName")> _
        Public Property FirstName() As String
            Get
                ' In the record these are fields, so GetField and SetField are used here, not the
                ' Invoke of property accessors that the outer class uses.
                Return CType(Me.m_privateObject.GetField("FirstName"), String)
            End Get
            Set(ByVal value As String)
                Me.m_privateObject.SetField("FirstName", value)
            End Set
        End Property

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LastName")> _
        Public Property LastName() As String
            Get
                Return CType(Me.m_privateObject.GetField("LastName"), String)
            End Get
            Set(ByVal value As String)
                Me.m_privateObject.SetField("LastName", value)
            End Set
        End Property

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("UserId")> _
        Public Property UserId() As String
            Get
                ' The record's field is spelled UserId, while the outer property is UserID. The
                ' string passed to GetField must match the field's own spelling.
                Return CType(Me.m_privateObject.GetField("UserId"), String)
            End Get
            Set(ByVal value As String)
                Me.m_privateObject.SetField("UserId", value)
            End Set
        End Property

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Email")> _
        Public Property Email() As String
            Get
                Return CType(Me.m_privateObject.GetField("Email"), String)
            End Get
            Set(ByVal value As String)
                ' Writes the record in place. When the wrapper came from _userData, the change is
                ' visible through the responder at once.
                Me.m_privateObject.SetField("Email", value)
            End Set
        End Property

    End Class


    ''' <summary>
    ''' Accessor for the responder's nested TTTestState enum. Its static properties give the real
    ''' enum constants, so tests can assign them to TestState.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTResponder+TTTestState")> _
    Public Class TTTestState
        Inherits Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow

        ''' <summary>
        ''' This class's own type handle, hiding the outer one, so the static constant lookups below
        ''' resolve against the enum type.
        ''' </summary>
        Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        Shared Sub New()
            m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTResponder+TTTestState")
        End Sub

        Public Sub New(ByVal o As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
            MyBase.New(o)
        End Sub

        ''' <summary>
        ''' Builds a new default instance of the enum type. For an enum created this way the
        ''' underlying value__ is zero.
        ''' </summary>
        Public Sub New()
            MyBase.New(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(m_privateType.ReferencedType, Nothing))
        End Sub

        Public Shared ReadOnly Property ShadowedType() As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        Public Shared Function AttachShadow(ByVal o As Object) As TTResponder_Accessor.TTTestState
            ' Wraps a boxed enum value. Because enums are value types, this wrapper holds its own
            ' boxed copy, separate from any responder's TestState.
            Return New TTResponder_Accessor.TTTestState(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
        End Function

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("value__")> _
        Public Property value__() As Integer
            Get
                ' value__ is the runtime's name for an enum's underlying integer field. It gives
                ' the numeric state of the value this wrapper holds.
                Return CType(Me.m_privateObject.GetField("value__"), Integer)
            End Get
            Set(ByVal value As Integer)
                ' Changes only the boxed value inside this wrapper. To change a responder's state,
                ' assign through TTResponder_Accessor.TestState instead.
                Me.m_privateObject.SetField("value__", value)
            End Set
        End Property

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Unknown")> _
        Public Shared ReadOnly Property Unknown() As TTResponder.TTTestState
            Get
                ' Enum members are static literal fields of the enum type, so GetStaticField reads
                ' the constant, and CType returns it as the real enum.
                Return CType(m_privateType.GetStaticField("Unknown"), TTResponder.TTTestState)
            End Get
        End Property

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LoggedIn")> _
        Public Shared ReadOnly Property LoggedIn() As TTResponder.TTTestState
            Get
                Return CType(m_privateType.GetStaticField("LoggedIn"), TTResponder.TTTestState)
            End Get
        End Property

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Provisional")> _
        Public Shared ReadOnly Property Provisional() As TTResponder.TTTestState
            Get
                ' Same lookup as the other constants. The name string must match the enum member
                ' exactly, or the lookup fails at run time.
                Return CType(m_privateType.GetStaticField("Provisional"), TTResponder.TTTestState)
            End Get
        End Property

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Finalized")> _
        Public Shared ReadOnly Property Finalized() As TTResponder.TTTestState
            Get
                Return CType(m_privateType.GetStaticField("Finalized"), TTResponder.TTTestState)
            End Get
        End Property

    End Class

End Class


''' <summary>
''' Inherits TTQuestion_Accessor, so the base accessor's members are also available. Members marked
''' Overrides replace the base accessor's versions for essay questions.
''' </summary>
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.EssayQuestion")> _
Public Class EssayQuestion_Accessor
    Inherits TTQuestion_Accessor

    ''' <summary>
    ''' Hides the base accessor's shared type so that AttachShadow and ShadowedType here bind to the
    ''' essay question type.
    ''' </summary>
    Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
    Shared Sub New()
        m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.EssayQuestion")
    End Sub

    Public Sub New(ByVal o As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
        ' Passes the PrivateObject up to TTQuestion_Accessor, which passes it on to BaseShadow.
        ' All inherited members then work against the same essay instance.
        MyBase.New(o)
    End Sub

    Public Shared ReadOnly Property ShadowedType() As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        Get
            Return m_privateType
        End Get
    End Property

    Public Shared Function AttachShadow(ByVal o As Object) As EssayQuestion_Accessor
        ' Wraps an existing essay question. Calls to inherited base-accessor members also reach
        ' this instance.
        Return New EssayQuestion_Accessor(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TPQuestionType")> _
    Public Overrides ReadOnly Property TPQuestionType() As TTQuestionType
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_TPQuestionType@0")> _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As Global.System.Type
            ' Invoke dispatches virtually on the real object, so this returns whatever the essay
            ' type's own getter produces.
            Return CType(Me.m_privateObject.Invoke("get_TPQuestionType", paramTypes, args), TTQuestionType)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BaseQuestionType")> _
    Public Overrides ReadOnly Property BaseQuestionType() As TTQuestionType
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_BaseQuestionType@0")> _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As Global.System.Type
            ' Forwards to the target getter; the result is returned unchanged as a TTQuestionType.
            Return CType(Me.m_privateObject.Invoke("get_BaseQuestionType", paramTypes, args), TTQuestionType)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CorrectValue")> _
    Public Shadows Property CorrectValue() As Double
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_CorrectValue@0")> _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As Global.System.Type
            ' Goes through the property getter. The _correctValue accessor at the end of the class
            ' reads the raw backing field instead.
            Return CType(Me.m_privateObject.Invoke("get_CorrectValue", paramTypes, args), Double)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_CorrectValue@1")> _
        Set(ByVal value As Double)
            Dim args(0) As Object
            Dim paramTypes(0) As Global.System.Type
            paramTypes(0) = GetType(Double)
            args(0) = value
            ' Runs the target's set_CorrectValue logic. Writing _correctValue directly would skip
            ' it.
            Me.m_privateObject.Invoke("set_CorrectValue", paramTypes, args)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddResponse@3")> _
    Public Overrides Function AddResponse(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As Date) As TTResponse
        Dim args(2) As Object
        Dim paramTypes(2) As Global.System.Type
        paramTypes(0) = GetType(String)
        paramTypes(1) = GetType(String)
        paramTypes(2) = GetType(Date)
        args(0) = deviceID
        args(1) = response
        args(2) = timeStamp
        ' Forwards the device id, the response text and the time stamp in that order, and returns
        ' the TTResponse the target creates.
        Return CType(Me.m_privateObject.Invoke("AddResponse", paramTypes, args), TTResponse)
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@2")> _
    Public Overrides Sub Save(ByRef xWriter As Global.System.Xml.XmlWriter, Optional ByVal bQuestionList As Boolean = False)
        Dim args(1) As Object
        Dim paramTypes(1) As Global.System.Type
        ' MakeByRefType builds the XmlWriter& type. Without it, Invoke would look for a by-value
        ' Save and find no match.
        paramTypes(0) = Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow.MakeByRefType(GetType(Global.System.Xml.XmlWriter))
        paramTypes(1) = GetType(Boolean)
        args(0) = xWriter
        args(1) = bQuestionList
        Me.m_privateObject.Invoke("Save", paramTypes, args)
        ' Reflection writes ByRef results back into the args array, not into the caller's
        ' variable. Copying args(0) back keeps xWriter up to date if the target replaced the
        ' writer.
        xWriter = CType(args(0), Global.System.Xml.XmlWriter)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetResults@0")> _
    Public Overrides Function GetResults() As TTResults
        Dim args(-1) As Object
        Dim paramTypes(-1) As Global.System.Type
        ' The parameterless overload of GetResults. It is told apart from the participant-list
        ' version only by the empty paramTypes array.
        Return CType(Me.m_privateObject.Invoke("GetResults", paramTypes, args), TTResults)
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Load@1")> _
    Public Overrides Sub Load(ByVal srData As Global.System.Xml.XmlReader)
        Dim args(0) As Object
        Dim paramTypes(0) As Global.System.Type
        paramTypes(0) = GetType(Global.System.Xml.XmlReader)
        args(0) = srData
        ' The reader is passed as it is; its position before and after the call is managed by the
        ' target's Load.
        Me.m_privateObject.Invoke("Load", paramTypes, args)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetResults@1")> _
    Public Overrides Function GetResults(ByVal oList As Global.System.Collections.Generic.ICollection(Of TTParticipant)) As TTResults
        Dim args(0) As Object
        Dim paramTypes(0) As Global.System.Type
        ' paramTypes names the interface ICollection(Of TTParticipant), so a List or any other
        ' collection passed as oList still matches the target's declared signature.
        paramTypes(0) = GetType(Global.System.Collections.Generic.ICollection(Of TTParticipant))
        args(0) = oList
        Return CType(Me.m_privateObject.Invoke("GetResults", paramTypes, args), TTResults)
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("InternalScore@1")> _
    Public Overrides Function InternalScore(ByVal response As TTResponse) As Double
        Dim args(0) As Object
        Dim paramTypes(0) As Global.System.Type
        paramTypes(0) = GetType(TTResponse)
        args(0) = response
        ' Returns the target's Double score for one response. The scoring rule itself belongs to
        ' the essay question type.
        Return CType(Me.m_privateObject.Invoke("InternalScore", paramTypes, args), Double)
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_correctValue")> _
    Public Property _correctValue() As Double
        Get
            ' Reads the backing field without any getter logic, so a test can compare it with
            ' CorrectValue to see whether the property transforms the value.
            Return CType(Me.m_privateObject.GetField("_correctValue"), Double)
        End Get
        Set(ByVal value As Double)
            Me.m_privateObject.SetField("_correctValue", value)
        End Set
    End Property

End Class
