' Lets unit tests reach the members of the library's session class by forwarding each call through
' reflection to a wrapped instance. A shared PrivateType, set once by the shared constructor,
' names the target type. Each accessor instance holds a PrivateObject, kept by BaseShadow as
' m_privateObject, built either by the public constructor or by AttachShadow. Every member fills a
' parallel pair of arrays, parameter types and argument values, then calls Invoke with the target
' member's name: get_X for property getters, set_X for setters. It casts the returned Object to
' the type it declares. The type array is what selects among same-named overloads, so it must list
' the target signature's types in order. It also lets Nothing arguments resolve, since a Nothing
' value carries no type of its own.
Imports System.Collections.Generic
Imports Lorvonia.TTSessionLibrary.TTEvents
Imports Microsoft.VisualStudio.TestTools.UnitTesting

<Shadowing("Lorvonia.TTSessionLibrary.TTSession")>
Partial Public Class TTSession_Accessor
    Inherits BaseShadow
    Implements ITTQuestionList_Accessor

    ''' <summary>
    ''' Shared by every accessor instance and assigned only in the shared constructor, so it is set
    ''' before any instance or AttachShadow can use it.
    ''' </summary>
    Protected Shared m_privateType As PrivateType

    Shared Sub New()
        ' The type is looked up by assembly display name plus full type name. If that assembly or
        ' type cannot be loaded, the exception surfaces as a type-initialization failure the first
        ' time this class is touched, and every later use fails the same way.
        m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSession")
    End Sub

    ''' <summary>
    ''' The given PrivateObject becomes the channel for every forwarded call below. It should wrap
    ''' an object of the shadowed type, or each Invoke will fail to find its member.
    ''' </summary>
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub

    ''' <summary>
    ''' Gives tests the PrivateType so they can reach shared members of the target directly,
    ''' alongside the instance members forwarded here.
    ''' </summary>
    Public Shared ReadOnly Property ShadowedType As PrivateType
        Get
            Return m_privateType
        End Get
    End Property

    Public Shared Function AttachShadow(ByVal o As Object) As TTSession_Accessor
        ' Wraps an existing session object rather than creating one. Calls through the returned
        ' accessor read and change that object's own state, so a test can set it up through its
        ' public API and then inspect it here.
        Return New TTSession_Accessor(New PrivateObject(o, m_privateType))
    End Function

    <Shadowing("TTQuestion")>
    Private ReadOnly Property TTQuestion(ByVal index As Integer) As ITTQuestion Implements ITTQuestionList_Accessor.Item
        <Shadowing("get_TTQuestion@1")>
        Get
            ' A one-element array: Dim x(0) declares upper bound 0, giving exactly one slot for
            ' the single index argument.
            Dim privateParams(0) As System.Type
            Dim arguments(0) As Object
            privateParams(0) = GetType(Integer)
            arguments(0) = index
            ' The Integer and String indexers invoke the same getter name, get_TTQuestion. Only
            ' the type recorded in privateParams(0) decides which target overload runs. A result
            ' that is not an ITTQuestion makes DirectCast throw rather than return Nothing.
            Return DirectCast(Me.m_privateObject.Invoke("get_TTQuestion", privateParams, arguments), ITTQuestion)
        End Get
    End Property

    <Shadowing("TTQuestion")>
    Private ReadOnly Property TTQuestion(ByVal key As String) As ITTQuestion Implements ITTQuestionList_Accessor.Item
        <Shadowing("get_TTQuestion@1")>
        Get
            Dim privateParams(0) As System.Type
            Dim arguments(0) As Object
            ' Recording String here, instead of Integer as the index overload does, steers Invoke
            ' to the key-based overload even when key is Nothing.
            privateParams(0) = GetType(String)
            arguments(0) = key
            Return DirectCast(Me.m_privateObject.Invoke("get_TTQuestion", privateParams, arguments), ITTQuestion)
        End Get
    End Property

    <Shadowing("ContainsQuestion@1")>
    Public Function ContainsQuestion(ByVal oQuestion As TTSessionLibrary.ITTQuestion) As Boolean Implements ITTQuestionList_Accessor.ContainsQuestion
        Dim privateParams(0) As System.Type
        ' The parameter type is the interface, not the argument's runtime class. The match is
        ' therefore made against the target's ITTQuestion-typed overload, whatever concrete
        ' question object is passed.
        privateParams(0) = GetType(ITTQuestion)
        Dim arguments(0) As Object
        arguments(0) = oQuestion
        Dim result As Object
        ' The raw result is held as Object and unboxed to Boolean only on return.
        result = Me.m_privateObject.Invoke("ContainsQuestion", privateParams, arguments)
        Return DirectCast(result, [Boolean])
    End Function

    Public ReadOnly Property QuestionCount(ByVal questionType As TTQuestionType) As Integer Implements ITTQuestionList_Accessor.QuestionCount
        <Shadowing("get_QuestionCount@1")>
        Get
            ' The one-argument form of get_QuestionCount, chosen by the TTQuestionType entry. The
            ' parameterless property below reaches a different overload of the same name.
            Dim privateParams(0) As System.Type
            Dim arguments(0) As Object
            privateParams(0) = GetType(TTQuestionType)
            arguments(0) = questionType
            Return DirectCast(Me.m_privateObject.Invoke("get_QuestionCount", privateParams, arguments), Integer)
        End Get
    End Property

    <Shadowing("QuestionCount")>
    Public ReadOnly Property QuestionCount As Integer Implements ITTQuestionList_Accessor.QuestionCount
        <Shadowing("get_QuestionCount@0")>
        Get
            ' Declaring upper bound -1 gives zero-length arrays. An empty type array makes Invoke
            ' match the parameterless get_QuestionCount and not the TTQuestionType overload above.
            Dim privateParams(-1) As System.Type
            Dim arguments(-1) As Object
            Return DirectCast(Me.m_privateObject.Invoke("get_QuestionCount", privateParams, arguments), Integer)
        End Get
    End Property

    <Shadowing("NarrativeCount")>
    Public ReadOnly Property NarrativeCount As Integer
        <Shadowing("get_NarrativeCount@0")>
        Get
            ' Same empty-array pattern as the other parameterless getters: the target member takes
            ' no arguments.
            Dim privateParams(-1) As System.Type
            Dim arguments(-1) As Object
            Return DirectCast(Me.m_privateObject.Invoke("get_NarrativeCount", privateParams, arguments), Integer)
        End Get
    End Property

    <Shadowing("HighestQuestionCount")>
    Public ReadOnly Property HighestQuestionCount As Integer
        <Shadowing("get_HighestQuestionCount@0")>
        Get
            Dim privateParams(-1) As System.Type
            Dim arguments(-1) As Object
            Return DirectCast(Me.m_privateObject.Invoke("get_HighestQuestionCount", privateParams, arguments), Integer)
        End Get
    End Property

    Public ReadOnly Property QuestionCountByType(ByVal oType As TTQuestionType) As Integer
        <Shadowing("get_QuestionCountByType@1")>
        Get
            ' QuestionCountByType forwards to its own target getter, get_QuestionCountByType.
            ' Whether its count agrees with QuestionCount(questionType) is decided by the target,
            ' not here.
            Dim privateParams(0) As System.Type
            Dim arguments(0) As Object
            privateParams(0) = GetType(TTQuestionType)
            arguments(0) = oType
            Return DirectCast(Me.m_privateObject.Invoke("get_QuestionCountByType", privateParams, arguments), Integer)
        End Get
    End Property

    <Shadowing("AddQuestion@1")>
    Public Function AddQuestion(ByVal questionType As TTQuestionType) As TTQuestion
        ' The target decides how the new question is created and placed. This wrapper only passes
        ' the type and casts the returned object to TTQuestion.
        Dim privateParams(0) As System.Type
        Dim arguments(0) As Object
        privateParams(0) = GetType(TTQuestionType)
        arguments(0) = questionType
        Return DirectCast(Me.m_privateObject.Invoke("AddQuestion", privateParams, arguments), TTQuestion)
    End Function

    <Shadowing("AddNarrative@1")>
    Public Sub AddNarrative(ByVal narrative As TTNarrative)
        ' The narrative is passed as is, and the target's AddNarrative performs the actual
        ' insertion.
        Dim privateParams(0) As System.Type
        Dim arguments(0) As Object
        privateParams(0) = GetType(TTNarrative)
        arguments(0) = narrative
        Me.m_privateObject.Invoke("AddNarrative", privateParams, arguments)
    End Sub

    <Shadowing("RemoveNarrative@1")>
    Public Sub RemoveNarrative(ByVal narrative As TTNarrative)
        ' Removal is forwarded unchanged. Any result or effect of a narrative that is not present
        ' is decided by the target.
        Dim privateParams(0) As System.Type
        Dim arguments(0) As Object
        privateParams(0) = GetType(TTNarrative)
        arguments(0) = narrative
        Me.m_privateObject.Invoke("RemoveNarrative", privateParams, arguments)
    End Sub

    <Shadowing("PollQuestion@1")>
    Public Function PollQuestion(ByVal oSource As TTQuestion) As TTQuestion
        ' PollQuestion, ExactCopyQuestion and CopyQuestion are forwarded in exactly the same way.
        ' How the returned question differs from oSource depends entirely on which target method
        ' is named.
        Dim privateParams(0) As System.Type
        Dim arguments(0) As Object
        privateParams(0) = GetType(TTQuestion)
        arguments(0) = oSource
        Return DirectCast(Me.m_privateObject.Invoke("PollQuestion", privateParams, arguments), TTQuestion)
    End Function

    <Shadowing("ExactCopyQuestion@1")>
    Public Function ExactCopyQuestion(ByVal oSource As TTQuestion) As TTQuestion
        Dim privateParams(0) As System.Type
        Dim arguments(0) As Object
        privateParams(0) = GetType(TTQuestion)
        arguments(0) = oSource
        Return DirectCast(Me.m_privateObject.Invoke("ExactCopyQuestion", privateParams, arguments), TTQuestion)
    End Function

    <Shadowing("CopyQuestion@1")>
    Public Function CopyQuestion(ByVal oSource As TTQuestion) As TTQuestion
        Dim privateParams(0) As System.Type
        Dim arguments(0) As Object
        privateParams(0) = GetType(TTQuestion)
        arguments(0) = oSource
        Return DirectCast(Me.m_privateObject.Invoke("CopyQuestion", privateParams, arguments), TTQuestion)
    End Function

    <Shadowing("CopyNarrative@1")>
    Public Function CopyNarrative(ByVal oSource As TTNarrative) As TTNarrative
        ' The narrative counterpart of the question copies: the result is cast to TTNarrative and
        ' returned as produced by the target.
        Dim privateParams(0) As System.Type
        Dim arguments(0) As Object
        privateParams(0) = GetType(TTNarrative)
        arguments(0) = oSource
        Return DirectCast(Me.m_privateObject.Invoke("CopyNarrative", privateParams, arguments), TTNarrative)
    End Function

    <Shadowing("MoveQuestion@2")>
    Public Sub MoveQuestion(ByVal originalIndex As Integer, ByVal newIndex As Integer) Implements ITTQuestionList_Accessor.MoveQuestion
        ' Two Integer entries, in target order. Argument 0 is the original index and argument 1
        ' the new one, so swapping them would move a different question.
        Dim privateParams(1) As System.Type
        Dim arguments(1) As Object
        privateParams(0) = GetType(Integer)
        privateParams(1) = GetType(Integer)
        arguments(0) = originalIndex
        arguments(1) = newIndex
        Me.m_privateObject.Invoke("MoveQuestion", privateParams, arguments)
    End Sub

    <Shadowing("RemoveLastQuestion@0")>
    Public Function RemoveLastQuestion() As Boolean
        ' No arguments. The Boolean result from the target is returned unchanged.
        Dim privateParams(-1) As System.Type
        Dim arguments(-1) As Object
        Return DirectCast(Me.m_privateObject.Invoke("RemoveLastQuestion", privateParams, arguments), Boolean)
    End Function

    <Shadowing("Responders")>
    Public ReadOnly Property Responders As IEnumerable(Of TTResponder)
        <Shadowing("get_Responders@0")>
        Get
            Dim privateParams(-1) As System.Type
            Dim arguments(-1) As Object
            ' The enumerable is returned exactly as the target hands it out, so any later change
            ' the target makes to it may show through to a test enumerating it.
            Return DirectCast(Me.m_privateObject.Invoke("get_Responders", privateParams, arguments), IEnumerable(Of TTResponder))
        End Get
    End Property

    Public ReadOnly Property Responder(ByVal deviceID As String) As TTResponder
        <Shadowing("get_Responder@1")>
        Get
            ' Looks up a single responder through the String-keyed getter.
            Dim privateParams(0) As System.Type
            Dim arguments(0) As Object
            privateParams(0) = GetType(String)
            arguments(0) = deviceID
            Return DirectCast(Me.m_privateObject.Invoke("get_Responder", privateParams, arguments), TTResponder)
        End Get
    End Property

    <Shadowing("ResponderCount")>
    Public ReadOnly Property ResponderCount As Integer
        <Shadowing("get_ResponderCount@0")>
        Get
            ' Parameterless getter: the count comes straight from the target on each read, with
            ' nothing cached here.
            Dim privateParams(-1) As System.Type
            Dim arguments(-1) As Object
            Return DirectCast(Me.m_privateObject.Invoke("get_ResponderCount", privateParams, arguments), Integer)
        End Get
    End Property

    <Shadowing("AddResponder@1")>
    Public Function AddResponder(ByVal sDeviceID As String) As TTResponder
        ' A single String entry selects the one-argument AddResponder overload. The five-argument
        ' form below is chosen by its five String entries.
        Dim privateParams(0) As System.Type
        Dim arguments(0) As Object
        privateParams(0) = GetType(String)
        arguments(0) = sDeviceID
        Return DirectCast(Me.m_privateObject.Invoke("AddResponder", privateParams, arguments), TTResponder)
    End Function

    <Shadowing("InternalAddResponder@6")>
    Public Function InternalAddResponder(ByVal addId As String, ByVal hasUserData As Boolean, Optional ByVal firstname As String = Nothing, Optional ByVal lastname As String = Nothing, Optional ByVal userId As String = Nothing, Optional ByVal email As String = Nothing) As TTResponder
        ' All six entries are filled even when the optional arguments were omitted, because Invoke
        ' needs a full argument array and does not apply VB optional defaults. Omitted names reach
        ' the target as Nothing, and the type array keeps those Nothing values matched to the
        ' String parameters.
        Dim privateParams(5) As System.Type
        Dim arguments(5) As Object
        privateParams(0) = GetType(String)
        privateParams(1) = GetType(Boolean)
        privateParams(2) = GetType(String)
        privateParams(3) = GetType(String)
        privateParams(4) = GetType(String)
        privateParams(5) = GetType(String)
        arguments(0) = addId
        arguments(1) = hasUserData
        arguments(2) = firstname
        arguments(3) = lastname
        arguments(4) = userId
        arguments(5) = email
        Return DirectCast(Me.m_privateObject.Invoke("InternalAddResponder", privateParams, arguments), TTResponder)
    End Function

    <Shadowing("AddResponder@5")>
    Public Function AddResponder(ByVal sDeviceID As String, ByVal sFirstName As String, ByVal sLastName As String, ByVal sUserId As String, ByVal email As String) As TTResponder
        ' Five String entries, ordered device ID, first name, last name, user ID and email. The
        ' target binds them by position, so this order must match its signature.
        Dim privateParams(4) As System.Type
        Dim arguments(4) As Object
        privateParams(0) = GetType(String)
        privateParams(1) = GetType(String)
        privateParams(2) = GetType(String)
        privateParams(3) = GetType(String)
        privateParams(4) = GetType(String)
        arguments(0) = sDeviceID
        arguments(1) = sFirstName
        arguments(2) = sLastName
        arguments(3) = sUserId
        arguments(4) = email
        Return DirectCast(Me.m_privateObject.Invoke("AddResponder", privateParams, arguments), TTResponder)
    End Function

    <Shadowing("RemoveResponder@1")>
    Public Function RemoveResponder(ByVal removeId As String) As Boolean
        ' Returns the target's Boolean result for the given ID unchanged.
        Dim privateParams(0) As System.Type
        Dim arguments(0) As Object
        privateParams(0) = GetType(String)
        arguments(0) = removeId
        Return DirectCast(Me.m_privateObject.Invoke("RemoveResponder", privateParams, arguments), Boolean)
    End Function

    <Shadowing("Versions")>
    Public ReadOnly Property Versions As IEnumerable(Of TTVersion)
        <Shadowing("get_Versions@0")>
        Get
            Dim privateParams(-1) As System.Type
            Dim arguments(-1) As Object
            ' Like Responders, the versions enumerable is the target's own object and is not
            ' copied here.
            Return DirectCast(Me.m_privateObject.Invoke("get_Versions", privateParams, arguments), IEnumerable(Of TTVersion))
        End Get
    End Property

    Public ReadOnly Property Version(ByVal index As Integer) As TTVersion
        <Shadowing("get_Version@1")>
        Get
            ' Index-based version lookup. It shares the getter name get_Version with the string
            ' overload and differs only in the Integer type entry.
            Dim privateParams(0) As System.Type
            Dim arguments(0) As Object
            privateParams(0) = GetType(Integer)
            arguments(0) = index
            Return DirectCast(Me.m_privateObject.Invoke("get_Version", privateParams, arguments), TTVersion)
        End Get
    End Property

    Public ReadOnly Property Version(ByVal versionID As String) As TTVersion
        <Shadowing("get_Version@1")>
        Get
            ' The String entry routes to the version-ID overload of get_Version.
            Dim privateParams(0) As System.Type
            Dim arguments(0) As Object
            privateParams(0) = GetType(String)
            arguments(0) = versionID
            Return DirectCast(Me.m_privateObject.Invoke("get_Version", privateParams, arguments), TTVersion)
        End Get
    End Property

    <Shadowing("VersionCount")>
    Public ReadOnly Property VersionCount As Integer
        <Shadowing("get_VersionCount@0")>
        Get
            ' Parameterless getter forwarded unchanged.
            Dim privateParams(-1) As System.Type
            Dim arguments(-1) As Object
            Return DirectCast(Me.m_privateObject.Invoke("get_VersionCount", privateParams, arguments), Integer)
        End Get
    End Property

    <Shadowing("AddVersion@1")>
    Public Function AddVersion(ByVal versionID As String) As TTVersion
        ' The target creates the version for versionID and returns it cast to TTVersion.
        Dim privateParams(0) As System.Type
        Dim arguments(0) As Object
        privateParams(0) = GetType(String)
        arguments(0) = versionID
        Return DirectCast(Me.m_privateObject.Invoke("AddVersion", privateParams, arguments), TTVersion)
    End Function

    <Shadowing("ReplaceVersion@3")>
    Public Function ReplaceVersion(ByVal oOldVersion As TTVersion, ByVal oNewVersion As TTVersion, ByVal sCode As String) As Boolean
        ' Three entries in target order: old version, new version, then the code string. A
        ' mismatch in order or type would fail to find the overload.
        Dim privateParams(2) As System.Type
        Dim arguments(2) As Object
        privateParams(0) = GetType(TTVersion)
        privateParams(1) = GetType(TTVersion)
        privateParams(2) = GetType(String)
        arguments(0) = oOldVersion
        arguments(1) = oNewVersion
        arguments(2) = sCode
        Return DirectCast(Me.m_privateObject.Invoke("ReplaceVersion", privateParams, arguments), Boolean)
    End Function

    <Shadowing("RenameVersion@2")>
    Public Function RenameVersion(ByVal oVersion As TTVersion, ByVal sCode As String) As Boolean
        ' The version object comes first and the new code second.
        Dim privateParams(1) As System.Type
        Dim arguments(1) As Object
        privateParams(0) = GetType(TTVersion)
        privateParams(1) = GetType(String)
        arguments(0) = oVersion
        arguments(1) = sCode
        Return DirectCast(Me.m_privateObject.Invoke("RenameVersion", privateParams, arguments), Boolean)
    End Function

    <Shadowing("RemoveVersion@2")>
    Public Function RemoveVersion(ByVal oVersion As TTVersion, Optional ByVal bRemoveUniqueQuestions As Boolean = False) As Boolean
        ' The optional flag defaults to False in this signature but is always sent explicitly. The
        ' target therefore receives two arguments whether or not the caller supplied it.
        Dim privateParams(1) As System.Type
        Dim arguments(1) As Object
        privateParams(0) = GetType(TTVersion)
        privateParams(1) = GetType(Boolean)
        arguments(0) = oVersion
        arguments(1) = bRemoveUniqueQuestions
        Return DirectCast(Me.m_privateObject.Invoke("RemoveVersion", privateParams, arguments), Boolean)
    End Function

    Public ReadOnly Property ContainsVersion(ByVal versionCode As String) As Boolean
        <Shadowing("get_ContainsVersion@1")>
        Get
            ' A parameterized property, forwarded to get_ContainsVersion with the code as its one
            ' String argument.
            Dim privateParams(0) As System.Type
            Dim arguments(0) As Object
            privateParams(0) = GetType(String)
            arguments(0) = versionCode
            Return DirectCast(Me.m_privateObject.Invoke("get_ContainsVersion", privateParams, arguments), Boolean)
        End Get
    End Property

    <Shadowing("IsDirty")>
    Public ReadOnly Property IsDirty As Boolean
        <Shadowing("get_IsDirty@0")>
        Get
            ' IsDirty, MakeDirty and Clean all go to the live target. A test can call MakeDirty or
            ' Clean and then read IsDirty to observe the target's own flag.
            Dim privateParams(-1) As System.Type
            Dim arguments(-1) As Object
            Return DirectCast(Me.m_privateObject.Invoke("get_IsDirty", privateParams, arguments), Boolean)
        End Get
    End Property

    <Shadowing("MakeDirty@0")>
    Public Sub MakeDirty() Implements ITTQuestionList_Accessor.MakeDirty
        Dim privateParams(-1) As System.Type
        Dim arguments(-1) As Object
        ' Also reached through ITTQuestionList_Accessor.MakeDirty, so code holding only the
        ' interface marks the same target object.
        Me.m_privateObject.Invoke("MakeDirty", privateParams, arguments)
    End Sub

    <Shadowing("Clean@0")>
    Public Sub Clean()
        Dim privateParams(-1) As System.Type
        Dim arguments(-1) As Object
        ' Forwarded with no arguments. What Clean resets beyond the flag read by IsDirty is up to
        ' the target.
        Me.m_privateObject.Invoke("Clean", privateParams, arguments)
    End Sub

    <Shadowing("UserFeedBack")>
    Public ReadOnly Property UserFeedBack As IEnumerable(Of TTMessage)
        <Shadowing("get_UserFeedBack@0")>
        Get
            Dim privateParams(-1) As System.Type
            Dim arguments(-1) As Object
            ' The feedback collection is returned as the target exposes it.
            Return DirectCast(Me.m_privateObject.Invoke("get_UserFeedBack", privateParams, arguments), IEnumerable(Of TTMessage))
        End Get
    End Property

    <Shadowing("AddFeedback@1")>
    Public Sub AddFeedback(ByVal message As TTMessage)
        Dim privateParams(0) As System.Type
        Dim arguments(0) As Object
        ' The message object is handed to the target as is.
        privateParams(0) = GetType(TTMessage)
        arguments(0) = message
        Me.m_privateObject.Invoke("AddFeedback", privateParams, arguments)
    End Sub

    <Shadowing("ResetUserFeedback@0")>
    Public Sub ResetUserFeedback()
        ' ResetUserFeedback and ClearUserFeedback invoke two separate target methods. What each
        ' one removes or keeps is decided there.
        Dim privateParams(-1) As System.Type
        Dim arguments(-1) As Object
        Me.m_privateObject.Invoke("ResetUserFeedback", privateParams, arguments)
    End Sub

    <Shadowing("ClearUserFeedback@0")>
    Public Sub ClearUserFeedback()
        Dim privateParams(-1) As System.Type
        Dim arguments(-1) As Object
        Me.m_privateObject.Invoke("ClearUserFeedback", privateParams, arguments)
    End Sub

    <Shadowing("UserSubmittedFeedbackCount")>
    Public ReadOnly Property UserSubmittedFeedbackCount As Integer
        <Shadowing("get_UserSubmittedFeedbackCount@0")>
        Get
            ' A count kept by the target and read fresh on each access.
            Dim privateParams(-1) As System.Type
            Dim arguments(-1) As Object
            Return DirectCast(Me.m_privateObject.Invoke("get_UserSubmittedFeedbackCount", privateParams, arguments), Integer)
        End Get
    End Property

    <Shadowing("AddEvent@1")>
    Public Sub AddEvent(ByRef newEvent As ITTEvent)
        Dim privateParams(0) As System.Type
        Dim arguments(0) As Object
        ' MakeByRefType records the parameter as passed ByRef, so Invoke matches the target's
        ' ByRef signature rather than a by-value one.
        privateParams(0) = BaseShadow.MakeByRefType(GetType(ITTEvent))
        arguments(0) = newEvent
        Me.m_privateObject.Invoke("AddEvent", privateParams, arguments)
        ' Reflection writes a ByRef result back into the argument array, not into newEvent.
        ' Copying arguments(0) back is what lets the caller see any replacement event the target
        ' assigned.
        newEvent = DirectCast(arguments(0), ITTEvent)
    End Sub

    <Shadowing("AddRankingData@1")>
    Public Function AddRankingData(ByVal oData As TTRankingData) As Boolean
        Dim privateParams(0) As System.Type
        Dim arguments(0) As Object
        privateParams(0) = GetType(TTRankingData)
        arguments(0) = oData
        Return DirectCast(Me.m_privateObject.Invoke("AddRankingData", privateParams, arguments), Boolean)
    End Function

    <Shadowing("FetchRankingData@1")>
    Public Function FetchRankingData(ByVal id As System.Guid) As TTRankingData
        ' The Guid is boxed into the argument array; the target looks up the ranking data by it.
        Dim privateParams(0) As System.Type
        Dim arguments(0) As Object
        privateParams(0) = GetType(System.Guid)
        arguments(0) = id
        Return DirectCast(Me.m_privateObject.Invoke("FetchRankingData", privateParams, arguments), TTRankingData)
    End Function

    <Shadowing("RemoveRankingData@1")>
    Public Function RemoveRankingData(ByVal id As System.Guid) As Boolean
        ' Same Guid pattern as FetchRankingData, returning the target's Boolean removal result.
        Dim privateParams(0) As System.Type
        Dim arguments(0) As Object
        privateParams(0) = GetType(System.Guid)
        arguments(0) = id
        Return DirectCast(Me.m_privateObject.Invoke("RemoveRankingData", privateParams, arguments), Boolean)
    End Function

    Public ReadOnly Property RankingData(ByVal index As Integer) As TTRankingData
        <Shadowing("get_RankingData@1")>
        Get
            ' Ranking data by position, forwarded as a one-Integer getter call.
            Dim privateParams(0) As System.Type
            Dim arguments(0) As Object
            privateParams(0) = GetType(Integer)
            arguments(0) = index
            Return DirectCast(Me.m_privateObject.Invoke("get_RankingData", privateParams, arguments), TTRankingData)
        End Get
    End Property

    <Shadowing("ContainsScreenshots")>
    Public ReadOnly Property ContainsScreenshots As Boolean
        <Shadowing("get_ContainsScreenshots@0")>
        Get
            ' The parameterless overload of get_ContainsScreenshots. The empty type array keeps it
            ' apart from the per-question overload below.
            Dim privateParams(-1) As System.Type
            Dim arguments(-1) As Object
            Return DirectCast(Me.m_privateObject.Invoke("get_ContainsScreenshots", privateParams, arguments), Boolean)
        End Get
    End Property

    Public ReadOnly Property ContainsScreenshots(ByVal specificQuestion As ITTQuestion) As Boolean
        <Shadowing("get_ContainsScreenshots@1")>
        Get
            Dim privateParams(0) As System.Type
            ' Typed as ITTQuestion so the one-argument overload is matched for any question
            ' implementation.
            privateParams(0) = GetType(ITTQuestion)
            Dim arguments(0) As Object
            arguments(0) = specificQuestion
            Dim result As Object
            result = Me.m_privateObject.Invoke("get_ContainsScreenshots", privateParams, arguments)
            Return DirectCast(result, [Boolean])
        End Get
    End Property

    <Shadowing("RaiseParticipantAdded@1")>
    Public Sub RaiseParticipantAdded(ByVal oParticipant As TTParticipant)
        ' The Raise methods call the target's event-raising members directly. A test can fire
        ' those events without first causing the condition that normally triggers them.
        Dim privateParams(0) As System.Type
        Dim arguments(0) As Object
        privateParams(0) = GetType(TTParticipant)
        arguments(0) = oParticipant
        Me.m_privateObject.Invoke("RaiseParticipantAdded", privateParams, arguments)
    End Sub

    <Shadowing("RaiseParticipantRemoved@0")>
    Public Sub RaiseParticipantRemoved()
        ' No arguments, so this matches the parameterless RaiseParticipantRemoved.
        Dim privateParams(-1) As System.Type
        Dim arguments(-1) As Object
        Me.m_privateObject.Invoke("RaiseParticipantRemoved", privateParams, arguments)
    End Sub

    <Shadowing("RaiseVersionRemoved@1")>
    Public Sub RaiseVersionRemoved(ByVal oversion As TTVersion)
        Dim privateParams(0) As System.Type
        Dim arguments(0) As Object
        ' The removed version is passed so the target can raise its event for that version.
        privateParams(0) = GetType(TTVersion)
        arguments(0) = oversion
        Me.m_privateObject.Invoke("RaiseVersionRemoved", privateParams, arguments)
    End Sub

    <Shadowing("RaiseQuestionChanged@1")>
    Public Sub RaiseQuestionChanged(ByVal oQuestion As TTQuestion)
        Dim privateParams(0) As System.Type
        Dim arguments(0) As Object
        ' Forwards the changed question to the target's raise method.
        privateParams(0) = GetType(TTQuestion)
        arguments(0) = oQuestion
        Me.m_privateObject.Invoke("RaiseQuestionChanged", privateParams, arguments)
    End Sub

    <Shadowing("RaiseFeedbackAdded@1")>
    Public Sub RaiseFeedbackAdded(ByVal oFeedback As Object)
        Dim privateParams(0) As System.Type
        Dim arguments(0) As Object
        ' The parameter is declared as Object, so any value matches the target signature by type.
        privateParams(0) = GetType(Object)
        Dim target As Object = oFeedback
        ' A shadow wrapper is replaced by its Target so the target receives the real object and
        ' not this accessor layer. For example, passing a TTSession_Accessor sends the session it
        ' wraps. Nothing and ordinary objects are passed on unchanged.
        If oFeedback IsNot Nothing Then
            Dim shadow As BaseShadow = TryCast(oFeedback, BaseShadow)
            If shadow IsNot Nothing Then
                target = shadow.Target
            Else
                target = oFeedback
            End If
        End If
        arguments(0) = target
        Me.m_privateObject.Invoke("RaiseFeedbackAdded", privateParams, arguments)
    End Sub

    <Shadowing("RaiseParticipantInfoChanged@1")>
    Public Sub RaiseParticipantInfoChanged(ByVal oParticipant As TTParticipant)
        Dim privateParams(0) As System.Type
        Dim arguments(0) As Object
        ' Same single-participant shape as RaiseParticipantAdded, aimed at the info-changed event.
        privateParams(0) = GetType(TTParticipant)
        arguments(0) = oParticipant
        Me.m_privateObject.Invoke("RaiseParticipantInfoChanged", privateParams, arguments)
    End Sub

    <Shadowing("RaiseParticipantListChanged@0")>
    Public Sub RaiseParticipantListChanged()
        ' Parameterless raise: the target decides what the list-changed notification carries.
        Dim privateParams(-1) As System.Type
        Dim arguments(-1) As Object
        Me.m_privateObject.Invoke("RaiseParticipantListChanged", privateParams, arguments)
    End Sub

    <Shadowing("RaiseWarningMessage@2")>
    Public Sub RaiseWarningMessage(ByVal iMessage As TTSessionCode, ByVal data As String)
        Dim privateParams(1) As System.Type
        Dim arguments(1) As Object
        ' The warning, error and progress raisers share one shape: a TTSessionCode followed by a
        ' String of extra data, in that order. Only the target member name differs.
        privateParams(0) = GetType(TTSessionCode)
        privateParams(1) = GetType(String)
        arguments(0) = iMessage
        arguments(1) = data
        Me.m_privateObject.Invoke("RaiseWarningMessage", privateParams, arguments)
    End Sub

    <Shadowing("RaiseErrorMessage@2")>
    Public Sub RaiseErrorMessage(ByVal iMessage As TTSessionCode, ByVal data As String)
        Dim privateParams(1) As System.Type
        Dim arguments(1) As Object
        ' Same code-then-data layout as RaiseWarningMessage.
        privateParams(0) = GetType(TTSessionCode)
        privateParams(1) = GetType(String)
        arguments(0) = iMessage
        arguments(1) = data
        Me.m_privateObject.Invoke("RaiseErrorMessage", privateParams, arguments)
    End Sub

    <Shadowing("RaiseProgressMessage@2")>
    Public Sub RaiseProgressMessage(ByVal iMessage As TTSessionCode, ByVal data As String)
        Dim privateParams(1) As System.Type
        Dim arguments(1) As Object
        ' Same code-then-data layout, routed to the progress raiser.
        privateParams(0) = GetType(TTSessionCode)
        privateParams(1) = GetType(String)
        arguments(0) = iMessage
        arguments(1) = data
        Me.m_privateObject.Invoke("RaiseProgressMessage", privateParams, arguments)
    End Sub

    <Shadowing("AcceptNewDevices")>
    Public Property AcceptNewDevices As Boolean
        <Shadowing("get_AcceptNewDevices@0")>
        Get
            Dim privateParams(-1) As System.Type
            Dim arguments(-1) As Object
            ' The getter and setter forward to separate target accessors, get_AcceptNewDevices and
            ' set_AcceptNewDevices. A value set here is read back from the target's own state.
            Return DirectCast(Me.m_privateObject.Invoke("get_AcceptNewDevices", privateParams, arguments), Boolean)
        End Get
        <Shadowing("set_AcceptNewDevices@1")>
        Set(ByVal value As Boolean)
            Dim privateParams(0) As System.Type
            Dim arguments(0) As Object
            ' One Boolean entry selects the setter, which takes the new value as its only
            ' argument.
            privateParams(0) = GetType(Boolean)
            arguments(0) = value
            Me.m_privateObject.Invoke("set_AcceptNewDevices", privateParams, arguments)
        End Set
    End Property

    <Shadowing("HasVersions")>
    Public ReadOnly Property HasVersions As Boolean
        <Shadowing("get_HasVersions@0")>
        Get
            Dim privateParams(-1) As System.Type
            Dim arguments(-1) As Object
            ' Read on each access from the target, with no local copy.
            Return DirectCast(Me.m_privateObject.Invoke("get_HasVersions", privateParams, arguments), Boolean)
        End Get
    End Property

    <Shadowing("AllowInvalidResponses")>
    Public ReadOnly Property AllowInvalidResponses As Boolean
        <Shadowing("get_AllowInvalidResponses@0")>
        Get
            Dim privateParams(-1) As System.Type
            Dim arguments(-1) As Object
            ' Read-only here: this wrapper exposes no setter for the flag.
            Return DirectCast(Me.m_privateObject.Invoke("get_AllowInvalidResponses", privateParams, arguments), Boolean)
        End Get
    End Property

    <Shadowing("HasRecordableData")>
    Public ReadOnly Property HasResponses As Boolean Implements ITTQuestionList_Accessor.HasResponses
        <Shadowing("get_HasRecordableData@0")>
        Get
            ' This property is named HasResponses but invokes get_HasRecordableData. Callers,
            ' including those going through ITTQuestionList_Accessor.HasResponses, observe
            ' whatever that target getter returns.
            Dim privateParams(-1) As System.Type
            Dim arguments(-1) As Object
            Return DirectCast(Me.m_privateObject.Invoke("get_HasRecordableData", privateParams, arguments), Boolean)
        End Get
    End Property

    <Shadowing("LastQuestion")>
    Public ReadOnly Property LastQuestion As TTQuestion
        <Shadowing("get_LastQuestion@0")>
        Get
            Dim privateParams(-1) As System.Type
            Dim arguments(-1) As Object
            ' Returns the target's last question cast to TTQuestion. A non-TTQuestion result would
            ' make DirectCast throw.
            Return DirectCast(Me.m_privateObject.Invoke("get_LastQuestion", privateParams, arguments), TTQuestion)
        End Get
    End Property
End Class
