' Lets unit tests call non-public members of a session object by name through the inherited
' m_privateObject, which is the only state used here. Each member fills two parallel arrays, one
' of parameter types and one of argument values, hands them with the target name to Invoke, and
' casts the returned Object to the declared type. Properties are reached by invoking their get_
' and set_ accessor methods, and overloads on the session are told apart only by the type arrays.
' By-ref members read updated values back from the arguments array after the call, so the caller
' sees what the session assigned.
Option Strict Off
Imports System.Collections.Generic
Imports Microsoft.VisualStudio.TestTools.UnitTesting
Imports System.IO
Imports Newtonsoft

Partial Public Class TTSession_Accessor
    Inherits BaseShadow
    Implements Lorvonia.TTSessionLibrary.ITTQuestionList_Accessor

    ''' <summary>
    ''' Every member below forwards to the hidden session member with the same name through
    ''' m_privateObject. The name string and the argument type array together pick the target.
    ''' Renaming or retyping a parameter on the session must be mirrored here, or the lookup fails
    ''' when the test runs rather than when it builds.
    ''' </summary>
    <ShadowingAttribute("GetTeamMVP@3")> _
        Public Function GetTeamMVP(top As Integer, iParticipantDisplay As Integer, Optional includePointsLessThanOne As Boolean = False) As TTResults
        ' A VB array size is its upper index, so (3) - 1 gives three slots. The count must equal
        ' the target's parameter count.
        Dim argumentTypes() As Type = New Type((3) - 1) {}
        ' Values go into a parallel Object array in which slot i pairs with argumentTypes(i). The
        ' Integer and Boolean values are boxed on the way in.
        Dim arguments() As Object = New Object((3) - 1) {}
        ' Types come from the declarations, not from the values, because an argument left as
        ' Nothing carries no runtime type to match against.
        argumentTypes(0) = GetType(Integer)
        ' Both Integer slots must stay Integer. Passing a Long or Short type here would describe a
        ' different signature and the lookup would not find GetTeamMVP.
        argumentTypes(1) = GetType(Integer)
        argumentTypes(2) = GetType(Boolean)
        ' Optional arguments are always sent, so the session receives the defaults declared on
        ' this wrapper, not its own. Keep the two sets of defaults in step.
        arguments(0) = top
        ' The argument order follows the type array. Putting iParticipantDisplay first would still
        ' resolve, since both are Integer, but it would swap the two values inside the session.
        arguments(1) = iParticipantDisplay
        arguments(2) = includePointsLessThanOne
        ' Invoke returns Object, so CType converts it to TTResults. If the session returns some
        ' other type, this cast throws an InvalidCastException.
        Return CType(MyBase.m_privateObject.Invoke("GetTeamMVP", argumentTypes, arguments), TTResults)
    End Function

    <ShadowingAttribute("GetTeamLeaderboard@3")> _
    Public Function GetTeamLeaderboard(top As Integer, Optional includePointsLessThanOne As Boolean = False, Optional includeNonResponders As Boolean = False) As TTResults
        ' This has the same parameter count as GetTeamMVP in a different order: one Integer, then
        ' two Booleans. The type array must follow the target's order exactly.
        Dim argumentTypes() As Type = New Type((3) - 1) {}
        ' The values array has the same length as the type array. A shorter array would leave a
        ' parameter without a value, and a longer one would not match the three declared types.
        Dim arguments() As Object = New Object((3) - 1) {}
        argumentTypes(0) = GetType(Integer)
        argumentTypes(1) = GetType(Boolean)
        argumentTypes(2) = GetType(Boolean)
        ' The two Booleans share a type, so swapping includePointsLessThanOne and
        ' includeNonResponders here would still resolve, but each flag would land in the other's
        ' parameter.
        arguments(0) = top
        arguments(1) = includePointsLessThanOne
        arguments(2) = includeNonResponders
        Return CType(MyBase.m_privateObject.Invoke("GetTeamLeaderboard", argumentTypes, arguments), TTResults)
    End Function

    ''' <summary>
    ''' The attribute text pairs the session member name with its parameter count, here two, which
    ''' matches the two-slot arrays below.
    ''' </summary>
    <ShadowingAttribute("MergeAssignedDevices@2")> _
    Public Sub MergeAssignedDevices(ByRef originalParticipantDevice As String, ByRef newParticipantDevice As String)
        Dim argumentTypes() As Type = New Type((2) - 1) {}
        Dim arguments() As Object = New Object((2) - 1) {}
        ' Both strings are declared by-ref so the lookup matches a ByRef signature. A plain String
        ' type would not find it.
        argumentTypes(0) = MakeByRefType(GetType(String))
        argumentTypes(1) = MakeByRefType(GetType(String))
        ' The current values go in first so that the session can read both device strings before
        ' it assigns to them.
        arguments(0) = originalParticipantDevice
        arguments(1) = newParticipantDevice
        ' Invoke writes any reassignment made by the session back into the arguments array, not
        ' into the caller's variables.
        MyBase.m_privateObject.Invoke("MergeAssignedDevices", argumentTypes, arguments)
        ' This copy-back carries the session's changes out to the caller. Without these two lines
        ' both device strings would come back unchanged.
        originalParticipantDevice = CType((arguments(0)), String)
        ' Each CType cast is from Object to String, so a Nothing written by the session comes back
        ' to the caller as Nothing.
        newParticipantDevice = CType((arguments(1)), String)
    End Sub

    <ShadowingAttribute("MergeParticipantLists@1")> _
    Public Sub MergeParticipantLists(data As List(Of List(Of TTParticipant)))
        ' One slot for one parameter, since (1) - 1 is an upper bound of zero.
        Dim argumentTypes() As Type = New Type((1) - 1) {}
        Dim arguments() As Object = New Object((1) - 1) {}
        ' The generic type must match exactly. It has the same shape that CreateMergingSuggestions
        ' returns, and a list of lists of any other element type would not match.
        argumentTypes(0) = GetType(List(Of List(Of TTParticipant)))
        arguments(0) = data
        ' No copy-back follows because the parameter is not by-ref. Only changes the session makes
        ' inside the lists themselves reach the caller's objects.
        MyBase.m_privateObject.Invoke("MergeParticipantLists", argumentTypes, arguments)
    End Sub

    <ShadowingAttribute("MergeResponses@1")> _
    Public Sub MergeResponses(ByVal mergeList As List(Of TTParticipant))
        ' New Type(0) {} is one slot, the same size as (1) - 1 elsewhere.
        Dim argumentTypes() As Type = New Type(0) {}
        ' The values array is sized the same way as the single-slot type array above it.
        Dim arguments() As Object = New Object(0) {}
        ' This List(Of TTParticipant) type is the only thing that separates this call from the
        ' two-string MergeResponses below, since both use the name "MergeResponses".
        argumentTypes(0) = GetType(List(Of TTParticipant))
        arguments(0) = mergeList
        ' Nothing is returned, and because the parameter is not by-ref, the caller's variable
        ' still refers to the same list afterwards.
        MyBase.m_privateObject.Invoke("MergeResponses", argumentTypes, arguments)
    End Sub

    <ShadowingAttribute("CreateMergingSuggestions@1")> _
    Public Function CreateMergingSuggestions(MasterList As TTParticipantList) As List(Of List(Of TTParticipant))
        Dim argumentTypes() As Type = New Type(0) {}
        Dim arguments() As Object = New Object(0) {}
        ' The type is TTParticipantList, not a generic list, so tests must pass that exact list
        ' type or a subclass of it.
        argumentTypes(0) = GetType(TTParticipantList)
        arguments(0) = MasterList
        ' The result is cast as a whole to List(Of List(Of TTParticipant)). A session that
        ' returned a differently typed collection would make this cast throw.
        Return CType(MyBase.m_privateObject.Invoke("CreateMergingSuggestions", argumentTypes, arguments), List(Of List(Of TTParticipant)))
    End Function

    ''' <summary>
    ''' This shares its target name with the list overload above; only the two by-ref String types
    ''' select this one.
    ''' </summary>
    <ShadowingAttribute("MergeResponses@2")> _
    Public Sub MergeResponses(ByRef originalParticipantDevice As String, ByRef newParticipantDevice As String)
        ' Two slots, one for each by-ref device string.
        Dim argumentTypes() As Type = New Type((2) - 1) {}
        Dim arguments() As Object = New Object((2) - 1) {}
        ' As in MergeAssignedDevices, the by-ref String type is what matches the session
        ' signature. It also separates this overload from the List(Of TTParticipant) one.
        argumentTypes(0) = MakeByRefType(GetType(String))
        argumentTypes(1) = MakeByRefType(GetType(String))
        arguments(0) = originalParticipantDevice
        arguments(1) = newParticipantDevice
        MyBase.m_privateObject.Invoke("MergeResponses", argumentTypes, arguments)
        ' Copying back hands any reassigned device strings to the caller. Leaving these lines out
        ' would silently drop the session's changes.
        originalParticipantDevice = CType((arguments(0)), String)
        newParticipantDevice = CType((arguments(1)), String)
    End Sub

    ''' <summary>
    ''' This is a third by-ref two-string merge. It follows the same shape as MergeAssignedDevices
    ''' and MergeResponses and differs only in the target name.
    ''' </summary>
    <ShadowingAttribute("MergeAttendancePolls@2")> _
    Public Sub MergeAttendancePolls(ByRef originalParticipantDevice As String, ByRef newParticipantDevice As String)
        Dim argumentTypes() As Type = New Type((2) - 1) {}
        Dim arguments() As Object = New Object((2) - 1) {}
        ' By-ref String types again. A plain GetType(String) here would look for a by-value
        ' signature that the session does not have under this name.
        argumentTypes(0) = MakeByRefType(GetType(String))
        argumentTypes(1) = MakeByRefType(GetType(String))
        arguments(0) = originalParticipantDevice
        arguments(1) = newParticipantDevice
        MyBase.m_privateObject.Invoke("MergeAttendancePolls", argumentTypes, arguments)
        ' The copy-back runs after Invoke returns. If Invoke throws, the caller's strings keep
        ' their original values.
        originalParticipantDevice = CType((arguments(0)), String)
        newParticipantDevice = CType((arguments(1)), String)
    End Sub

    ''' <summary>
    ''' This member has the same by-ref two-string pattern. Only the name "MergeMessages" picks the
    ''' session member.
    ''' </summary>
    <ShadowingAttribute("MergeMessages@2")> _
    Public Sub MergeMessages(ByRef originalParticipantDevice As String, ByRef newParticipantDevice As String)
        Dim argumentTypes() As Type = New Type((2) - 1) {}
        Dim arguments() As Object = New Object((2) - 1) {}
        argumentTypes(0) = MakeByRefType(GetType(String))
        argumentTypes(1) = MakeByRefType(GetType(String))
        arguments(0) = originalParticipantDevice
        arguments(1) = newParticipantDevice
        ' Any change the session makes to either string is visible only in the arguments array
        ' until the two lines below copy it out.
        MyBase.m_privateObject.Invoke("MergeMessages", argumentTypes, arguments)
        originalParticipantDevice = CType((arguments(0)), String)
        newParticipantDevice = CType((arguments(1)), String)
    End Sub

    ''' <summary>
    ''' This member also uses the by-ref two-string pattern, with the name "MergeParticipantEvents".
    ''' </summary>
    <ShadowingAttribute("MergeParticipantEvents@2")> _
    Public Sub MergeParticipantEvents(ByRef originalParticipantDevice As String, ByRef newParticipantDevice As String)
        Dim argumentTypes() As Type = New Type((2) - 1) {}
        Dim arguments() As Object = New Object((2) - 1) {}
        argumentTypes(0) = MakeByRefType(GetType(String))
        argumentTypes(1) = MakeByRefType(GetType(String))
        arguments(0) = originalParticipantDevice
        arguments(1) = newParticipantDevice
        ' As with the other merge calls, the two device strings are read back from the array after
        ' the call, in the same slot order they went in.
        MyBase.m_privateObject.Invoke("MergeParticipantEvents", argumentTypes, arguments)
        originalParticipantDevice = CType((arguments(0)), String)
        newParticipantDevice = CType((arguments(1)), String)
    End Sub

    <ShadowingAttribute("ParticipationPoints")> _
    Public ReadOnly Property ParticipationPoints As Double
        <ShadowingAttribute("get_ParticipationPoints@0")> _
        Get
            ' An upper bound of -1 gives an empty array, which matches a getter with no
            ' parameters.
            Dim argumentTypes() As Type = New Type((0) - 1) {}
            ' The empty values array pairs with the empty type array. Both must have zero length
            ' for a getter.
            Dim arguments() As Object = New Object((0) - 1) {}
            ' The value is read by calling the getter method get_ParticipationPoints directly, so
            ' the property's own visibility does not matter. Under Option Strict Off, a Nothing
            ' result converts to 0 rather than failing.
            Return CType(MyBase.m_privateObject.Invoke("get_ParticipationPoints", argumentTypes, arguments), Double)
        End Get
    End Property

    ''' <summary>
    ''' This is a read-only wrapper over get_AverageCalculatedScore and uses the same zero-argument
    ''' getter pattern as ParticipationPoints.
    ''' </summary>
    <ShadowingAttribute("AverageCalculatedScore")> _
    Public ReadOnly Property AverageCalculatedScore As Double
        <ShadowingAttribute("get_AverageCalculatedScore@0")> _
        Get
            Dim argumentTypes() As Type = New Type((0) - 1) {}
            Dim arguments() As Object = New Object((0) - 1) {}
            ' The boxed result is converted to Double by CType, so a session that returned another
            ' numeric type would still convert rather than fail.
            Return CType(MyBase.m_privateObject.Invoke("get_AverageCalculatedScore", argumentTypes, arguments), Double)
        End Get
    End Property

    ''' <summary>
    ''' The Implements clause ties this getter to the interface, so code holding the accessor as
    ''' ITTQuestionList_Accessor reads the session's value through the same Invoke.
    ''' </summary>
    <ShadowingAttribute("AverageScore")> _
      Public ReadOnly Property AverageScore As Double Implements Lorvonia.TTSessionLibrary.ITTQuestionList_Accessor.AverageScore
        <ShadowingAttribute("get_AverageScore@0")> _
        Get
            Dim argumentTypes() As Type = New Type((0) - 1) {}
            Dim arguments() As Object = New Object((0) - 1) {}
            ' The accessor name get_AverageScore must match the session property's getter.
            ' Renaming the session property changes that name and breaks this lookup when the test
            ' runs.
            Return CType(MyBase.m_privateObject.Invoke("get_AverageScore", argumentTypes, arguments), Double)
        End Get
    End Property

    ''' <summary>
    ''' This read-only getter forwards to get_CalculatedPoints and has no setter, so tests can only
    ''' read the value.
    ''' </summary>
    <ShadowingAttribute("CalculatedPoints")> _
         Public ReadOnly Property CalculatedPoints As Double
        <ShadowingAttribute("get_CalculatedPoints@0")> _
        Get
            Dim argumentTypes() As Type = New Type((0) - 1) {}
            Dim arguments() As Object = New Object((0) - 1) {}
            Return CType(MyBase.m_privateObject.Invoke("get_CalculatedPoints", argumentTypes, arguments), Double)
        End Get
    End Property

    ''' <summary>
    ''' This forwards to get_PerformancePoints with no arguments.
    ''' </summary>
    <ShadowingAttribute("PerformancePoints")> _
      Public ReadOnly Property PerformancePoints As Double
        <ShadowingAttribute("get_PerformancePoints@0")> _
        Get
            Dim argumentTypes() As Type = New Type((0) - 1) {}
            Dim arguments() As Object = New Object((0) - 1) {}
            Return CType(MyBase.m_privateObject.Invoke("get_PerformancePoints", argumentTypes, arguments), Double)
        End Get
    End Property

    ''' <summary>
    ''' This forwards to get_TotalPoints. How it relates to the other point values is computed
    ''' inside the session, not here.
    ''' </summary>
    <ShadowingAttribute("TotalPoints")> _
       Public ReadOnly Property TotalPoints As Double
        <ShadowingAttribute("get_TotalPoints@0")> _
        Get
            Dim argumentTypes() As Type = New Type((0) - 1) {}
            Dim arguments() As Object = New Object((0) - 1) {}
            Return CType(MyBase.m_privateObject.Invoke("get_TotalPoints", argumentTypes, arguments), Double)
        End Get
    End Property

    ''' <summary>
    ''' Declared as Double, so the session's getter is expected to return a value that CType can
    ''' convert to Double.
    ''' </summary>
    <ShadowingAttribute("AverageResponseCountPerResponder")> _
   Public ReadOnly Property AverageResponseCountPerResponder As Double
        <ShadowingAttribute("get_AverageResponseCountPerResponder@0")> _
        Get
            Dim argumentTypes() As Type = New Type((0) - 1) {}
            Dim arguments() As Object = New Object((0) - 1) {}
            Return CType(MyBase.m_privateObject.Invoke("get_AverageResponseCountPerResponder", argumentTypes, arguments), Double)
        End Get
    End Property

    ''' <summary>
    ''' Declared Double even though it holds a count. The wrapper converts whatever the session
    ''' returns to Double.
    ''' </summary>
    <ShadowingAttribute("HighestResponseCount")> _
   Public ReadOnly Property HighestResponseCount As Double
        <ShadowingAttribute("get_HighestResponseCount@0")> _
        Get
            Dim argumentTypes() As Type = New Type((0) - 1) {}
            Dim arguments() As Object = New Object((0) - 1) {}
            Return CType(MyBase.m_privateObject.Invoke("get_HighestResponseCount", argumentTypes, arguments), Double)
        End Get
    End Property

    ''' <summary>
    ''' Unlike the point values above, this is declared as Integer.
    ''' </summary>
    <ShadowingAttribute("RespondedVersionCount")> _
   Public ReadOnly Property RespondedVersionCount As Integer
        <ShadowingAttribute("get_RespondedVersionCount@0")> _
        Get
            Dim argumentTypes() As Type = New Type((0) - 1) {}
            Dim arguments() As Object = New Object((0) - 1) {}
            ' CType to Integer unboxes a boxed Integer directly. Other numeric results are
            ' converted and may be rounded.
            Return CType(MyBase.m_privateObject.Invoke("get_RespondedVersionCount", argumentTypes, arguments), Integer)
        End Get
    End Property

    <ShadowingAttribute("ParticipantList")> _
      Public ReadOnly Property ParticipantList As TTParticipantList
        <ShadowingAttribute("get_ParticipantList@0")> _
        Get
            Dim argumentTypes() As Type = New Type((0) - 1) {}
            Dim arguments() As Object = New Object((0) - 1) {}
            ' The session's own TTParticipantList object is returned as is, so a test that changes
            ' it works on the session's data.
            Return CType(MyBase.m_privateObject.Invoke("get_ParticipantList", argumentTypes, arguments), TTParticipantList)
        End Get
    End Property

    ''' <summary>
    ''' This read-only flag pairs with MakeAutoList below. Reading it after that call shows the
    ''' session's flag as it then stands.
    ''' </summary>
    <ShadowingAttribute("IsAutoList")> _
      Public ReadOnly Property IsAutoList As Boolean
        <ShadowingAttribute("get_IsAutoList@0")> _
        Get
            Dim argumentTypes() As Type = New Type((0) - 1) {}
            Dim arguments() As Object = New Object((0) - 1) {}
            ' This is a getter with no parameters, invoked by its get_IsAutoList name.
            Return CType(MyBase.m_privateObject.Invoke("get_IsAutoList", argumentTypes, arguments), Boolean)
        End Get
    End Property

    ''' <summary>
    ''' This read-only flag pairs with MakeAnonymous further down.
    ''' </summary>
    <ShadowingAttribute("IsAnonymous")> _
     Public ReadOnly Property IsAnonymous As Boolean
        <ShadowingAttribute("get_IsAnonymous@0")> _
        Get
            Dim argumentTypes() As Type = New Type((0) - 1) {}
            Dim arguments() As Object = New Object((0) - 1) {}
            Return CType(MyBase.m_privateObject.Invoke("get_IsAnonymous", argumentTypes, arguments), Boolean)
        End Get
    End Property

    ''' <summary>
    ''' MakeAutoList is invoked as a method by its plain name, not through a get_ accessor, so on
    ''' the session it must remain a method with no parameters.
    ''' </summary>
    <ShadowingAttribute("MakeAutoList@0")> _
    Public Function MakeAutoList() As Boolean
        Dim argumentTypes() As Type = New Type((0) - 1) {}
        Dim arguments() As Object = New Object((0) - 1) {}
        ' The Boolean result is whatever the session's MakeAutoList returns, cast from Object.
        Return CType(MyBase.m_privateObject.Invoke("MakeAutoList", argumentTypes, arguments), Boolean)
    End Function

    ''' <summary>
    ''' This uses the same shape as MakeAutoList, with the target name "MakeAnonymous".
    ''' </summary>
    <ShadowingAttribute("MakeAnonymous@0")> _
    Public Function MakeAnonymous() As Boolean
        Dim argumentTypes() As Type = New Type((0) - 1) {}
        Dim arguments() As Object = New Object((0) - 1) {}
        ' As with MakeAutoList, the Boolean is converted from the boxed return value.
        Return CType(MyBase.m_privateObject.Invoke("MakeAnonymous", argumentTypes, arguments), Boolean)
    End Function

    ''' <summary>
    ''' This takes three parameters, and the last two are optional on the wrapper.
    ''' </summary>
    <ShadowingAttribute("ApplyParticipantList@3")> _
    Public Function ApplyParticipantList(newParticipantList As TTParticipantList, Optional matchList As SortedList(Of String, String) = Nothing, Optional ignoreResponderInfo As Boolean = False) As Boolean
        Dim argumentTypes() As Type = New Type((3) - 1) {}
        Dim arguments() As Object = New Object((3) - 1) {}
        argumentTypes(0) = GetType(TTParticipantList)
        ' matchList defaults to Nothing. The declared SortedList(Of String, String) type is what
        ' lets the lookup succeed when that value is null.
        argumentTypes(1) = GetType(SortedList(Of String, String))
        argumentTypes(2) = GetType(Boolean)
        arguments(0) = newParticipantList
        arguments(1) = matchList
        ' ignoreResponderInfo is always sent, so an omitted value reaches the session as this
        ' wrapper's False.
        arguments(2) = ignoreResponderInfo
        Return CType(MyBase.m_privateObject.Invoke("ApplyParticipantList", argumentTypes, arguments), Boolean)
    End Function

    ''' <summary>
    ''' This has the same three-type signature as ApplyParticipantList, so only the name string
    ''' separates the two targets.
    ''' </summary>
    <ShadowingAttribute("InternalApplyParticipantList@3")> _
    Public Function InternalApplyParticipantList(newParticipantList As TTParticipantList, Optional matchList As SortedList(Of String, String) = Nothing, Optional ignoreResponderInfo As Boolean = False) As Boolean
        Dim argumentTypes() As Type = New Type((3) - 1) {}
        Dim arguments() As Object = New Object((3) - 1) {}
        argumentTypes(0) = GetType(TTParticipantList)
        argumentTypes(1) = GetType(SortedList(Of String, String))
        argumentTypes(2) = GetType(Boolean)
        arguments(0) = newParticipantList
        arguments(1) = matchList
        arguments(2) = ignoreResponderInfo
        ' The result is cast to Boolean in the same way as ApplyParticipantList.
        Return CType(MyBase.m_privateObject.Invoke("InternalApplyParticipantList", argumentTypes, arguments), Boolean)
    End Function

    ''' <summary>
    ''' This takes no parameters and returns nothing. Any effect on the session can only be seen
    ''' through later reads of other members.
    ''' </summary>
    <ShadowingAttribute("RemoveParticipantList@0")> _
    Public Sub RemoveParticipantList()
        Dim argumentTypes() As Type = New Type((0) - 1) {}
        Dim arguments() As Object = New Object((0) - 1) {}
        ' The empty arrays select the parameterless RemoveParticipantList.
        MyBase.m_privateObject.Invoke("RemoveParticipantList", argumentTypes, arguments)
    End Sub

    ''' <summary>
    ''' This is a parameterless sub, invoked by its plain name.
    ''' </summary>
    <ShadowingAttribute("ClearResponses@0")> _
    Public Sub ClearResponses()
        Dim argumentTypes() As Type = New Type((0) - 1) {}
        Dim arguments() As Object = New Object((0) - 1) {}
        ' No result is read back from Invoke here.
        MyBase.m_privateObject.Invoke("ClearResponses", argumentTypes, arguments)
    End Sub

    ''' <summary>
    ''' This is a parameterless sub, like ClearResponses, with a different target name.
    ''' </summary>
    <ShadowingAttribute("ClearResponders@0")> _
    Public Sub ClearResponders()
        Dim argumentTypes() As Type = New Type((0) - 1) {}
        Dim arguments() As Object = New Object((0) - 1) {}
        ' The return value of Invoke is discarded.
        MyBase.m_privateObject.Invoke("ClearResponders", argumentTypes, arguments)
    End Sub

''' <summary>
''' Both indexers invoke get_Participants with one argument. The Integer or String entry in
''' argumentTypes decides which session overload runs. They are private and reachable only through
''' the interface's Participant.
''' </summary>
Private ReadOnly Property ITTQuestionList_Accessor_get_Participant(index As Integer) As Lorvonia.TTSessionLibrary.TTParticipant Implements Lorvonia.TTSessionLibrary.ITTQuestionList_Accessor.Participant
        <ShadowingAttribute("get_Participants@1")> _
        Get
            Dim argumentTypes() As Type = New Type((1) - 1) {}
            Dim arguments() As Object = New Object((1) - 1) {}
            ' Integer is the exact type here, so a Long index would not match this overload.
            argumentTypes(0) = GetType(Integer)
            arguments(0) = index
            ' The result is cast to TTParticipant. A Nothing result comes back as Nothing.
            Return CType(MyBase.m_privateObject.Invoke("get_Participants", argumentTypes, arguments), TTParticipant)
        End Get
    End Property

''' <summary>
''' Both overloads implement the interface's Participant, so the interface member must have both an
''' Integer form and a String form.
''' </summary>
Private ReadOnly Property ITTQuestionList_Accessor_get_Participant(deviceID As String) As Lorvonia.TTSessionLibrary.TTParticipant Implements Lorvonia.TTSessionLibrary.ITTQuestionList_Accessor.Participant
        <ShadowingAttribute("get_Participants@1")> _
        Get
            Dim argumentTypes() As Type = New Type((1) - 1) {}
            Dim arguments() As Object = New Object((1) - 1) {}
            ' String here and Integer in the index overload is the only difference between the two
            ' lookups. Both would otherwise match the same name and count.
            argumentTypes(0) = GetType(String)
            arguments(0) = deviceID
            ' The cast and return are the same as in the Integer overload.
            Return CType(MyBase.m_privateObject.Invoke("get_Participants", argumentTypes, arguments), TTParticipant)
        End Get
    End Property

    <ShadowingAttribute("Participants")> _
   Public ReadOnly Property Participants As IEnumerable(Of TTParticipant) Implements Lorvonia.TTSessionLibrary.ITTQuestionList_Accessor.Participants
        <ShadowingAttribute("get_Participants@0")> _
        Get
            ' The empty type array selects the parameterless get_Participants, not the indexed
            ' ones above.
            Dim argumentTypes() As Type = New Type((0) - 1) {}
            Dim arguments() As Object = New Object((0) - 1) {}
            ' The result is cast to IEnumerable(Of TTParticipant), so any session collection that
            ' implements that interface passes the cast.
            Return CType(MyBase.m_privateObject.Invoke("get_Participants", argumentTypes, arguments), IEnumerable(Of TTParticipant))
        End Get
    End Property

    ''' <summary>
    ''' This implements the interface's ParticipantCount by invoking get_ParticipantCount.
    ''' </summary>
    <ShadowingAttribute("ParticipantCount")> _
     Public ReadOnly Property ParticipantCount As Integer Implements Lorvonia.TTSessionLibrary.ITTQuestionList_Accessor.ParticipantCount
        <ShadowingAttribute("get_ParticipantCount@0")> _
        Get
            Dim argumentTypes() As Type = New Type((0) - 1) {}
            Dim arguments() As Object = New Object((0) - 1) {}
            ' Unboxed to Integer from the Object that Invoke returns.
            Return CType(MyBase.m_privateObject.Invoke("get_ParticipantCount", argumentTypes, arguments), Integer)
        End Get
    End Property

    ''' <summary>
    ''' This implements the interface's ActiveParticipants by forwarding to get_ActiveParticipants.
    ''' </summary>
    <ShadowingAttribute("ActiveParticipants")> _
     Public ReadOnly Property ActiveParticipants As IEnumerable(Of TTParticipant) Implements Lorvonia.TTSessionLibrary.ITTQuestionList_Accessor.ActiveParticipants
        <ShadowingAttribute("get_ActiveParticipants@0")> _
        Get
            Dim argumentTypes() As Type = New Type((0) - 1) {}
            Dim arguments() As Object = New Object((0) - 1) {}
            ' The result is cast to the enumerable interface, as with Participants.
            Return CType(MyBase.m_privateObject.Invoke("get_ActiveParticipants", argumentTypes, arguments), IEnumerable(Of TTParticipant))
        End Get
    End Property

    ''' <summary>
    ''' Unlike ActiveParticipants, this implements no interface member, so it can be reached only on
    ''' the accessor type.
    ''' </summary>
    <ShadowingAttribute("InactiveParticipants")> _
   Public ReadOnly Property InactiveParticipants As IEnumerable(Of TTParticipant)
        <ShadowingAttribute("get_InactiveParticipants@0")> _
        Get
            Dim argumentTypes() As Type = New Type((0) - 1) {}
            Dim arguments() As Object = New Object((0) - 1) {}
            Return CType(MyBase.m_privateObject.Invoke("get_InactiveParticipants", argumentTypes, arguments), IEnumerable(Of TTParticipant))
        End Get
    End Property

    ''' <summary>
    ''' This implements the interface's ActiveParticipantsCount.
    ''' </summary>
    <ShadowingAttribute("ActiveParticipantsCount")> _
      Public ReadOnly Property ActiveParticipantsCount As Integer Implements Lorvonia.TTSessionLibrary.ITTQuestionList_Accessor.ActiveParticipantsCount
        <ShadowingAttribute("get_ActiveParticipantsCount@0")> _
        Get
            Dim argumentTypes() As Type = New Type((0) - 1) {}
            Dim arguments() As Object = New Object((0) - 1) {}
            Return CType(MyBase.m_privateObject.Invoke("get_ActiveParticipantsCount", argumentTypes, arguments), Integer)
        End Get
    End Property

    ''' <summary>
    ''' This is an Integer getter with no parameters and no interface binding.
    ''' </summary>
    <ShadowingAttribute("CompletedTests")> _
      Public ReadOnly Property CompletedTests As Integer
        <ShadowingAttribute("get_CompletedTests@0")> _
        Get
            Dim argumentTypes() As Type = New Type((0) - 1) {}
            Dim arguments() As Object = New Object((0) - 1) {}
            Return CType(MyBase.m_privateObject.Invoke("get_CompletedTests", argumentTypes, arguments), Integer)
        End Get
    End Property

    ''' <summary>
    ''' This implements the interface's BuildDemographics as a method call with no arguments.
    ''' </summary>
    <ShadowingAttribute("BuildDemographics@0")> _
    Public Function BuildDemographics() As List(Of TTDemographic) Implements Lorvonia.TTSessionLibrary.ITTQuestionList_Accessor.BuildDemographics
        Dim argumentTypes() As Type = New Type((0) - 1) {}
        Dim arguments() As Object = New Object((0) - 1) {}
        ' The returned list must be a List(Of TTDemographic), or this cast throws.
        Return CType(MyBase.m_privateObject.Invoke("BuildDemographics", argumentTypes, arguments), List(Of TTDemographic))
    End Function

    <ShadowingAttribute("GetDemographicsFromParticipantList@1")> _
Public Sub GetDemographicsFromParticipantList(ByRef oList As List(Of TTDemographic))
        Dim argumentTypes() As Type = New Type((1) - 1) {}
        Dim arguments() As Object = New Object((1) - 1) {}
        ' The list is declared by-ref so the session may replace it, not only fill it.
        argumentTypes(0) = MakeByRefType(GetType(List(Of TTDemographic)))
        arguments(0) = oList
        MyBase.m_privateObject.Invoke("GetDemographicsFromParticipantList", argumentTypes, arguments)
        ' After this copy-back, oList may refer to a different list than the one passed in, or to
        ' Nothing if the session cleared it.
        oList = CType((arguments(0)), List(Of TTDemographic))
    End Sub

    ''' <summary>
    ''' This uses the same by-ref pattern as GetDemographicsFromParticipantList. The type must be
    ''' the by-ref form, or the lookup fails.
    ''' </summary>
    <ShadowingAttribute("GetDemographicsFromQuestions@1")> _
    Public Sub GetDemographicsFromQuestions(ByRef oList As List(Of TTDemographic))
        Dim argumentTypes() As Type = New Type((1) - 1) {}
        Dim arguments() As Object = New Object((1) - 1) {}
        argumentTypes(0) = MakeByRefType(GetType(List(Of TTDemographic)))
        arguments(0) = oList
        MyBase.m_privateObject.Invoke("GetDemographicsFromQuestions", argumentTypes, arguments)
        ' Copying back replaces the caller's variable with whatever list the session left in the
        ' argument.
        oList = CType((arguments(0)), List(Of TTDemographic))
    End Sub

    ''' <summary>
    ''' This returns a dictionary keyed by String. The key values are chosen inside the session.
    ''' </summary>
    <ShadowingAttribute("BuildTeams@0")> _
    Public Function BuildTeams() As Dictionary(Of String, TTTeam)
        Dim argumentTypes() As Type = New Type((0) - 1) {}
        Dim arguments() As Object = New Object((0) - 1) {}
        ' The cast requires a Dictionary(Of String, TTTeam) exactly. Another dictionary type
        ' throws here.
        Return CType(MyBase.m_privateObject.Invoke("BuildTeams", argumentTypes, arguments), Dictionary(Of String, TTTeam))
    End Function

    <ShadowingAttribute("GetTeamsFromQuestions@1")> _
    Public Sub GetTeamsFromQuestions(ByRef oList As Dictionary(Of String, TTTeam))
        Dim argumentTypes() As Type = New Type((1) - 1) {}
        Dim arguments() As Object = New Object((1) - 1) {}
        ' By-ref as with the demographics calls; the caller's dictionary variable is replaced by
        ' whatever the session left in the argument.
        argumentTypes(0) = MakeByRefType(GetType(Dictionary(Of String, TTTeam)))
        arguments(0) = oList
        MyBase.m_privateObject.Invoke("GetTeamsFromQuestions", argumentTypes, arguments)
        oList = CType((arguments(0)), Dictionary(Of String, TTTeam))
    End Sub

    <ShadowingAttribute("GetTeamsFromParticipantList@1")> _
    Public Sub GetTeamsFromParticipantList(ByRef oList As Dictionary(Of String, TTTeam))
        ' This is a one-slot, by-ref call of the same shape as GetTeamsFromQuestions, with a
        ' different target name.
        Dim argumentTypes() As Type = New Type((1) - 1) {}
        Dim arguments() As Object = New Object((1) - 1) {}
        argumentTypes(0) = MakeByRefType(GetType(Dictionary(Of String, TTTeam)))
        arguments(0) = oList
        MyBase.m_privateObject.Invoke("GetTeamsFromParticipantList", argumentTypes, arguments)
        ' Copying back lets a dictionary created inside the session reach the caller even when
        ' oList was Nothing on entry.
        oList = CType((arguments(0)), Dictionary(Of String, TTTeam))
    End Sub

    ''' <summary>
    ''' count is required and specificQuestion is optional, giving two parameters, so the arrays
    ''' have two slots.
    ''' </summary>
    <ShadowingAttribute("SortParticipantsByScore@2")> _
    Public Function SortParticipantsByScore(count As Integer, Optional specificQuestion As TTQuestion = Nothing) As TTParticipant()
        Dim argumentTypes() As Type = New Type((2) - 1) {}
        Dim arguments() As Object = New Object((2) - 1) {}
        argumentTypes(0) = GetType(Integer)
        ' specificQuestion defaults to Nothing, so its type must be given here explicitly.
        argumentTypes(1) = GetType(TTQuestion)
        ' count is boxed as an Integer.
        arguments(0) = count
        arguments(1) = specificQuestion
        ' The returned array is cast as a whole to TTParticipant(), so the session must return
        ' that array type or Nothing.
        Return CType(MyBase.m_privateObject.Invoke("SortParticipantsByScore", argumentTypes, arguments), TTParticipant())
    End Function

    ''' <summary>
    ''' AttendanceCount is invoked as a method, not through get_, so on the session it must stay a
    ''' parameterless method.
    ''' </summary>
    <ShadowingAttribute("AttendanceCount@0")> _
    Public Function AttendanceCount() As Integer
        Dim argumentTypes() As Type = New Type((0) - 1) {}
        Dim arguments() As Object = New Object((0) - 1) {}
        ' The Integer result is unboxed from the Object that Invoke returns.
        Return CType(MyBase.m_privateObject.Invoke("AttendanceCount", argumentTypes, arguments), Integer)
    End Function

    <ShadowingAttribute("AddQuestionFromTemplate@1")> _
    Public Function AddQuestionFromTemplate(questionTemplateType As TTQuestionListTemplate.TTExternalQuestionType) As TTQuestion
        Dim argumentTypes() As Type = New Type((1) - 1) {}
        Dim arguments() As Object = New Object((1) - 1) {}
        ' The nested enum type must be exact. An Integer would not match the session's parameter.
        argumentTypes(0) = GetType(TTQuestionListTemplate.TTExternalQuestionType)
        ' The enum value is boxed with its enum type kept, so it matches the declared parameter
        ' type.
        arguments(0) = questionTemplateType
        Return CType(MyBase.m_privateObject.Invoke("AddQuestionFromTemplate", argumentTypes, arguments), TTQuestion)
    End Function

    <ShadowingAttribute("AddQuestionFromTemplate@0")> _
    Public Function AddQuestionFromTemplate() As TTQuestion
        ' The empty type array is what picks the parameterless overload of
        ' AddQuestionFromTemplate.
        Dim argumentTypes() As Type = New Type((0) - 1) {}
        Dim arguments() As Object = New Object((0) - 1) {}
        ' The returned question is cast to TTQuestion, as in the one-argument overload.
        Return CType(MyBase.m_privateObject.Invoke("AddQuestionFromTemplate", argumentTypes, arguments), TTQuestion)
    End Function

    ''' <summary>
    ''' The cast accepts only a MemoryStream or Nothing. Any other stream type returned by the
    ''' session throws here.
    ''' </summary>
    <ShadowingAttribute("SaveQuestionList@0")> _
    Public Overloads Function SaveQuestionList() As MemoryStream
        Dim argumentTypes() As Type = New Type((0) - 1) {}
        Dim arguments() As Object = New Object((0) - 1) {}
        Return CType(MyBase.m_privateObject.Invoke("SaveQuestionList", argumentTypes, arguments), MemoryStream)
    End Function

    <ShadowingAttribute("LoadQuestionList@3")> _
    Public Overloads Function LoadQuestionList(dataStream As Stream, Optional counts As QuestionTypeCounts = Nothing, Optional allowAnonymousQuestions As Boolean = False) As Boolean
        Dim argumentTypes() As Type = New Type((3) - 1) {}
        Dim arguments() As Object = New Object((3) - 1) {}
        ' This is declared as Stream, so any stream subclass a test passes still matches the
        ' session's Stream parameter. Taking the runtime type of dataStream would look for a
        ' narrower overload instead.
        argumentTypes(0) = GetType(Stream)
        ' counts may be Nothing; the declared type keeps the lookup working.
        argumentTypes(1) = GetType(QuestionTypeCounts)
        argumentTypes(2) = GetType(Boolean)
        arguments(0) = dataStream
        arguments(1) = counts
        ' allowAnonymousQuestions is always sent, so when a test omits it the wrapper's False
        ' default reaches the session.
        arguments(2) = allowAnonymousQuestions
        ' Only the Boolean result comes back. What LoadQuestionList does with dataStream and
        ' counts stays inside the session.
        Return CType(MyBase.m_privateObject.Invoke("LoadQuestionList", argumentTypes, arguments), Boolean)
    End Function

    <ShadowingAttribute("FindQuestionByID@1")> _
    Public Function FindQuestionByID(findID As System.Guid) As TTQuestion
        Dim argumentTypes() As Type = New Type((1) - 1) {}
        Dim arguments() As Object = New Object((1) - 1) {}
        ' Guid is a value type and is boxed into the arguments array.
        argumentTypes(0) = GetType(Guid)
        arguments(0) = findID
        Return CType(MyBase.m_privateObject.Invoke("FindQuestionByID", argumentTypes, arguments), TTQuestion)
    End Function

    ''' <summary>
    ''' This has the same Guid signature as FindQuestionByID, and only the target name differs.
    ''' </summary>
    <ShadowingAttribute("FindQuestionByRepollID@1")> _
    Public Function FindQuestionByRepollID(findID As System.Guid) As TTQuestion
        Dim argumentTypes() As Type = New Type((1) - 1) {}
        Dim arguments() As Object = New Object((1) - 1) {}
        argumentTypes(0) = GetType(Guid)
        arguments(0) = findID
        ' The result is cast to TTQuestion. A Nothing result passes through as Nothing.
        Return CType(MyBase.m_privateObject.Invoke("FindQuestionByRepollID", argumentTypes, arguments), TTQuestion)
    End Function

    ''' <summary>
    ''' This takes one TTQuestion and returns an Integer.
    ''' </summary>
    <ShadowingAttribute("IndexOf@1")> _
    Public Function IndexOf(oQuestion As TTQuestion) As Integer
        Dim argumentTypes() As Type = New Type((1) - 1) {}
        Dim arguments() As Object = New Object((1) - 1) {}
        argumentTypes(0) = GetType(TTQuestion)
        arguments(0) = oQuestion
        ' The Integer is whatever the session's IndexOf returns, unboxed here.
        Return CType(MyBase.m_privateObject.Invoke("IndexOf", argumentTypes, arguments), Integer)
    End Function

    <ShadowingAttribute("ExtractQuestionList@1")> _
    Public Function ExtractQuestionList(extractDirectory As String) As TTSession
        Dim argumentTypes() As Type = New Type((1) - 1) {}
        Dim arguments() As Object = New Object((1) - 1) {}
        argumentTypes(0) = GetType(String)
        ' extractDirectory is passed as a plain String, and nothing is copied back.
        arguments(0) = extractDirectory
        ' The result is the session type itself, not an accessor, so its hidden members are not
        ' reachable through it.
        Return CType(MyBase.m_privateObject.Invoke("ExtractQuestionList", argumentTypes, arguments), TTSession)
    End Function

    ''' <summary>
    ''' This returns the same SortedList(Of String, String) type that SetQuestionListSource accepts,
    ''' so a test can pass one call's result to the other.
    ''' </summary>
    <ShadowingAttribute("CopyQuestionListSource@0")> _
Public Function CopyQuestionListSource() As SortedList(Of String, String)
        Dim argumentTypes() As Type = New Type((0) - 1) {}
        Dim arguments() As Object = New Object((0) - 1) {}
        ' The cast requires that exact generic SortedList type.
        Return CType(MyBase.m_privateObject.Invoke("CopyQuestionListSource", argumentTypes, arguments), SortedList(Of String, String))
    End Function

    <ShadowingAttribute("SetQuestionListSource@1")> _
    Public Sub SetQuestionListSource(questionListSourceData As SortedList(Of String, String))
        Dim argumentTypes() As Type = New Type((1) - 1) {}
        Dim arguments() As Object = New Object((1) - 1) {}
        argumentTypes(0) = GetType(SortedList(Of String, String))
        arguments(0) = questionListSourceData
        ' The list is passed by value. Nothing is copied back, and the caller keeps its own
        ' reference.
        MyBase.m_privateObject.Invoke("SetQuestionListSource", argumentTypes, arguments)
    End Sub

    ''' <summary>
    ''' Default makes this indexer usable as accessor(field) without naming QuestionListSource. Both
    ''' the get and the set take the same field string.
    ''' </summary>
    <ShadowingAttribute("QuestionListSource")> _
Default Public Property [QuestionListSource](field As String) As String
        <ShadowingAttribute("get_QuestionListSource@1")> _
        Get
            Dim argumentTypes() As Type = New Type((1) - 1) {}
            Dim arguments() As Object = New Object((1) - 1) {}
            argumentTypes(0) = GetType(String)
            arguments(0) = field
            ' The getter sends only the field name and returns the session's string for it, cast
            ' from Object.
            Return CType(MyBase.m_privateObject.Invoke("get_QuestionListSource", argumentTypes, arguments), String)
        End Get
        <ShadowingAttribute("set_QuestionListSource@2")> _
        Set(value As String)
            Dim argumentTypes() As Type = New Type((2) - 1) {}
            Dim arguments() As Object = New Object((2) - 1) {}
            ' The setter takes the index parameter first and the value last, matching
            ' set_QuestionListSource. Both are String, so swapping them would still resolve but
            ' would store the field name as the value.
            argumentTypes(0) = GetType(String)
            argumentTypes(1) = GetType(String)
            arguments(0) = field
            arguments(1) = value
            MyBase.m_privateObject.Invoke("set_QuestionListSource", argumentTypes, arguments)
        End Set
    End Property

    ''' <summary>
    ''' This is a read-only property with one String parameter, so its getter invokes get_HasTag
    ''' with one argument.
    ''' </summary>
    <ShadowingAttribute("HasTag")> _
Public ReadOnly Property HasTag(filter As String) As Boolean
        <ShadowingAttribute("get_HasTag@1")> _
        Get
            Dim argumentTypes() As Type = New Type((1) - 1) {}
            Dim arguments() As Object = New Object((1) - 1) {}
            argumentTypes(0) = GetType(String)
            arguments(0) = filter
            ' The Boolean is unboxed from the result of get_HasTag.
            Return CType(MyBase.m_privateObject.Invoke("get_HasTag", argumentTypes, arguments), Boolean)
        End Get
    End Property

    ''' <summary>
    ''' This property has an Optional parameter. When it is omitted, delimiter is Nothing and is
    ''' still sent as one argument.
    ''' </summary>
    <ShadowingAttribute("AllTags")> _
Public ReadOnly Property AllTags(Optional delimiter As String = Nothing) As String
        <ShadowingAttribute("get_AllTags@1")> _
        Get
            Dim argumentTypes() As Type = New Type((1) - 1) {}
            Dim arguments() As Object = New Object((1) - 1) {}
            ' delimiter defaults to Nothing; the explicit String type lets the lookup resolve it.
            argumentTypes(0) = GetType(String)
            arguments(0) = delimiter
            ' The String result of get_AllTags is returned. A Nothing from the session comes back
            ' as Nothing.
            Return CType(MyBase.m_privateObject.Invoke("get_AllTags", argumentTypes, arguments), String)
        End Get
    End Property
End Class
