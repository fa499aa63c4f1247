' Gives test code access to the non-public members of a wrapped session object by forwarding every
' property read, property write and method call through reflection. Each member builds two
' parallel arrays, one of parameter types and one of argument values, and hands both, with the
' target member's name, to m_privateObject.Invoke from the MSTest BaseShadow base. CType then
' converts the returned Object back to the declared type. Properties are reached through their
' get_ and set_ accessor method names, and methods by their own names. The type array selects
' among same-named overloads, so it must list the target's parameter types in order even when an
' argument is Nothing. Implementing ITTQuestionList_Accessor lets the same forwarding serve code
' that works through that interface.
Option Strict Off
Option Explicit On
Option Infer Off


Imports System.IO
Imports Microsoft.VisualStudio.TestTools.UnitTesting
Imports System.Text

Partial Public Class TTSession_Accessor
    Inherits BaseShadow
    Implements ITTQuestionList_Accessor


    <Shadowing("RepositoryID")>
    Public Shadows Property RepositoryID As System.Guid
        <Shadowing("get_RepositoryID@0")> Get
            ' An upper bound of -1 makes a zero-length array, so Invoke looks for a
            ' get_RepositoryID taking no parameters. For comparison, Dim o(0) gives length 1 and
            ' Dim o(2) gives length 3.
            Dim o(-1) As System.Type
            Dim x(-1) As Object
            ' Invoke returns Object, and CType unboxes it to Guid. If the target returned some
            ' other type, the conversion would throw instead of yielding a Guid.
            Return CType(m_privateObject.Invoke("get_RepositoryID", o, x), System.Guid)
        End Get
        <Shadowing("set_RepositoryID@1")> Set
            Dim o(0) As System.Type
            Dim x(0) As Object
            ' The type slot and the value slot share index 0. Invoke pairs them by position, so
            ' the setter is matched as set_RepositoryID(Guid) and receives value.
            o(0) = GetType(System.Guid)
            x(0) = value
            m_privateObject.Invoke("set_RepositoryID", o, x)
        End Set
    End Property

    ''' <summary>
    ''' MetaData uses the same get/set pair as RepositoryID, with the library's TTSessionMetaData
    ''' type in place of Guid in the setter's type array.
    ''' </summary>
    <Shadowing("MetaData")>
    Public Shadows Property MetaData As Lorvonia.TTSessionLibrary.TTSessionMetaData
        <Shadowing("get_MetaData@0")> Get
            Dim o(-1) As System.Type
            Dim x(-1) As Object
            Return CType(m_privateObject.Invoke("get_MetaData", o, x), Lorvonia.TTSessionLibrary.TTSessionMetaData)
        End Get
        <Shadowing("set_MetaData@1")> Set
            Dim o(0) As System.Type
            Dim x(0) As Object
            o(0) = GetType(Lorvonia.TTSessionLibrary.TTSessionMetaData)
            x(0) = value
            m_privateObject.Invoke("set_MetaData", o, x)
        End Set
    End Property

    <Shadowing("History")>
    Public Shadows Property History As Lorvonia.TTSessionLibrary.History
        <Shadowing("get_History@0")> Get
            Dim o(-1) As System.Type
            Dim x(-1) As Object
            Return CType(m_privateObject.Invoke("get_History", o, x), Lorvonia.TTSessionLibrary.History)
        End Get
        <Shadowing("set_History@1")> Set
            Dim o(0) As System.Type
            Dim x(0) As Object
            o(0) = GetType(Lorvonia.TTSessionLibrary.History)
            x(0) = value
            m_privateObject.Invoke("set_History", o, x)
        End Set
    End Property

    ''' <summary>
    ''' Read-only, so only get_SeatCount is forwarded and no setter name is referenced.
    ''' ActiveSeatCount and RuntimeSeatCount below do forward both accessors.
    ''' </summary>
    <Shadowing("SeatCount")>
    Public Shadows ReadOnly Property SeatCount As Integer
        <Shadowing("get_SeatCount@0")> Get
            Dim o(-1) As System.Type
            Dim x(-1) As Object
            Return CType(m_privateObject.Invoke("get_SeatCount", o, x), Integer)
        End Get
    End Property

    <Shadowing("ActiveSeatCount")>
    Public Shadows Property ActiveSeatCount As Integer
        <Shadowing("get_ActiveSeatCount@0")> Get
            Dim o(-1) As System.Type
            Dim x(-1) As Object
            Return CType(m_privateObject.Invoke("get_ActiveSeatCount", o, x), Integer)
        End Get
        <Shadowing("set_ActiveSeatCount@1")> Set
            Dim o(0) As System.Type
            Dim x(0) As Object
            ' GetType(Integer) is System.Int32, which must match the target setter's parameter
            ' type for Invoke to find it.
            o(0) = GetType(Integer)
            x(0) = value
            m_privateObject.Invoke("set_ActiveSeatCount", o, x)
        End Set
    End Property

    <Shadowing("RuntimeSeatCount")>
    Public Shadows Property RuntimeSeatCount As Integer
        <Shadowing("get_RuntimeSeatCount@0")> Get
            Dim o(-1) As System.Type
            Dim x(-1) As Object
            Return CType(m_privateObject.Invoke("get_RuntimeSeatCount", o, x), Integer)
        End Get
        <Shadowing("set_RuntimeSeatCount@1")> Set
            Dim o(0) As System.Type
            Dim x(0) As Object
            o(0) = GetType(Integer)
            x(0) = value
            m_privateObject.Invoke("set_RuntimeSeatCount", o, x)
        End Set
    End Property

    ''' <summary>
    ''' Both flag properties below forward only a getter and unbox the result to Boolean.
    ''' </summary>
    <Shadowing("IgnoreResultRestrictions")>
    Public Shadows ReadOnly Property IgnoreResultRestrictions As Boolean
        <Shadowing("get_IgnoreResultRestrictions@0")> Get
            Dim o(-1) As System.Type
            Dim x(-1) As Object
            Return CType(m_privateObject.Invoke("get_IgnoreResultRestrictions", o, x), Boolean)
        End Get
    End Property

    <Shadowing("IgnoreResultsRestrictionsWithoutMarketType")>
    Public Shadows ReadOnly Property IgnoreResultsRestrictionsWithoutMarketType As Boolean
        <Shadowing("get_IgnoreResultsRestrictionsWithoutMarketType@0")> Get
            Dim o(-1) As System.Type
            Dim x(-1) As Object
            Return CType(m_privateObject.Invoke("get_IgnoreResultsRestrictionsWithoutMarketType", o, x), Boolean)
        End Get
    End Property

    <Shadowing("Extension")>
    Public Shadows Property Extension As String
        <Shadowing("get_Extension@0")> Get
            Dim o(-1) As System.Type
            Dim x(-1) As Object
            ' When the target returns Nothing, CType to String passes Nothing through unchanged
            ' rather than failing.
            Return CType(m_privateObject.Invoke("get_Extension", o, x), String)
        End Get
        <Shadowing("set_Extension@1")> Set
            Dim o(0) As System.Type
            Dim x(0) As Object
            ' The parameter type is written out as GetType(String) rather than read from value. A
            ' setter call with Nothing therefore still resolves, because a null value carries no
            ' type of its own.
            o(0) = GetType(String)
            x(0) = value
            m_privateObject.Invoke("set_Extension", o, x)
        End Set
    End Property

    <Shadowing("Path")>
    Public Shadows Property Path As String
        <Shadowing("get_Path@0")> Get
            Dim o(-1) As System.Type
            Dim x(-1) As Object
            Return CType(m_privateObject.Invoke("get_Path", o, x), String)
        End Get
        <Shadowing("set_Path@1")> Set
            Dim o(0) As System.Type
            Dim x(0) As Object
            o(0) = GetType(String)
            x(0) = value
            m_privateObject.Invoke("set_Path", o, x)
        End Set
    End Property

    <Shadowing("PlainFileName")>
    Public Shadows Property PlainFileName As String
        <Shadowing("get_PlainFileName@0")> Get
            Dim o(-1) As System.Type
            Dim x(-1) As Object
            Return CType(m_privateObject.Invoke("get_PlainFileName", o, x), String)
        End Get
        <Shadowing("set_PlainFileName@1")> Set
            Dim o(0) As System.Type
            Dim x(0) As Object
            o(0) = GetType(String)
            x(0) = value
            m_privateObject.Invoke("set_PlainFileName", o, x)
        End Set
    End Property

    ''' <summary>
    ''' The TTParticipant type is fixed in o(0), so passing Nothing for participant still selects
    ''' the one-argument overload. What the license change does is decided by the target.
    ''' </summary>
    <Shadowing("SetInstructorLicense@1")>
    Public Shadows Sub SetInstructorLicense(participant As Lorvonia.TTSessionLibrary.TTParticipant)
        Dim o(0) As System.Type
        Dim x(0) As Object
        o(0) = GetType(Lorvonia.TTSessionLibrary.TTParticipant)
        x(0) = participant
        m_privateObject.Invoke("SetInstructorLicense", o, x)
    End Sub

    ''' <summary>
    ''' ClearInstructorLicenses and ReapplyInstructorLicenses each forward a parameterless call and
    ''' return nothing.
    ''' </summary>
    <Shadowing("ClearInstructorLicenses@0")>
    Public Shadows Sub ClearInstructorLicenses()
        Dim o(-1) As System.Type
        Dim x(-1) As Object
        m_privateObject.Invoke("ClearInstructorLicenses", o, x)
    End Sub

    <Shadowing("ReapplyInstructorLicenses@0")>
    Public Shadows Sub ReapplyInstructorLicenses()
        Dim o(-1) As System.Type
        Dim x(-1) As Object
        m_privateObject.Invoke("ReapplyInstructorLicenses", o, x)
    End Sub

    ''' <summary>
    ''' The object returned is whatever the target's AddAttendance produced, cast to TTAttendance.
    ''' </summary>
    <Shadowing("AddAttendance@0")>
    Public Shadows Function AddAttendance() As Lorvonia.TTSessionLibrary.TTAttendance
        Dim o(-1) As System.Type
        Dim x(-1) As Object
        Return CType(m_privateObject.Invoke("AddAttendance", o, x), Lorvonia.TTSessionLibrary.TTAttendance)
    End Function

    ''' <summary>
    ''' AttendanceList is a function, so it is invoked by its plain name. A property is reached
    ''' through its get_ name instead, as with get_Groups below.
    ''' </summary>
    <Shadowing("AttendanceList@0")>
    Public Shadows Function AttendanceList() As System.Collections.Generic.IEnumerable(Of Lorvonia.TTSessionLibrary.TTAttendance)
        Dim o(-1) As System.Type
        Dim x(-1) As Object
        Return CType(m_privateObject.Invoke("AttendanceList", o, x), System.Collections.Generic.IEnumerable(Of Lorvonia.TTSessionLibrary.TTAttendance))
    End Function

    ''' <summary>
    ''' The Integer is passed through as given. Checking Index against the target's range is left to
    ''' the target.
    ''' </summary>
    <Shadowing("Attendance@1")>
    Public Shadows Function Attendance(Index As Integer) As Lorvonia.TTSessionLibrary.TTAttendance
        Dim o(0) As System.Type
        Dim x(0) As Object
        o(0) = GetType(Integer)
        x(0) = Index
        Return CType(m_privateObject.Invoke("Attendance", o, x), Lorvonia.TTSessionLibrary.TTAttendance)
    End Function

    <Shadowing("GroupCount")>
    Public Shadows ReadOnly Property GroupCount As Integer
        <Shadowing("get_GroupCount@0")> Get
            Dim o(-1) As System.Type
            Dim x(-1) As Object
            Return CType(m_privateObject.Invoke("get_GroupCount", o, x), Integer)
        End Get
    End Property

    <Shadowing("Groups")>
    Public Shadows ReadOnly Property Groups As System.Collections.Generic.IEnumerable(Of Lorvonia.TTSessionLibrary.TTQuestionGroup)
        <Shadowing("get_Groups@0")> Get
            Dim o(-1) As System.Type
            Dim x(-1) As Object
            Return CType(m_privateObject.Invoke("get_Groups", o, x), System.Collections.Generic.IEnumerable(Of Lorvonia.TTSessionLibrary.TTQuestionGroup))
        End Get
    End Property

    ''' <summary>
    ''' A parameterized property compiles to a get_Group method that takes the index, so its type
    ''' array carries Integer and its value array carries the index.
    ''' </summary>
    Public Shadows ReadOnly Property Group(index As Integer) As Lorvonia.TTSessionLibrary.TTQuestionGroup
        <Shadowing("get_Group@1")> Get
            Dim o(0) As System.Type
            Dim x(0) As Object
            o(0) = GetType(Integer)
            x(0) = index
            Return CType(m_privateObject.Invoke("get_Group", o, x), Lorvonia.TTSessionLibrary.TTQuestionGroup)
        End Get
    End Property

    <Shadowing("AddGroup@0")>
    Public Shadows Function AddGroup() As Lorvonia.TTSessionLibrary.TTQuestionGroup
        Dim o(-1) As System.Type
        Dim x(-1) As Object
        Return CType(m_privateObject.Invoke("AddGroup", o, x), Lorvonia.TTSessionLibrary.TTQuestionGroup)
    End Function

    ''' <summary>
    ''' The group to remove is handed over as the target's own TTQuestionGroup type, matched by the
    ''' declared parameter type.
    ''' </summary>
    <Shadowing("RemoveGroup@1")>
    Public Shadows Sub RemoveGroup(oGroup As Lorvonia.TTSessionLibrary.TTQuestionGroup)
        Dim o(0) As System.Type
        Dim x(0) As Object
        o(0) = GetType(Lorvonia.TTSessionLibrary.TTQuestionGroup)
        x(0) = oGroup
        m_privateObject.Invoke("RemoveGroup", o, x)
    End Sub

    <Shadowing("Questions")>
    Public Shadows ReadOnly Property Questions As System.Collections.Generic.IEnumerable(Of Lorvonia.TTSessionLibrary.TTQuestion)
        <Shadowing("get_Questions@0")> Get
            Dim o(-1) As System.Type
            Dim x(-1) As Object
            Return CType(m_privateObject.Invoke("get_Questions", o, x), System.Collections.Generic.IEnumerable(Of Lorvonia.TTSessionLibrary.TTQuestion))
        End Get
    End Property

    <Shadowing("Narratives")>
    Public Shadows ReadOnly Property Narratives As System.Collections.Generic.List(Of Lorvonia.TTSessionLibrary.TTNarrative) Implements ITTQuestionList_Accessor.Narratives
        <Shadowing("get_Narratives@0")> Get
            Dim o(-1) As System.Type
            Dim x(-1) As Object
            Return CType(m_privateObject.Invoke("get_Narratives", o, x), System.Collections.Generic.List(Of Lorvonia.TTSessionLibrary.TTNarrative))
        End Get
    End Property

    ''' <summary>
    ''' This overload and the next one both invoke get_Question. Only o(0) tells them apart: Integer
    ''' here and String below. Changing that entry would reach a different target overload, or none
    ''' at all.
    ''' </summary>
    Public Shadows ReadOnly Property Question(index As Integer) As Lorvonia.TTSessionLibrary.TTQuestion
        <Shadowing("get_Question@1")> Get
            Dim o(0) As System.Type
            Dim x(0) As Object
            o(0) = GetType(Integer)
            x(0) = index
            Return CType(m_privateObject.Invoke("get_Question", o, x), Lorvonia.TTSessionLibrary.TTQuestion)
        End Get
    End Property

    ''' <summary>
    ''' With questionKey = "Q1", the arrays become o = {String} and x = {"Q1"}. Invoke then selects
    ''' the string-keyed get_Question, not the positional one.
    ''' </summary>
    Public Shadows ReadOnly Property Question(questionKey As String) As Lorvonia.TTSessionLibrary.TTQuestion
        <Shadowing("get_Question@1")> Get
            Dim o(0) As System.Type
            Dim x(0) As Object
            o(0) = GetType(String)
            x(0) = questionKey
            Return CType(m_privateObject.Invoke("get_Question", o, x), Lorvonia.TTSessionLibrary.TTQuestion)
        End Get
    End Property

    ''' <summary>
    ''' Shares the name get_Narratives with the parameterless Narratives property above. The
    ''' one-element Integer type array selects the indexed overload, and both properties satisfy
    ''' ITTQuestionList_Accessor.Narratives.
    ''' </summary>
    Public Shadows ReadOnly Property Narratives(index As Integer) As Lorvonia.TTSessionLibrary.TTNarrative Implements ITTQuestionList_Accessor.Narratives
        <Shadowing("get_Narratives@1")> Get
            Dim o(0) As System.Type
            Dim x(0) As Object
            o(0) = GetType(Integer)
            x(0) = index
            Return CType(m_privateObject.Invoke("get_Narratives", o, x), Lorvonia.TTSessionLibrary.TTNarrative)
        End Get
    End Property

    ''' <summary>
    ''' Looks up by Guid. What comes back when no narrative matches is decided by the target and
    ''' passed through by CType.
    ''' </summary>
    <Shadowing("FindNarrative@1")>
    Public Shadows Function FindNarrative(narrativeKey As System.Guid) As Lorvonia.TTSessionLibrary.TTNarrative
        Dim o(0) As System.Type
        Dim x(0) As Object
        o(0) = GetType(System.Guid)
        x(0) = narrativeKey
        Return CType(m_privateObject.Invoke("FindNarrative", o, x), Lorvonia.TTSessionLibrary.TTNarrative)
    End Function

    ''' <summary>
    ''' The interface member is Text, but the call reads the target's get_VersionName, as the
    ''' Shadowing names also record. Renaming either side requires keeping this string in step.
    ''' </summary>
    <Shadowing("VersionName")>
    Public Shadows ReadOnly Property Text As String Implements ITTQuestionList_Accessor.Text
        <Shadowing("get_VersionName@0")> Get
            Dim o(-1) As System.Type
            Dim x(-1) As Object
            Return CType(m_privateObject.Invoke("get_VersionName", o, x), String)
        End Get
    End Property

    ''' <summary>
    ''' The result is the library's TTSession itself, not a TTSession_Accessor, so its non-public
    ''' members are not reachable through it without a new accessor.
    ''' </summary>
    <Shadowing("BaseSession")>
    Public Shadows ReadOnly Property BaseSession As Lorvonia.TTSessionLibrary.TTSession Implements ITTQuestionList_Accessor.BaseSession
        <Shadowing("get_BaseSession@0")> Get
            Dim o(-1) As System.Type
            Dim x(-1) As Object
            Return CType(m_privateObject.Invoke("get_BaseSession", o, x), Lorvonia.TTSessionLibrary.TTSession)
        End Get
    End Property

    <Shadowing("IsMasterList")>
    Public Shadows ReadOnly Property IsMasterList As Boolean Implements ITTQuestionList_Accessor.IsMasterList
        <Shadowing("get_IsMasterList@0")> Get
            Dim o(-1) As System.Type
            Dim x(-1) As Object
            Return CType(m_privateObject.Invoke("get_IsMasterList", o, x), Boolean)
        End Get
    End Property

    ''' <summary>
    ''' The Object returned is cast to the nested TTQuestionListType enum declared in
    ''' ITTQuestionList.
    ''' </summary>
    <Shadowing("QuestionListType")>
    Public Shadows ReadOnly Property QuestionListType As ITTQuestionList.TTQuestionListType Implements ITTQuestionList_Accessor.QuestionListType
        <Shadowing("get_QuestionListType@0")> Get
            Dim o(-1) As System.Type
            Dim x(-1) As Object
            Return CType(m_privateObject.Invoke("get_QuestionListType", o, x), ITTQuestionList.TTQuestionListType)
        End Get
    End Property

    ''' <summary>
    ''' Private, so callers reach it only through ITTQuestionList_Accessor.Questions. It calls the
    ''' target's get_TTQuestions, which is distinct from the public Questions property above that
    ''' calls get_Questions.
    ''' </summary>
    <Shadowing("TTQuestions")>
    Private ReadOnly Property TTQuestions As System.Collections.Generic.IEnumerable(Of ITTQuestion) Implements ITTQuestionList_Accessor.Questions
        <Shadowing("get_TTQuestions@0")> Get
            Dim o(-1) As System.Type
            Dim x(-1) As Object
            Return CType(m_privateObject.Invoke("get_TTQuestions", o, x), System.Collections.Generic.IEnumerable(Of ITTQuestion))
        End Get
    End Property

    ''' <summary>
    ''' The target takes its writer ByRef. MakeByRefType turns the type into XmlWriter&amp;, and
    ''' Invoke only matches a ByRef parameter when the type array carries that reference form.
    ''' </summary>
    <Shadowing("SaveEvents@1")>
    Public Overloads Sub SaveEvents(ByRef xWriter As System.Xml.XmlWriter)
        Dim o(0) As System.Type
        Dim x(0) As Object
        o(0) = BaseShadow.MakeByRefType(GetType(System.Xml.XmlWriter))
        x(0) = xWriter
        m_privateObject.Invoke("SaveEvents", o, x)
        ' Reflection writes a reassigned ByRef argument back into the argument array. Copying x(0)
        ' into xWriter is what makes a writer replaced by the target visible to the caller.
        xWriter = CType(x(0), System.Xml.XmlWriter)
    End Sub

    <Shadowing("SaveAttendance@1")>
    Public Overloads Sub SaveAttendance(ByRef xWriter As System.Xml.XmlWriter)
        Dim o(0) As System.Type
        Dim x(0) As Object
        ' Same ByRef handling as SaveEvents: the reference type is needed for the match, and the
        ' readback after Invoke returns any replaced writer.
        o(0) = BaseShadow.MakeByRefType(GetType(System.Xml.XmlWriter))
        x(0) = xWriter
        m_privateObject.Invoke("SaveAttendance", o, x)
        xWriter = CType(x(0), System.Xml.XmlWriter)
    End Sub

    <Shadowing("Load@2")>
    Public Overloads Function Load(sData As Stream, Optional oCounts As QuestionTypeCounts = Nothing) As Boolean
        Dim o(1) As System.Type
        Dim x(1) As Object
        o(0) = GetType(System.IO.Stream)
        ' oCounts defaults to Nothing, but o(1) still names QuestionTypeCounts, so the
        ' two-parameter Load is found even when no counts object is supplied.
        o(1) = GetType(QuestionTypeCounts)
        x(0) = sData
        x(1) = oCounts
        ' The Boolean the target returns is unboxed and handed back unchanged. Its meaning is set
        ' by the target's Load.
        Return CType(m_privateObject.Invoke("Load", o, x), Boolean)
    End Function

    ''' <summary>
    ''' Each single-reader loader from here through LoadNarratives passes the same XmlReader object
    ''' on. Which nodes it consumes, and where it leaves the reader, is decided by the target
    ''' method.
    ''' </summary>
    <Shadowing("LoadLegacyEvents@1")>
    Public Overloads Sub LoadLegacyEvents(srData As System.Xml.XmlReader)
        Dim o(0) As System.Type
        Dim x(0) As Object
        o(0) = GetType(System.Xml.XmlReader)
        x(0) = srData
        m_privateObject.Invoke("LoadLegacyEvents", o, x)
    End Sub

    <Shadowing("LoadSessionEvents@1")>
    Public Overloads Sub LoadSessionEvents(srData As System.Xml.XmlReader)
        Dim o(0) As System.Type
        Dim x(0) As Object
        o(0) = GetType(System.Xml.XmlReader)
        x(0) = srData
        m_privateObject.Invoke("LoadSessionEvents", o, x)
    End Sub

    <Shadowing("LoadParticipantEvents@1")>
    Public Overloads Sub LoadParticipantEvents(srData As System.Xml.XmlReader)
        Dim o(0) As System.Type
        Dim x(0) As Object
        o(0) = GetType(System.Xml.XmlReader)
        x(0) = srData
        m_privateObject.Invoke("LoadParticipantEvents", o, x)
    End Sub

    <Shadowing("LoadAttendance@1")>
    Public Overloads Sub LoadAttendance(srData As System.Xml.XmlReader)
        Dim o(0) As System.Type
        Dim x(0) As Object
        o(0) = GetType(System.Xml.XmlReader)
        x(0) = srData
        m_privateObject.Invoke("LoadAttendance", o, x)
    End Sub

    <Shadowing("LoadFeedback@1")>
    Public Overloads Sub LoadFeedback(srData As System.Xml.XmlReader)
        Dim o(0) As System.Type
        Dim x(0) As Object
        o(0) = GetType(System.Xml.XmlReader)
        x(0) = srData
        m_privateObject.Invoke("LoadFeedback", o, x)
    End Sub

    <Shadowing("LoadMessages@1")>
    Public Overloads Sub LoadMessages(srData As System.Xml.XmlReader)
        Dim o(0) As System.Type
        Dim x(0) As Object
        o(0) = GetType(System.Xml.XmlReader)
        x(0) = srData
        m_privateObject.Invoke("LoadMessages", o, x)
    End Sub

    <Shadowing("LoadProperties@1")>
    Public Overloads Sub LoadProperties(srData As System.Xml.XmlReader)
        Dim o(0) As System.Type
        Dim x(0) As Object
        o(0) = GetType(System.Xml.XmlReader)
        x(0) = srData
        m_privateObject.Invoke("LoadProperties", o, x)
    End Sub

    <Shadowing("LoadResponders@1")>
    Public Overloads Sub LoadResponders(srData As System.Xml.XmlReader)
        Dim o(0) As System.Type
        Dim x(0) As Object
        o(0) = GetType(System.Xml.XmlReader)
        x(0) = srData
        m_privateObject.Invoke("LoadResponders", o, x)
    End Sub

    <Shadowing("LoadVersions@1")>
    Public Overloads Sub LoadVersions(srData As System.Xml.XmlReader)
        Dim o(0) As System.Type
        Dim x(0) As Object
        o(0) = GetType(System.Xml.XmlReader)
        x(0) = srData
        m_privateObject.Invoke("LoadVersions", o, x)
    End Sub

    <Shadowing("LoadQuestionGroups@1")>
    Public Overloads Sub LoadQuestionGroups(srData As System.Xml.XmlReader)
        Dim o(0) As System.Type
        Dim x(0) As Object
        o(0) = GetType(System.Xml.XmlReader)
        x(0) = srData
        m_privateObject.Invoke("LoadQuestionGroups", o, x)
    End Sub

    <Shadowing("LoadNarratives@1")>
    Public Overloads Sub LoadNarratives(srData As System.Xml.XmlReader)
        Dim o(0) As System.Type
        Dim x(0) As Object
        o(0) = GetType(System.Xml.XmlReader)
        x(0) = srData
        m_privateObject.Invoke("LoadNarratives", o, x)
    End Sub

    ''' <summary>
    ''' The optional values are filled in at the call site before the arrays are built. A call with
    ''' only a reader sends {reader, Nothing, False} against the types {XmlReader,
    ''' QuestionTypeCounts, Boolean}.
    ''' </summary>
    <Shadowing("LoadQuestionList@3")>
    Public Overloads Sub LoadQuestionList(srData As System.Xml.XmlReader, Optional oCounts As QuestionTypeCounts = Nothing, Optional allowAnonymousQuestions As Boolean = False)
        Dim o(2) As System.Type
        Dim x(2) As Object
        o(0) = GetType(System.Xml.XmlReader)
        o(1) = GetType(QuestionTypeCounts)
        o(2) = GetType(Boolean)
        x(0) = srData
        x(1) = oCounts
        ' The Boolean is boxed into the Object array. Its position must stay aligned with
        ' GetType(Boolean) at index 2.
        x(2) = allowAnonymousQuestions
        m_privateObject.Invoke("LoadQuestionList", o, x)
    End Sub

    ''' <summary>
    ''' Same three-slot shape as LoadQuestionList, but it forwards to the target's LoadQuestions.
    ''' </summary>
    <Shadowing("LoadQuestions@3")>
    Public Overloads Sub LoadQuestions(srData As System.Xml.XmlReader, Optional counts As QuestionTypeCounts = Nothing, Optional allowAnonymousQuestions As Boolean = False)
        Dim o(2) As System.Type
        Dim x(2) As Object
        o(0) = GetType(System.Xml.XmlReader)
        o(1) = GetType(QuestionTypeCounts)
        o(2) = GetType(Boolean)
        x(0) = srData
        x(1) = counts
        x(2) = allowAnonymousQuestions
        m_privateObject.Invoke("LoadQuestions", o, x)
    End Sub

    ''' <summary>
    ''' Each Raise wrapper from here on forwards to the target method of the same name, with or
    ''' without a single argument. Which events fire, and who handles them, is decided there.
    ''' </summary>
    <Shadowing("RaiseApplyInstructorLicense@0")>
    Public Shadows Sub RaiseApplyInstructorLicense()
        Dim o(-1) As System.Type
        Dim x(-1) As Object
        m_privateObject.Invoke("RaiseApplyInstructorLicense", o, x)
    End Sub

    <Shadowing("RaiseSessionLoaded@0")>
    Public Shadows Sub RaiseSessionLoaded()
        Dim o(-1) As System.Type
        Dim x(-1) As Object
        m_privateObject.Invoke("RaiseSessionLoaded", o, x)
    End Sub

    <Shadowing("RaiseQuestionAdded@1")>
    Public Shadows Sub RaiseQuestionAdded(oQuestion As Lorvonia.TTSessionLibrary.TTQuestion)
        Dim o(0) As System.Type
        Dim x(0) As Object
        ' The TTQuestion type is fixed in o(0), so Nothing can be forwarded and the one-argument
        ' overload is still matched.
        o(0) = GetType(Lorvonia.TTSessionLibrary.TTQuestion)
        x(0) = oQuestion
        m_privateObject.Invoke("RaiseQuestionAdded", o, x)
    End Sub

    <Shadowing("RaiseQuestionRemoved@1")>
    Public Shadows Sub RaiseQuestionRemoved(question As Lorvonia.TTSessionLibrary.TTQuestion)
        Dim o(0) As System.Type
        Dim x(0) As Object
        o(0) = GetType(Lorvonia.TTSessionLibrary.TTQuestion)
        x(0) = question
        m_privateObject.Invoke("RaiseQuestionRemoved", o, x)
    End Sub

    <Shadowing("RaiseResponseReceived@1")>
    Public Shadows Sub RaiseResponseReceived(oResponse As Lorvonia.TTSessionLibrary.TTResponse)
        Dim o(0) As System.Type
        Dim x(0) As Object
        o(0) = GetType(Lorvonia.TTSessionLibrary.TTResponse)
        x(0) = oResponse
        m_privateObject.Invoke("RaiseResponseReceived", o, x)
    End Sub

    <Shadowing("RaiseResponsesCleared@0")>
    Public Shadows Sub RaiseResponsesCleared()
        Dim o(-1) As System.Type
        Dim x(-1) As Object
        m_privateObject.Invoke("RaiseResponsesCleared", o, x)
    End Sub

    <Shadowing("RaiseParticipantReset@1")>
    Public Shadows Sub RaiseParticipantReset(oParticipant As Lorvonia.TTSessionLibrary.TTParticipant)
        Dim o(0) As System.Type
        Dim x(0) As Object
        o(0) = GetType(Lorvonia.TTSessionLibrary.TTParticipant)
        x(0) = oParticipant
        m_privateObject.Invoke("RaiseParticipantReset", o, x)
    End Sub

    ''' <summary>
    ''' RaiseVersionChanged and RaiseVersionAdded share one shape and differ only in the target
    ''' method name string.
    ''' </summary>
    <Shadowing("RaiseVersionChanged@1")>
    Public Shadows Sub RaiseVersionChanged(oVersion As Lorvonia.TTSessionLibrary.TTVersion)
        Dim o(0) As System.Type
        Dim x(0) As Object
        o(0) = GetType(Lorvonia.TTSessionLibrary.TTVersion)
        x(0) = oVersion
        m_privateObject.Invoke("RaiseVersionChanged", o, x)
    End Sub

    <Shadowing("RaiseVersionAdded@1")>
    Public Shadows Sub RaiseVersionAdded(oversion As Lorvonia.TTSessionLibrary.TTVersion)
        Dim o(0) As System.Type
        Dim x(0) As Object
        o(0) = GetType(Lorvonia.TTSessionLibrary.TTVersion)
        x(0) = oversion
        m_privateObject.Invoke("RaiseVersionAdded", o, x)
    End Sub

    ''' <summary>
    ''' The StringBuilder is a reference type, so text the target appends goes into the caller's own
    ''' builder with no readback step. This differs from the ByRef writers above.
    ''' </summary>
    <Shadowing("BuildHTMLStart@1")>
    Public Shadows Sub BuildHTMLStart(htmlText As StringBuilder)
        Dim o(0) As System.Type
        Dim x(0) As Object
        o(0) = GetType(System.Text.StringBuilder)
        x(0) = htmlText
        m_privateObject.Invoke("BuildHTMLStart", o, x)
    End Sub

    <Shadowing("BuildHTMLEnd@1")>
    Public Shadows Sub BuildHTMLEnd(htmlText As StringBuilder)
        Dim o(0) As System.Type
        Dim x(0) As Object
        o(0) = GetType(System.Text.StringBuilder)
        x(0) = htmlText
        m_privateObject.Invoke("BuildHTMLEnd", o, x)
    End Sub

    ''' <summary>
    ''' Returns the string the target produced from incoming. The caller's incoming string is not
    ''' changed, since .NET strings are immutable.
    ''' </summary>
    <Shadowing("ProcessHTMLForResponseWare@1")>
    Public Shadows Function ProcessHTMLForResponseWare(incoming As String) As String
        Dim o(0) As System.Type
        Dim x(0) As Object
        o(0) = GetType(String)
        x(0) = incoming
        Return CType(m_privateObject.Invoke("ProcessHTMLForResponseWare", o, x), String)
    End Function

    <Shadowing("ProcessHTMLForFullPath@1")>
    Public Shadows Function ProcessHTMLForFullPath(incoming As String) As String
        Dim o(0) As System.Type
        Dim x(0) As Object
        o(0) = GetType(String)
        x(0) = incoming
        Return CType(m_privateObject.Invoke("ProcessHTMLForFullPath", o, x), String)
    End Function

    ''' <summary>
    ''' Both parameters are Integer, so the type array cannot catch swapped arguments. With top = 10
    ''' and iParticipantDisplay = 2, x must be {10, 2}, and reversing it would silently pass 2 as
    ''' top.
    ''' </summary>
    <Shadowing("GetParticipantLeaderboard@2")>
    Public Shadows Function GetParticipantLeaderboard(top As Integer, iParticipantDisplay As Integer) As Lorvonia.TTSessionLibrary.TTResults
        Dim o(1) As System.Type
        Dim x(1) As Object
        o(0) = GetType(Integer)
        o(1) = GetType(Integer)
        x(0) = top
        x(1) = iParticipantDisplay
        Return CType(m_privateObject.Invoke("GetParticipantLeaderboard", o, x), Lorvonia.TTSessionLibrary.TTResults)
    End Function

End Class
