' Wraps a library object of the ITTQuestionList type so tests can read its properties and call its
' methods through reflection. The shared constructor resolves the target type once from its
' assembly and type name. AttachShadow or the constructor then pairs an object with a
' PrivateObject, which the inherited m_privateObject holds. Each member puts its arguments in an
' Object array and their declared types in a matching Type array, invokes the target member by its
' compiled name, and casts the Object result back. A nested class does the same for the
' TTQuestionListType enumeration, whose values it reads as static fields.
Option Strict Off
Imports Microsoft.VisualStudio.TestTools.UnitTesting
Imports System.Collections.Generic

''' <summary>
''' Implements ITTQuestionList_Accessor so test code written against that interface can run on any
''' wrapped question list. Every member forwards to m_privateObject and keeps no state beyond the
''' shared type and the inherited PrivateObject.
''' </summary>
Public Class ITTQuestionList_Impl
    Inherits BaseShadow
    Implements ITTQuestionList_Accessor
    
    ''' <summary>
    ''' Filled once by the shared constructor and read by ShadowedType and AttachShadow. The nested
    ''' class declares its own field with this name, so code inside it reflects on the enumeration
    ''' rather than on the interface.
    ''' </summary>
    Protected Shared m_privateType As PrivateType
    
    Shared Sub New()
        ' The type is named only as strings, so renaming or moving the library type is not caught
        ' at compile time. The lookup fails instead, raising an exception the first time this
        ' class is used.
        m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.ITTQuestionList")
    End Sub
    
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub
    
    Public Shared Shadows ReadOnly Property ShadowedType() As PrivateType
        Get
            ' Exposes the resolved type so callers can reach static members or build more
            ' PrivateObject wrappers for the same type.
            Return m_privateType
        End Get
    End Property
    
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As ITTQuestionList_Impl
        ' Pairs the object with the resolved type, so later lookups by name resolve against that
        ' type's declared members.
        Return New ITTQuestionList_Impl(New PrivateObject(o, m_privateType))
    End Function
    
    <ShadowingAttribute("Text")>  _
    Public Overridable ReadOnly Property Text() As String Implements ITTQuestionList_Accessor.Text
        <ShadowingAttribute("get_Text@0")>  _
        Get
            ' Visual Basic declares arrays by upper bound, so (-1) gives an empty array. The empty
            ' Type array tells Invoke to bind the parameterless overload.
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            ' get_Text is the compiled getter of the Text property. Invoke calls it by that name
            ' and returns Object, which CType converts to String.
            Return CType(m_privateObject.Invoke("get_Text", paramTypes, args),String)
        End Get
    End Property
    
    <ShadowingAttribute("QuestionListType")>  _
    Public Overridable ReadOnly Property QuestionListType() As ITTQuestionList.TTQuestionListType Implements ITTQuestionList_Accessor.QuestionListType
        <ShadowingAttribute("get_QuestionListType@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            ' The cast uses the library enumeration's qualified path, which is a different type
            ' from the nested TTQuestionListType shadow class below even though both have the same
            ' simple name.
            Return CType(m_privateObject.Invoke("get_QuestionListType", paramTypes, args),TTSessionLibrary.ITTQuestionList.TTQuestionListType)
        End Get
    End Property
    
    <ShadowingAttribute("Questions")>  _
    Public Overridable ReadOnly Property Questions() As Global.System.Collections.Generic.IEnumerable(Of ITTQuestion) Implements ITTQuestionList_Accessor.Questions
        <ShadowingAttribute("get_Questions@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            ' CType only casts the reference that Invoke returned. It does not build a new
            ' sequence.
            Return CType(m_privateObject.Invoke("get_Questions", paramTypes, args),Global.System.Collections.Generic.IEnumerable(Of ITTQuestion))
        End Get
    End Property
    
    <ShadowingAttribute("Question")>  _
    Default Public Overridable ReadOnly Property Question(ByVal index As Integer) As ITTQuestion Implements ITTQuestionList_Accessor.Item
        <ShadowingAttribute("get_Question@1")>  _
        Get
            ' Both Question overloads invoke the same getter name, get_Question, so only the Type
            ' array chooses between them. Integer here selects the index overload, and String in
            ' the next property selects the key overload.
            Dim args(0) As Object
            args(0) = index
            Dim paramTypes(0) As System.Type
            paramTypes(0) = GetType(Integer)
            Return CType(m_privateObject.Invoke("get_Question", paramTypes, args),ITTQuestion)
        End Get
    End Property
    
    <ShadowingAttribute("Question")>  _
    Default Public Overridable ReadOnly Property Question(ByVal key As String) As ITTQuestion Implements ITTQuestionList_Accessor.Item
        <ShadowingAttribute("get_Question@1")>  _
        Get
            Dim args(0) As Object
            args(0) = key
            Dim paramTypes(0) As System.Type
            ' Because String is given explicitly, a Nothing key still binds to this overload. A
            ' null argument alone could not tell the two get_Question overloads apart.
            paramTypes(0) = GetType(String)
            Return CType(m_privateObject.Invoke("get_Question", paramTypes, args),ITTQuestion)
        End Get
    End Property
    
    <ShadowingAttribute("QuestionCount")>  _
    Public Overridable ReadOnly Property QuestionCount() As Integer Implements ITTQuestionList_Accessor.QuestionCount
        <ShadowingAttribute("get_QuestionCount@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            Return CType(m_privateObject.Invoke("get_QuestionCount", paramTypes, args),Integer)
        End Get
    End Property
    
    Public Overridable ReadOnly Property QuestionCount(ByVal questionType As TTQuestionType) As Integer Implements ITTQuestionList_Accessor.QuestionCount
        <ShadowingAttribute("get_QuestionCount@1")>  _
        Get
            ' This overload shares the name get_QuestionCount with the parameterless one. The
            ' one-entry Type array holding TTQuestionType is what selects it.
            Dim args(0) As Object
            ' A boxed enumeration value keeps its own enum type, so it matches the declared
            ' parameter type exactly.
            args(0) = questionType
            Dim paramTypes(0) As System.Type
            paramTypes(0) = GetType(TTQuestionType)
            Return CType(m_privateObject.Invoke("get_QuestionCount", paramTypes, args),Integer)
        End Get
    End Property
    
    <ShadowingAttribute("HasResponses")>  _
    Public Overridable ReadOnly Property HasResponses() As Boolean Implements ITTQuestionList_Accessor.HasResponses
        <ShadowingAttribute("get_HasResponses@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            Return CType(m_privateObject.Invoke("get_HasResponses", paramTypes, args),Boolean)
        End Get
    End Property
    
    <ShadowingAttribute("Narratives")>  _
    Public Overridable ReadOnly Property Narratives() As Global.System.Collections.Generic.List(Of TTNarrative) Implements ITTQuestionList_Accessor.Narratives
        <ShadowingAttribute("get_Narratives@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            Return CType(m_privateObject.Invoke("get_Narratives", paramTypes, args),Global.System.Collections.Generic.List(Of TTNarrative))
        End Get
    End Property
    
    Public Overridable ReadOnly Property Narratives(ByVal index As Integer) As TTNarrative Implements ITTQuestionList_Accessor.Narratives
        <ShadowingAttribute("get_Narratives@1")>  _
        Get
            Dim args(0) As Object
            args(0) = index
            Dim paramTypes(0) As System.Type
            ' get_Narratives is shared with the parameterless list getter above. The Integer entry
            ' selects the indexed overload.
            paramTypes(0) = GetType(Integer)
            Return CType(m_privateObject.Invoke("get_Narratives", paramTypes, args),TTNarrative)
        End Get
    End Property
    
    Public Overridable ReadOnly Property Participant(ByVal index As Integer) As TTParticipant Implements ITTQuestionList_Accessor.Participant
        <ShadowingAttribute("get_Participant@1")>  _
        Get
            Dim args(0) As Object
            args(0) = index
            Dim paramTypes(0) As System.Type
            ' Participant has an index overload and a device-ID overload under the same getter
            ' name. Integer here and String in the next property keep them apart.
            paramTypes(0) = GetType(Integer)
            Return CType(m_privateObject.Invoke("get_Participant", paramTypes, args),TTParticipant)
        End Get
    End Property
    
    Public Overridable ReadOnly Property Participant(ByVal deviceID As String) As TTParticipant Implements ITTQuestionList_Accessor.Participant
        <ShadowingAttribute("get_Participant@1")>  _
        Get
            Dim args(0) As Object
            args(0) = deviceID
            Dim paramTypes(0) As System.Type
            ' As with the key lookup, the explicit String type lets a Nothing deviceID still bind
            ' to this overload.
            paramTypes(0) = GetType(String)
            Return CType(m_privateObject.Invoke("get_Participant", paramTypes, args),TTParticipant)
        End Get
    End Property
    
    <ShadowingAttribute("Participants")>  _
    Public Overridable ReadOnly Property Participants() As Global.System.Collections.Generic.IEnumerable(Of TTParticipant) Implements ITTQuestionList_Accessor.Participants
        <ShadowingAttribute("get_Participants@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            Return CType(m_privateObject.Invoke("get_Participants", paramTypes, args),Global.System.Collections.Generic.IEnumerable(Of TTParticipant))
        End Get
    End Property
    
    <ShadowingAttribute("ParticipantCount")>  _
    Public Overridable ReadOnly Property ParticipantCount() As Integer Implements ITTQuestionList_Accessor.ParticipantCount
        <ShadowingAttribute("get_ParticipantCount@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            Return CType(m_privateObject.Invoke("get_ParticipantCount", paramTypes, args),Integer)
        End Get
    End Property
    
    <ShadowingAttribute("ActiveParticipants")>  _
    Public Overridable ReadOnly Property ActiveParticipants() As Global.System.Collections.Generic.IEnumerable(Of TTParticipant) Implements ITTQuestionList_Accessor.ActiveParticipants
        <ShadowingAttribute("get_ActiveParticipants@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            Return CType(m_privateObject.Invoke("get_ActiveParticipants", paramTypes, args),Global.System.Collections.Generic.IEnumerable(Of TTParticipant))
        End Get
    End Property
    
    <ShadowingAttribute("ActiveParticipantsCount")>  _
    Public Overridable ReadOnly Property ActiveParticipantsCount() As Integer Implements ITTQuestionList_Accessor.ActiveParticipantsCount
        <ShadowingAttribute("get_ActiveParticipantsCount@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            Return CType(m_privateObject.Invoke("get_ActiveParticipantsCount", paramTypes, args),Integer)
        End Get
    End Property
    
    <ShadowingAttribute("AverageScore")>  _
    Public Overridable ReadOnly Property AverageScore() As Double Implements ITTQuestionList_Accessor.AverageScore
        <ShadowingAttribute("get_AverageScore@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            Return CType(m_privateObject.Invoke("get_AverageScore", paramTypes, args),Double)
        End Get
    End Property
    
    <ShadowingAttribute("BaseSession")>  _
    Public Overridable ReadOnly Property BaseSession() As TTSession Implements ITTQuestionList_Accessor.BaseSession
        <ShadowingAttribute("get_BaseSession@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            ' The TTSession comes back exactly as Invoke returned it, cast but not wrapped in an
            ' accessor.
            Return CType(m_privateObject.Invoke("get_BaseSession", paramTypes, args),TTSession)
        End Get
    End Property
    
    <ShadowingAttribute("IsMasterList")>  _
    Public Overridable ReadOnly Property IsMasterList() As Boolean Implements ITTQuestionList_Accessor.IsMasterList
        <ShadowingAttribute("get_IsMasterList@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            Return CType(m_privateObject.Invoke("get_IsMasterList", paramTypes, args),Boolean)
        End Get
    End Property
    
    <ShadowingAttribute("ContainsQuestion@1")>  _
    Public Overridable Function ContainsQuestion(ByVal oQuestion As ITTQuestion) As Boolean Implements ITTQuestionList_Accessor.ContainsQuestion
        Dim args(0) As Object
        args(0) = oQuestion
        Dim paramTypes(0) As System.Type
        ' Declaring the interface type lets Invoke bind the ContainsQuestion overload that takes
        ' ITTQuestion, whatever concrete class oQuestion has.
        paramTypes(0) = GetType(ITTQuestion)
        Return CType(m_privateObject.Invoke("ContainsQuestion", paramTypes, args),Boolean)
    End Function
    
    <ShadowingAttribute("BuildDemographics@0")>  _
    Public Overridable Function BuildDemographics() As Global.System.Collections.Generic.List(Of TTDemographic) Implements ITTQuestionList_Accessor.BuildDemographics
        Dim args(-1) As Object
        Dim paramTypes(-1) As System.Type
        ' Each read calls the target method again. This wrapper does not cache the list.
        Return CType(m_privateObject.Invoke("BuildDemographics", paramTypes, args),Global.System.Collections.Generic.List(Of TTDemographic))
    End Function
    
    <ShadowingAttribute("MoveQuestion@2")>  _
    Public Overridable Sub MoveQuestion(ByVal originalIndex As Integer, ByVal newIndex As Integer) Implements ITTQuestionList_Accessor.MoveQuestion
        ' The arguments follow the target's parameter order, originalIndex first. Both are
        ' Integer, so swapped values would still bind but would pass each index in the other's
        ' place.
        Dim args(1) As Object
        args(0) = originalIndex
        args(1) = newIndex
        Dim paramTypes(1) As System.Type
        paramTypes(0) = GetType(Integer)
        paramTypes(1) = GetType(Integer)
        ' MoveQuestion is a Sub, so the Object that Invoke returns is discarded.
        m_privateObject.Invoke("MoveQuestion", paramTypes, args)
    End Sub
    
    <ShadowingAttribute("MakeDirty@0")>  _
    Public Overridable Sub MakeDirty() Implements ITTQuestionList_Accessor.MakeDirty
        Dim args(-1) As Object
        Dim paramTypes(-1) As System.Type
        m_privateObject.Invoke("MakeDirty", paramTypes, args)
    End Sub
    
    ''' <summary>
    ''' Wraps the enumeration nested inside ITTQuestionList. In reflection names, + separates a
    ''' nested type from the type that contains it.
    ''' </summary>
    <ShadowingAttribute("Lorvonia.TTSessionLibrary.ITTQuestionList+TTQuestionListType")>  _
    Public Class TTQuestionListType
        Inherits BaseShadow
        
        Protected Shared m_privateType As PrivateType
        
        Shared Sub New()
            ' This is the nested class's own m_privateType, separate from the outer field, and it
            ' resolves the enumeration type.
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.ITTQuestionList+TTQuestionListType")
        End Sub
        
        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub
        
        Public Sub New()
            ' CType(Nothing, Object()) gives the null a type as an argument array, which selects
            ' the PrivateObject constructor that creates a new instance of the referenced type.
            ' For an enumeration, that instance is the default zero value.
            MyBase.New(New PrivateObject(m_privateType.ReferencedType, CType(Nothing,Object())))
        End Sub
        
        Public Shared Shadows ReadOnly Property ShadowedType() As PrivateType
            Get
                Return m_privateType
            End Get
        End Property
        
        Public Shared Shadows Function AttachShadow(ByVal o As Object) As ITTQuestionList_Impl.TTQuestionListType
            Return New ITTQuestionList_Impl.TTQuestionListType(New PrivateObject(o, m_privateType))
        End Function
        
        <ShadowingAttribute("value__")>  _
        Public Property value__() As Integer
            Get
                ' value__ is the field the compiler generates to hold an enumeration's underlying
                ' Integer. Reading and writing it goes straight to the wrapped instance's stored
                ' value.
                Return CType(m_privateObject.GetField("value__"),Integer)
            End Get
            Set
                ' Any Integer is accepted here, including one that matches none of the named
                ' members.
                m_privateObject.SetField("value__", value)
            End Set
        End Property
        
        <ShadowingAttribute("Unknown")>  _
        Public Shared ReadOnly Property Unknown() As ITTQuestionList.TTQuestionListType
            Get
                ' Enumeration members compile to static literal fields, so GetStaticField reads
                ' each named value from the type. Session and Version below work the same way.
                Return CType(m_privateType.GetStaticField("Unknown"),ITTQuestionList.TTQuestionListType)
            End Get
        End Property
        
        <ShadowingAttribute("Session")>  _
        Public Shared ReadOnly Property Session() As ITTQuestionList.TTQuestionListType
            Get
                Return CType(m_privateType.GetStaticField("Session"),ITTQuestionList.TTQuestionListType)
            End Get
        End Property
        
        <ShadowingAttribute("Version")>  _
        Public Shared ReadOnly Property Version() As ITTQuestionList.TTQuestionListType
            Get
                Return CType(m_privateType.GetStaticField("Version"),ITTQuestionList.TTQuestionListType)
            End Get
        End Property
    End Class
End Class
