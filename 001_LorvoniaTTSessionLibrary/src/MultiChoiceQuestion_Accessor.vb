' Gives test code typed access to the members of the question type named in the shadowing
' attribute, including private ones, by routing every call through MSTest reflection helpers. A
' shared PrivateType, built once in the static constructor, serves the shared members and static
' fields. Each instance wraps one target object in a PrivateObject handed to the base accessor,
' and every instance member reaches the target through that inherited m_privateObject. Each
' wrapper packs a Type array and a matching Object array, invokes the member by name, and casts
' the boxed result back to the declared type. An accessor is made with AttachShadow or the
' PrivateObject constructor before any instance member is used.
Imports Microsoft.VisualStudio.TestTools.UnitTesting
Imports System.Threading

''' <summary>
''' The shadowing attribute ties this accessor to the full type name given as a string; that string,
''' and the member name strings used below, are matched by name at run time, so renaming a member in
''' the library breaks only the matching call here, and only when it runs.
''' </summary>
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.MultiChoiceQuestion")> _
Public Class MultiChoiceQuestion_Accessor
    Inherits TTQuestion_Accessor

    ''' <summary>
    ''' Gets the PrivateType object for type MultiChoiceQuestion
    ''' </summary>
    Protected Shared m_privateType As PrivateType

    ''' <summary>
    ''' Static constructor that initializes the reusable, cached PrivateType object
    ''' for type MultiChoiceQuestion
    ''' </summary>
    Shared Sub New()
        ' Runs once, before the first use of any shared member or the first instance. The assembly
        ' display name and the full type name must match the loaded library exactly. If this
        ' lookup throws, the runtime reports a TypeInitializationException on this and every later
        ' use of the class, not the original error.
        m_privateType = New PrivateType( _
            "TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", _
            "Lorvonia.TTSessionLibrary.MultiChoiceQuestion")
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="MultiChoiceQuestion_Accessor"/>
    ''' class without attaching to an instance of the shadowed type.
    ''' </summary>
    ''' <param name="o">The object that is being shadowed/</param>
    Public Sub New(ByVal o As PrivateObject)
        ' The wrapped PrivateObject goes to the base accessor, which exposes it as
        ' m_privateObject; every instance wrapper below dispatches through it, so an accessor
        ' built around a different object reaches that object's state instead.
        MyBase.New(o)
    End Sub

    ''' <summary>
    ''' Gets the PrivateType object for the type that this class
    ''' shadows.  This property allows access to the static members/methods of the
    ''' shadowed type.
    ''' </summary>
    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            ' Returns the single PrivateType cached by the static constructor, so every caller and
            ' every accessor instance share the same lookup object for shared members and static
            ' fields.
            Return m_privateType
        End Get
    End Property

    ''' <summary>
    ''' Attaches an instance of the <see cref="MultiChoiceQuestion_Accessor"/>
    ''' class to an existing instance of the shadowed type.
    ''' </summary>
    ''' <param name="o">The instance of a shadowed type to which to 
    ''' attach this accessor.</param>
    ''' <returns>A <see cref="MultiChoiceQuestion_Accessor"/>
    ''' object that shadows o.</returns>
    Public Shared Function AttachShadow(ByVal o As Object) As MultiChoiceQuestion_Accessor
        ' Pairs the given object with the cached PrivateType, so member lookups use that type
        ' rather than the object's own runtime type. Calling this twice on one object gives two
        ' accessors that both act on that same object.
        Return New MultiChoiceQuestion_Accessor( _
            New PrivateObject(o, m_privateType))
    End Function

    '''<summary>
    '''Save is a shadow for Save
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@2")> _
    Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter, Optional ByVal bQuestionList As Boolean = False)
        ' The two entries in paramTypes must list the target's parameter types in declaration
        ' order; reflection picks the overload by this exact list, so a wrong or missing entry
        ' makes the lookup fail at run time rather than at build time.
        Dim paramTypes(1) As System.Type
        paramTypes(0) = GetType(System.Xml.XmlWriter)
        ' MakeByRefType turns XmlWriter into XmlWriter&, which is how reflection sees a ByRef
        ' parameter; without it the signature would not match and no Save overload would be found.
        paramTypes(0) = paramTypes(0).MakeByRefType
        paramTypes(1) = GetType(Boolean)
        Dim paramValues(1) As Object
        ' The optional flag is always passed explicitly, so the target receives False when the
        ' caller leaves it out.
        paramValues(0) = xWriter
        paramValues(1) = bQuestionList
        ' For a ByRef parameter, reflection writes whatever the target left in that parameter back
        ' into paramValues(0) after the call.
        m_privateObject.Invoke("Save", paramTypes, paramValues)
        ' Copies that written-back value into the caller's ByRef variable, so if the target
        ' swapped in a different writer the caller now holds it; dropping this line would silently
        ' lose that change.
        xWriter = CType(paramValues(0), System.Xml.XmlWriter)
    End Sub

    '''<summary>
    '''SaveAnswers is a shadow for SaveAnswers
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SaveAnswers@1")> _
    Public Sub SaveAnswers(ByRef xWriter As System.Xml.XmlWriter)
        ' Same ByRef pattern as Save, with a single-element array because SaveAnswers takes only
        ' the writer.
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(System.Xml.XmlWriter)
        paramTypes(0) = paramTypes(0).MakeByRefType
        Dim paramValues(0) As Object
        paramValues(0) = xWriter
        ' After this call paramValues(0) holds the writer as the target left it, and the next line
        ' hands it back to the caller.
        m_privateObject.Invoke("SaveAnswers", paramTypes, paramValues)
        xWriter = CType(paramValues(0), System.Xml.XmlWriter)
    End Sub

    '''<summary>
    '''LoadFiles is a shadow for LoadFiles
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LoadFiles@1")> _
    Public Function LoadFiles(ByVal srdata As System.Xml.XmlReader) As Global.System.Collections.Generic.List(Of String)
        ' The reader is passed ByVal here, so its type stays plain XmlReader and nothing is copied
        ' back after the call.
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(System.Xml.XmlReader)
        Dim paramValues(0) As Object
        paramValues(0) = srdata
        ' CType on a reference type leaves Nothing as Nothing, so an empty result from the target
        ' reaches the caller as Nothing, not as an empty list.
        Dim returnValue As Global.System.Collections.Generic.List(Of String) = CType( _
            m_privateObject.Invoke("LoadFiles", paramTypes, paramValues), _
            Global.System.Collections.Generic.List(Of String))
        Return returnValue
    End Function

    '''<summary>
    '''LoadAnswers is a shadow for LoadAnswers
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LoadAnswers@1")> _
    Public Sub LoadAnswers(ByVal srData As System.Xml.XmlReader)
        ' Forwards the reader as the only argument; nothing comes back, so the effect is seen only
        ' through the question's state afterwards, for example through Answers or AnswerCount.
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(System.Xml.XmlReader)
        Dim paramValues(0) As Object
        paramValues(0) = srData
        m_privateObject.Invoke("LoadAnswers", paramTypes, paramValues)
    End Sub

    '''<summary>
    '''LoadChild is a shadow for LoadChild
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LoadChild@1")> _
    Public Overrides Function LoadChild(ByVal srData As System.Xml.XmlReader) As Boolean
        ' Overrides the base accessor's LoadChild, so code holding this object as a
        ' TTQuestion_Accessor also reaches the question's own LoadChild through this wrapper.
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(System.Xml.XmlReader)
        Dim paramValues(0) As Object
        paramValues(0) = srData
        ' The boxed result is unboxed to Boolean; if the invoked member returned Nothing, CType
        ' yields False.
        Dim returnValue As Boolean = CType( _
            m_privateObject.Invoke("LoadChild", paramTypes, paramValues), _
            Boolean)
        Return returnValue
    End Function

    '''<summary>
    '''Load is a shadow for Load
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Load@1")> _
    Public Overrides Sub Load(ByVal srData As System.Xml.XmlReader)
        ' Overrides the base accessor's Load; like LoadAnswers it returns nothing and works only
        ' through side effects on the wrapped question.
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(System.Xml.XmlReader)
        Dim paramValues(0) As Object
        paramValues(0) = srData
        m_privateObject.Invoke("Load", paramTypes, paramValues)
    End Sub

    '''<summary>
    '''Answers.get is a shadow for Answers.get
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Answers")> _
    Public ReadOnly Property Answers() As System.Collections.Generic.IEnumerable(Of TTAnswer)
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Answers@0")> _
        Get
            ' Dim with an upper bound of -1 makes zero-length arrays, which tells reflection the
            ' member takes no arguments. "get_Answers" is the runtime name of the property's
            ' getter method.
            Dim paramTypes(-1) As System.Type
            Dim paramValues(-1) As Object
            Dim returnValue As Global.System.Collections.Generic.IEnumerable(Of TTAnswer)
            ' The cast yields a sequence over the question's answers; enumerate it again after any
            ' AddAnswer or RemoveAnswer call rather than relying on what was read before.
            returnValue = CType(Me.m_privateObject.Invoke( _
                        "get_Answers", paramTypes, paramValues),  _
                        Global.System.Collections.Generic.IEnumerable(Of TTAnswer))
            Return returnValue
        End Get
    End Property

    '''<summary>
    '''Answers.get is a shadow for Answers.get
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Answers")> _
    Public ReadOnly Property Answers(ByVal answerIndex As Integer) As TTAnswer
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Answers@1")> _
        Get
            ' The single Integer entry is what separates this indexed getter from the
            ' parameterless get_Answers above; both share one method name, and only the parameter
            ' list picks which runs.
            Dim paramTypes(0) As System.Type
            paramTypes(0) = GetType(Integer)
            Dim paramValues(0) As Object
            ' The index goes through unchanged; what the target does with an index outside its
            ' range is up to the target.
            paramValues(0) = answerIndex
            Dim returnValue As TTAnswer
            returnValue = CType(Me.m_privateObject.Invoke( _
                        "get_Answers", paramTypes, paramValues),  _
                        TTAnswer)
            Return returnValue
        End Get
    End Property

    '''<summary>
    '''AnswerCount.get is a shadow for AnswerCount.get
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AnswerCount")> _
    Public ReadOnly Property AnswerCount() As Integer
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_AnswerCount@0")> _
        Get
            ' Returns the count as an Integer; a Nothing result from the invoked member would
            ' become 0 through CType.
            Dim paramTypes(-1) As System.Type
            Dim paramValues(-1) As Object
            Dim returnValue As Integer
            returnValue = CType(Me.m_privateObject.Invoke( _
                        "get_AnswerCount", paramTypes, paramValues),  _
                        Integer)
            Return returnValue
        End Get
    End Property

    '''<summary>
    '''AddAnswer is a shadow for AddAnswer
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddAnswer@3")> _
    Public Function AddAnswer(ByVal sAnswer As String, ByVal valueType As TTValueType, ByVal dPoints As Double) As TTAnswer
        ' This overload takes text, value type and points in that order; the three-entry type list
        ' keeps it apart from the two-argument and one-argument overloads that also start with
        ' String.
        Dim paramTypes(2) As System.Type
        paramTypes(0) = GetType(String)
        paramTypes(1) = GetType(TTValueType)
        paramTypes(2) = GetType(Double)
        Dim paramValues(2) As Object
        paramValues(0) = sAnswer
        paramValues(1) = valueType
        paramValues(2) = dPoints
        ' The returned TTAnswer is whatever the target returns for the new answer, so callers can
        ' change it right away or pass it to RemoveAnswer.
        Dim returnValue As TTAnswer = CType( _
            m_privateObject.Invoke("AddAnswer", paramTypes, paramValues), _
            TTAnswer)
        Return returnValue
    End Function

    '''<summary>
    '''AddAnswer is a shadow for AddAnswer
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddAnswer@1")> _
    Public Function AddAnswer(ByVal sAnswer As TTAnswer) As TTAnswer
        ' Takes a ready-made TTAnswer; only the parameter type separates this overload from the
        ' String overload further down, since both take one argument.
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(TTAnswer)
        Dim paramValues(0) As Object
        paramValues(0) = sAnswer
        Dim returnValue As TTAnswer = CType( _
            m_privateObject.Invoke("AddAnswer", paramTypes, paramValues), _
            TTAnswer)
        Return returnValue
    End Function

    '''<summary>
    '''AddAnswer is a shadow for AddAnswer
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddAnswer@2")> _
    Public Function AddAnswer(ByVal answerText As String, ByVal valueType As TTValueType) As TTAnswer
        ' Two-argument form with no points value; the type list String then TTValueType must match
        ' the declared order.
        Dim paramTypes(1) As System.Type
        paramTypes(0) = GetType(String)
        paramTypes(1) = GetType(TTValueType)
        Dim paramValues(1) As Object
        paramValues(0) = answerText
        paramValues(1) = valueType
        Dim returnValue As TTAnswer = CType( _
            m_privateObject.Invoke("AddAnswer", paramTypes, paramValues), _
            TTAnswer)
        Return returnValue
    End Function

    '''<summary>
    '''AddAnswer is a shadow for AddAnswer
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddAnswer@1")> _
    Public Function AddAnswer(ByVal answerText As String) As TTAnswer
        ' One-argument String form; the single String entry is what keeps reflection from picking
        ' the TTAnswer overload.
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(String)
        Dim paramValues(0) As Object
        paramValues(0) = answerText
        Dim returnValue As TTAnswer = CType( _
            m_privateObject.Invoke("AddAnswer", paramTypes, paramValues), _
            TTAnswer)
        Return returnValue
    End Function

    '''<summary>
    '''RemoveAnswer is a shadow for RemoveAnswer
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RemoveAnswer@1")> _
    Public Sub RemoveAnswer(ByVal answerIndex As Integer)
        ' Removes by position; the Integer entry makes reflection pick this overload over the one
        ' that takes a TTAnswer.
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(Integer)
        Dim paramValues(0) As Object
        paramValues(0) = answerIndex
        m_privateObject.Invoke("RemoveAnswer", paramTypes, paramValues)
    End Sub

    '''<summary>
    '''RemoveAnswer is a shadow for RemoveAnswer
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RemoveAnswer@1")> _
    Public Sub RemoveAnswer(ByVal lookupAnswer As TTAnswer)
        ' Removes by object; the TTAnswer entry selects this overload, so the same name and
        ' argument count still reach a different method.
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(TTAnswer)
        Dim paramValues(0) As Object
        paramValues(0) = lookupAnswer
        m_privateObject.Invoke("RemoveAnswer", paramTypes, paramValues)
    End Sub

    '''<summary>
    '''ClearAnswers is a shadow for ClearAnswers
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ClearAnswers@0")> _
    Public Sub ClearAnswers()
        ' Zero-length arrays again mean no arguments; afterwards AnswerCount reflects whatever the
        ' target leaves after clearing.
        Dim paramTypes(-1) As System.Type
        Dim paramValues(-1) As Object
        m_privateObject.Invoke("ClearAnswers", paramTypes, paramValues)
    End Sub

    '''<summary>
    '''AnswerLookup is a shadow for AnswerLookup
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AnswerLookup@1")> _
    Public Function AnswerLookup(ByVal response As Integer) As TTAnswer
        ' Passes the response as an Integer and returns the answer the target maps it to, or
        ' Nothing if the target returns none.
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(Integer)
        Dim paramValues(0) As Object
        paramValues(0) = response
        Dim returnValue As TTAnswer = CType( _
            m_privateObject.Invoke("AnswerLookup", paramTypes, paramValues), _
            TTAnswer)
        Return returnValue
    End Function

    '''<summary>
    '''MoveAnswer is a shadow for MoveAnswer
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("MoveAnswer@2")> _
    Public Sub MoveAnswer(ByVal oldIndex As Integer, ByVal newIndex As Integer)
        ' Both parameters are Integer, so only their order tells them apart: the first value is
        ' the current position and the second the destination. Swapping them at a call site moves
        ' a different answer without any error.
        Dim paramTypes(1) As System.Type
        paramTypes(0) = GetType(Integer)
        paramTypes(1) = GetType(Integer)
        Dim paramValues(1) As Object
        paramValues(0) = oldIndex
        paramValues(1) = newIndex
        m_privateObject.Invoke("MoveAnswer", paramTypes, paramValues)
    End Sub

    '''<summary>
    '''SetAnswers is a shadow for SetAnswers
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SetAnswers@1")> _
    Public Sub SetAnswers(ByVal saAnswers() As String)
        ' GetType(String()) names the array type, matching a parameter declared as a String array.
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(String())
        Dim paramValues(0) As Object
        ' The whole array is stored as one element of paramValues, so the target receives it as a
        ' single argument; passing the array itself as paramValues would spread its strings over
        ' separate arguments.
        paramValues(0) = saAnswers
        m_privateObject.Invoke("SetAnswers", paramTypes, paramValues)
    End Sub

    '''<summary>
    '''HasCorrectAnswer is a shadow for HasCorrectAnswer
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("HasCorrectAnswer@1")> _
    Public Function HasCorrectAnswer(<System.Runtime.InteropServices.Optional()> ByVal answerNumber As Integer) As Boolean
        ' The Integer is always forwarded as the one argument, whatever value the caller supplies.
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(Integer)
        Dim paramValues(0) As Object
        paramValues(0) = answerNumber
        ' A Nothing result from the invoked member becomes False here through CType.
        Dim returnValue As Boolean = CType( _
            m_privateObject.Invoke( _
                "HasCorrectAnswer", paramTypes, paramValues), _
            Boolean)
        Return returnValue
    End Function

    '''<summary>
    '''HasAdvancedPoints.get is a shadow for HasAdvancedPoints.get
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("HasAdvancedPoints")> _
    Public ReadOnly Property HasAdvancedPoints() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_HasAdvancedPoints@0")> _
        Get
            ' Read-only, so there is no setter; to change the outcome, change the answers or their
            ' points through the members above.
            Dim paramTypes(-1) As System.Type
            Dim paramValues(-1) As Object
            Dim returnValue As Boolean
            returnValue = CType(Me.m_privateObject.Invoke( _
                        "get_HasAdvancedPoints", paramTypes, paramValues),  _
                        Boolean)
            Return returnValue
        End Get
    End Property

    '''<summary>
    '''Valid.get is a shadow for Valid.get
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Valid")> _
    Public Overridable ReadOnly Property Valid() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Valid@0")> _
        Get
            ' Returns whatever String the target's Valid getter yields, passed through unchanged,
            ' Nothing included.
            Dim paramTypes(-1) As System.Type
            Dim paramValues(-1) As Object
            Dim returnValue As String
            returnValue = CType(Me.m_privateObject.Invoke( _
                        "get_Valid", paramTypes, paramValues),  _
                        String)
            Return returnValue
        End Get
    End Property

    '''<summary>
    '''AddToParticipantList is a shadow for AddToParticipantList
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddToParticipantList@0")> _
    Public Overrides Sub AddToParticipantList()
        ' Overrides the base accessor's member and forwards with no arguments; any effect is on
        ' the wrapped question's own state.
        Dim paramTypes(-1) As System.Type
        Dim paramValues(-1) As Object
        m_privateObject.Invoke("AddToParticipantList", paramTypes, paramValues)
    End Sub

    '''<summary>
    '''AllOrNothingScoring.get is a shadow for AllOrNothingScoring.get
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AllOrNothingScoring")> _
    Public Property AllOrNothingScoring() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_AllOrNothingScoring@0")> _
        Get
            ' Reads through the property getter; the _allOrNothingScoring wrapper further down
            ' reads the backing field directly instead.
            Dim paramTypes(-1) As System.Type
            Dim paramValues(-1) As Object
            Dim returnValue As Boolean
            returnValue = CType(Me.m_privateObject.Invoke( _
                        "get_AllOrNothingScoring", paramTypes, paramValues),  _
                        Boolean)
            Return returnValue
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_AllOrNothingScoring@1")> _
        Set(ByVal value As Boolean)
            ' Writes through the property setter, so any logic in set_AllOrNothingScoring runs,
            ' unlike a write through _allOrNothingScoring.
            Dim paramTypes(0) As System.Type
            paramTypes(0) = GetType(Boolean)
            Dim paramValues(0) As Object
            paramValues(0) = value
            Me.m_privateObject.Invoke("set_AllOrNothingScoring", paramTypes, paramValues)
        End Set
    End Property

    '''<summary>
    '''Score is a shadow for Score
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Score@0")> _
    Public Overrides Sub Score()
        ' Takes no arguments and returns nothing; results appear only in the question's state, for
        ' example through GetResults.
        Dim paramTypes(-1) As System.Type
        Dim paramValues(-1) As Object
        m_privateObject.Invoke("Score", paramTypes, paramValues)
    End Sub

    '''<summary>
    '''EmptyAnswerText.get is a shadow for EmptyAnswerText.get
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EmptyAnswerText")> _
    Public Shared ReadOnly Property EmptyAnswerText() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_EmptyAnswerText@0")> _
        Get
            ' Shared, so it uses the cached PrivateType's InvokeStatic and needs no accessor
            ' instance or target object.
            Dim paramTypes(-1) As System.Type
            Dim paramValues(-1) As Object
            Dim returnValue As String
            returnValue = CType(m_privateType.InvokeStatic( _
                        "get_EmptyAnswerText", paramTypes, paramValues),  _
                        String)
            Return returnValue
        End Get
    End Property

    '''<summary>
    '''ResponseLimit.get is a shadow for ResponseLimit.get
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ResponseLimit")> _
    Public Overridable Property ResponseLimit() As Integer
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ResponseLimit@0")> _
        Get
            ' Reads through the getter; _responseLimit below gives the raw field without going
            ' through this property.
            Dim paramTypes(-1) As System.Type
            Dim paramValues(-1) As Object
            Dim returnValue As Integer
            returnValue = CType(Me.m_privateObject.Invoke( _
                        "get_ResponseLimit", paramTypes, paramValues),  _
                        Integer)
            Return returnValue
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_ResponseLimit@1")> _
        Set(ByVal value As Integer)
            ' The Integer value is boxed into paramValues and unboxed by the target's setter; a
            ' mismatch between this type entry and the real setter's parameter makes the lookup
            ' fail.
            Dim paramTypes(0) As System.Type
            paramTypes(0) = GetType(Integer)
            Dim paramValues(0) As Object
            paramValues(0) = value
            Me.m_privateObject.Invoke("set_ResponseLimit", paramTypes, paramValues)
        End Set
    End Property

    '''<summary>
    '''IsRandomized.get is a shadow for IsRandomized.get
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsRandomized")> _
    Public ReadOnly Property IsRandomized() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsRandomized@0")> _
        Get
            ' Read-only; it can only be observed through this wrapper, not set.
            Dim paramTypes(-1) As System.Type
            Dim paramValues(-1) As Object
            Dim returnValue As Boolean
            returnValue = CType(Me.m_privateObject.Invoke( _
                        "get_IsRandomized", paramTypes, paramValues),  _
                        Boolean)
            Return returnValue
        End Get
    End Property

    '''<summary>
    '''MaxPoints.get is a shadow for MaxPoints.get
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("MaxPoints")> _
    Public Overrides ReadOnly Property MaxPoints() As Double
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_MaxPoints@0")> _
        Get
            ' Overrides the base accessor's MaxPoints, so base-typed code reading MaxPoints on
            ' this accessor reaches the question's own getter.
            Dim paramTypes(-1) As System.Type
            Dim paramValues(-1) As Object
            Dim returnValue As Double
            returnValue = CType(Me.m_privateObject.Invoke( _
                        "get_MaxPoints", paramTypes, paramValues),  _
                        Double)
            Return returnValue
        End Get
    End Property

    '''<summary>
    '''FirstResponseOnly.get is a shadow for FirstResponseOnly.get
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("FirstResponseOnly")> _
    Public Overrides Property FirstResponseOnly() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_FirstResponseOnly@0")> _
        Get
            ' Overridable in the base accessor and overridden here, so both the getter and setter
            ' route to the wrapped question's own accessors.
            Dim paramTypes(-1) As System.Type
            Dim paramValues(-1) As Object
            Dim returnValue As Boolean
            returnValue = CType(Me.m_privateObject.Invoke( _
                        "get_FirstResponseOnly", paramTypes, paramValues),  _
                        Boolean)
            Return returnValue
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_FirstResponseOnly@1")> _
        Set(ByVal value As Boolean)
            ' The Boolean goes through the property setter, not straight to a field.
            Dim paramTypes(0) As System.Type
            paramTypes(0) = GetType(Boolean)
            Dim paramValues(0) As Object
            paramValues(0) = value
            Me.m_privateObject.Invoke("set_FirstResponseOnly", paramTypes, paramValues)
        End Set
    End Property

    '''<summary>
    '''TPQuestionType.get is a shadow for TPQuestionType.get
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TPQuestionType")> _
    Public Overrides ReadOnly Property TPQuestionType() As TTQuestionType
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_TPQuestionType@0")> _
        Get
            ' The boxed enum returned by reflection is converted back to TTQuestionType; the value
            ' is passed through, not mapped.
            Dim paramTypes(-1) As System.Type
            Dim paramValues(-1) As Object
            Dim returnValue As TTQuestionType
            returnValue = CType(Me.m_privateObject.Invoke( _
                        "get_TPQuestionType", paramTypes, paramValues),  _
                        TTQuestionType)
            Return returnValue
        End Get
    End Property

    '''<summary>
    '''BaseQuestionType.get is a shadow for BaseQuestionType.get
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BaseQuestionType")> _
    Public Overrides ReadOnly Property BaseQuestionType() As TTQuestionType
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_BaseQuestionType@0")> _
        Get
            ' Same pattern as TPQuestionType but through get_BaseQuestionType; the two can return
            ' different values, and this wrapper reports each as the target gives it.
            Dim paramTypes(-1) As System.Type
            Dim paramValues(-1) As Object
            Dim returnValue As TTQuestionType
            returnValue = CType(Me.m_privateObject.Invoke( _
                        "get_BaseQuestionType", paramTypes, paramValues),  _
                        TTQuestionType)
            Return returnValue
        End Get
    End Property

    '''<summary>
    '''AddSingleResponse is a shadow for AddSingleResponse
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddSingleResponse@3")> _
    Public Function AddSingleResponse(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As Date) As TTResponse
        ' The order String, String, Date must match the target's parameters; swapping device and
        ' response would still bind, since both are String, but would pass the values to the wrong
        ' parameters.
        Dim paramTypes(2) As System.Type
        paramTypes(0) = GetType(String)
        paramTypes(1) = GetType(String)
        paramTypes(2) = GetType(Date)
        Dim paramValues(2) As Object
        paramValues(0) = deviceID
        paramValues(1) = response
        paramValues(2) = timeStamp
        ' The TTResponse returned is what the target creates or returns for this input, and may be
        ' Nothing if the target returns none.
        Dim returnValue As TTResponse = CType( _
            m_privateObject.Invoke( _
                "AddSingleResponse", paramTypes, paramValues), _
            TTResponse)
        Return returnValue
    End Function

    '''<summary>
    '''VerifyResponse is a shadow for VerifyResponse
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("VerifyResponse@1")> _
    Public Function VerifyResponse(ByVal response As String) As String
        ' Sends the raw response string and hands back the String the target returns, unchanged.
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(String)
        Dim paramValues(0) As Object
        paramValues(0) = response
        Dim returnValue As String = CType( _
            m_privateObject.Invoke( _
                "VerifyResponse", paramTypes, paramValues), _
            String)
        Return returnValue
    End Function

    '''<summary>
    '''AddResponse is a shadow for AddResponse
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddResponse@3")> _
    Public Overrides Function AddResponse(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As Date) As TTResponse
        ' Same argument layout as AddSingleResponse but reaches the overridable AddResponse, which
        ' is the member whose static local is exposed by AddResponseInBlock below.
        Dim paramTypes(2) As System.Type
        paramTypes(0) = GetType(String)
        paramTypes(1) = GetType(String)
        paramTypes(2) = GetType(Date)
        Dim paramValues(2) As Object
        paramValues(0) = deviceID
        paramValues(1) = response
        paramValues(2) = timeStamp
        Dim returnValue As TTResponse = CType( _
            m_privateObject.Invoke( _
                "AddResponse", paramTypes, paramValues), _
            TTResponse)
        Return returnValue
    End Function

    '''<summary>
    '''ScoreSingle is a shadow for ScoreSingle
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ScoreSingle@1")> _
    Public Function ScoreSingle(ByVal response As TTResponse) As Double
        ' Scores one response object; the Double result is unboxed from the invoked member's
        ' return value.
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(TTResponse)
        Dim paramValues(0) As Object
        paramValues(0) = response
        Dim returnValue As Double = CType( _
            m_privateObject.Invoke( _
                "ScoreSingle", paramTypes, paramValues), _
            Double)
        Return returnValue
    End Function

    '''<summary>
    '''InternalScore is a shadow for InternalScore
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("InternalScore@1")> _
    Public Overrides Function InternalScore(ByVal response As TTResponse) As Double
        ' Overrides the base accessor's InternalScore, so code calling it through a
        ' TTQuestion_Accessor reference reaches the question's own scoring.
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(TTResponse)
        Dim paramValues(0) As Object
        paramValues(0) = response
        Dim returnValue As Double = CType( _
            m_privateObject.Invoke( _
                "InternalScore", paramTypes, paramValues), _
            Double)
        Return returnValue
    End Function

    '''<summary>
    '''HighestResponse.get is a shadow for HighestResponse.get
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("HighestResponse")> _
    Public ReadOnly Property HighestResponse() As Integer
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_HighestResponse@0")> _
        Get
            ' Read-only view of the value also reachable as _highestResponse below, which reads
            ' the field without the getter.
            Dim paramTypes(-1) As System.Type
            Dim paramValues(-1) As Object
            Dim returnValue As Integer
            returnValue = CType(Me.m_privateObject.Invoke( _
                        "get_HighestResponse", paramTypes, paramValues),  _
                        Integer)
            Return returnValue
        End Get
    End Property

    '''<summary>
    '''GetResults is a shadow for GetResults
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetResults@0")> _
    Public Overrides Function GetResults() As TTResults
        ' Parameterless overload; the empty type array is what picks it over the overload that
        ' takes a collection.
        Dim paramTypes(-1) As System.Type
        Dim paramValues(-1) As Object
        Dim returnValue As TTResults = CType( _
            m_privateObject.Invoke( _
                "GetResults", paramTypes, paramValues), _
            TTResults)
        Return returnValue
    End Function

    '''<summary>
    '''GetResults is a shadow for GetResults
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetResults@1")> _
    Public Overrides Function GetResults( _
            ByVal oList As Global.System.Collections.Generic.ICollection(  _
                Of TTParticipant) _
            ) As TTResults
        Dim paramTypes(0) As System.Type
        ' The type entry must be the declared interface ICollection(Of TTParticipant), not the
        ' runtime type of oList, or the overload lookup does not match.
        paramTypes(0) = GetType(Global.System.Collections.Generic.ICollection(  _
                Of TTParticipant))
        Dim paramValues(0) As Object
        paramValues(0) = oList
        Dim returnValue As TTResults = CType( _
            m_privateObject.Invoke( _
                "GetResults", paramTypes, paramValues), _
            TTResults)
        Return returnValue
    End Function

    '''<summary>
    '''IsGraded.get is a shadow for IsGraded.get
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsGraded")> _
    Public Overrides ReadOnly Property IsGraded() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsGraded@0")> _
        Get
            ' Read-only; forwards to get_IsGraded and returns its Boolean.
            Dim paramTypes(-1) As System.Type
            Dim paramValues(-1) As Object
            Dim returnValue As Boolean
            returnValue = CType(Me.m_privateObject.Invoke( _
                        "get_IsGraded", paramTypes, paramValues),  _
                        Boolean)
            Return returnValue
        End Get
    End Property

    '''<summary>
    '''GetBullet is a shadow for GetBullet
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetBullet@1")> _
    Public Function GetBullet(ByVal lookupAnswer As TTAnswer) As String
        ' Takes a TTAnswer; both GetBullet wrappers carry the same shadowing tag, and only the
        ' type entry decides which target overload runs.
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(TTAnswer)
        Dim paramValues(0) As Object
        paramValues(0) = lookupAnswer
        Dim returnValue As String = CType( _
            m_privateObject.Invoke( _
                "GetBullet", paramTypes, paramValues), _
            String)
        Return returnValue
    End Function

    '''<summary>
    '''GetBullet is a shadow for GetBullet
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetBullet@1")> _
    Public Function GetBullet(ByVal bulletIndex As Integer) As String
        ' Takes an Integer position; the Integer type entry selects this overload over the
        ' TTAnswer one.
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(Integer)
        Dim paramValues(0) As Object
        paramValues(0) = bulletIndex
        Dim returnValue As String = CType( _
            m_privateObject.Invoke( _
                "GetBullet", paramTypes, paramValues), _
            String)
        Return returnValue
    End Function

    '''<summary>
    '''GenerateQuestionHTML is a shadow for GenerateQuestionHTML
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GenerateQuestionHTML@2")> _
    Public Overridable Function GenerateQuestionHTML(ByVal showCorrectAnswer As Boolean, ByVal displayAnswers() As TTAnswer) As String
        ' Parameter order is Boolean then answer array here, the reverse of
        ' GenerateResponseWareQuestionHTML below; each type array mirrors its own target, so keep
        ' the order when editing either one.
        Dim paramTypes(1) As System.Type
        paramTypes(0) = GetType(Boolean)
        ' GetType(TTAnswer()) names the array type so it matches the array parameter.
        paramTypes(1) = GetType(TTAnswer())
        Dim paramValues(1) As Object
        paramValues(0) = showCorrectAnswer
        paramValues(1) = displayAnswers
        Dim returnValue As String = CType( _
            m_privateObject.Invoke( _
                "GenerateQuestionHTML", paramTypes, paramValues), _
            String)
        Return returnValue
    End Function

    '''<summary>
    '''GetQuestionHTML is a shadow for GetQuestionHTML
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetQuestionHTML@1")> _
    Public Overrides Function GetQuestionHTML(Optional ByVal showCorrectAnswer As Boolean = False) As String
        ' The optional flag is always passed, so leaving it out sends False.
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(Boolean)
        Dim paramValues(0) As Object
        paramValues(0) = showCorrectAnswer
        Dim returnValue As String = CType( _
            m_privateObject.Invoke( _
                "GetQuestionHTML", paramTypes, paramValues), _
            String)
        Return returnValue
    End Function

    '''<summary>
    '''MCBase.get is a shadow for MCBase.get
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("MCBase")> _
    Public ReadOnly Property MCBase() As MultiChoiceQuestion
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_MCBase@0")> _
        Get
            ' Returns the raw MultiChoiceQuestion, not an accessor, so only its public members are
            ' reachable from the result unless it is wrapped with AttachShadow.
            Dim paramTypes(-1) As System.Type
            Dim paramValues(-1) As Object
            Dim returnvalue As MultiChoiceQuestion
            returnvalue = CType(Me.m_privateObject.Invoke( _
                        "get_MCBase", paramTypes, paramValues),  _
                        MultiChoiceQuestion)
            Return returnvalue
        End Get
    End Property

    '''<summary>
    '''BuildHTMLAnswerTable is a shadow for BuildHTMLAnswerTable
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BuildHTMLAnswerTable@3")> _
    Public Sub BuildHTMLAnswerTable(ByVal newHtml As System.Text.StringBuilder, ByVal displayAnswers As TTAnswer(), ByVal showCorrectAnswer As Boolean)
        ' Returns nothing; output comes back through the StringBuilder, which is the same object
        ' the caller passed, so text the target appends is visible to the caller after the call.
        Dim paramTypes(2) As System.Type
        paramTypes(0) = GetType(System.Text.StringBuilder)
        paramTypes(1) = GetType(TTAnswer())
        paramTypes(2) = GetType(Boolean)
        Dim paramValues(2) As Object
        ' Argument order is builder, answer array, flag, matching the type entries above.
        paramValues(0) = newHtml
        paramValues(1) = displayAnswers
        paramValues(2) = showCorrectAnswer
        m_privateObject.Invoke( _
            "BuildHTMLAnswerTable", paramTypes, paramValues)
    End Sub

    '''<summary>
    '''GenerateResponseWareQuestionHTML is a shadow for GenerateResponseWareQuestionHTML
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GenerateResponseWareQuestionHTML@2")> _
    Public Overridable Function GenerateResponseWareQuestionHTML(ByVal displayAnswers() As TTAnswer, ByVal showCorrectAnswer As Boolean) As String
        ' Array comes first and the Boolean second here, as the type array states.
        Dim paramTypes(1) As System.Type
        paramTypes(0) = GetType(TTAnswer())
        paramTypes(1) = GetType(Boolean)
        Dim paramValues(1) As Object
        paramValues(0) = displayAnswers
        paramValues(1) = showCorrectAnswer
        Dim returnValue As String = CType( _
            m_privateObject.Invoke( _
                "GenerateResponseWareQuestionHTML", paramTypes, paramValues), _
            String)
        Return returnValue
    End Function

    '''<summary>
    '''GetResponseWareQuestionHTML is a shadow for GetResponseWareQuestionHTML
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetResponseWareQuestionHTML@1")> _
    Public Overrides Function GetResponseWareQuestionHTML(Optional ByVal showCorrectAnswer As Boolean = False) As String
        ' Optional flag is always forwarded, False when omitted.
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(Boolean)
        Dim paramValues(0) As Object
        paramValues(0) = showCorrectAnswer
        Dim returnValue As String = CType( _
            m_privateObject.Invoke( _
                "GetResponseWareQuestionHTML", paramTypes, paramValues), _
            String)
        Return returnValue
    End Function

    '''<summary>
    '''AllowDuplicates.get is a shadow for AllowDuplicates.get
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AllowDuplicates")> _
    Public Property AllowDuplicates() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_AllowDuplicates@0")> _
        Get
            ' Reads through get_AllowDuplicates; the value is whatever the target's getter
            ' returns.
            Dim paramTypes(-1) As System.Type
            Dim paramValues(-1) As Object
            Dim returnValue As Boolean
            returnValue = CType(Me.m_privateObject.Invoke( _
                        "get_AllowDuplicates", paramTypes, paramValues),  _
                        Boolean)
            Return returnValue
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_AllowDuplicates@1")> _
        Set(ByVal value As Boolean)
            ' Writes through set_AllowDuplicates, so the setter's own logic runs.
            Dim paramTypes(0) As System.Type
            paramTypes(0) = GetType(Boolean)
            Dim paramValues(0) As Object
            paramValues(0) = value
            Me.m_privateObject.Invoke("set_AllowDuplicates", paramTypes, paramValues)
        End Set
    End Property

    '''<summary>
    '''BulletStyle.get is a shadow for BulletStyle.get
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BulletStyle")> _
    Public Property BulletStyle() As TTBulletStyle
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_BulletStyle@0")> _
        Get
            ' The boxed value is cast back to TTBulletStyle; the shared bullet arrays at the end
            ' of this class are separate from this per-question setting.
            Dim paramTypes(-1) As System.Type
            Dim paramValues(-1) As Object
            Dim returnValue As TTBulletStyle
            returnValue = CType(Me.m_privateObject.Invoke( _
                        "get_BulletStyle", paramTypes, paramValues),  _
                        TTBulletStyle)
            Return returnValue
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_BulletStyle@1")> _
        Set(ByVal value As TTBulletStyle)
            ' The type entry must be TTBulletStyle itself; an Integer entry would not match the
            ' setter's parameter.
            Dim paramTypes(0) As System.Type
            paramTypes(0) = GetType(TTBulletStyle)
            Dim paramValues(0) As Object
            paramValues(0) = value
            Me.m_privateObject.Invoke("set_BulletStyle", paramTypes, paramValues)
        End Set
    End Property

    '''<summary>
    '''TrueFalse.get is a shadow for TrueFalse.get
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TrueFalse")> _
    Public Property TrueFalse() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_TrueFalse@0")> _
        Get
            ' Plain Boolean getter wrapper; no conversion beyond unboxing.
            Dim paramTypes(-1) As System.Type
            Dim paramValues(-1) As Object
            Dim returnValue As Boolean
            returnValue = CType(Me.m_privateObject.Invoke( _
                        "get_TrueFalse", paramTypes, paramValues),  _
                        Boolean)
            Return returnValue
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_TrueFalse@1")> _
        Set(ByVal value As Boolean)
            ' Goes through set_TrueFalse, so any logic in the setter runs.
            Dim paramTypes(0) As System.Type
            paramTypes(0) = GetType(Boolean)
            Dim paramValues(0) As Object
            paramValues(0) = value
            Me.m_privateObject.Invoke("set_TrueFalse", paramTypes, paramValues)
        End Set
    End Property

    '''<summary>
    '''GroupName.get is a shadow for GroupName.get
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GroupName")> _
    Public Property GroupName() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_GroupName@0")> _
        Get
            ' A Nothing from the target comes back as Nothing here.
            Dim paramTypes(-1) As System.Type
            Dim paramValues(-1) As Object
            Dim returnValue As String
            returnValue = CType(Me.m_privateObject.Invoke( _
                        "get_GroupName", paramTypes, paramValues),  _
                        String)
            Return returnValue
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_GroupName@1")> _
        Set(ByVal value As String)
            ' Nothing is forwarded as-is to the setter.
            Dim paramTypes(0) As System.Type
            paramTypes(0) = GetType(String)
            Dim paramValues(0) As Object
            paramValues(0) = value
            Me.m_privateObject.Invoke("set_GroupName", paramTypes, paramValues)
        End Set
    End Property

    ''' <summary>
    ''' Reaches the backing field directly with GetField and SetField, without going through the
    ''' AllOrNothingScoring property; use it to read or set the raw stored value.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_allOrNothingScoring")> _
    Public Property _allOrNothingScoring() As Boolean
        Get
            ' GetField returns the boxed field value, and CType unboxes it to Boolean.
            Return CType(MyBase.m_privateObject.GetField("_allOrNothingScoring"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            ' SetField writes the value straight into the field, so the property setter does not
            ' run.
            MyBase.m_privateObject.SetField("_allOrNothingScoring", value)
        End Set
    End Property

    ''' <summary>
    ''' Raw field behind ResponseLimit; writing here skips set_ResponseLimit.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_responseLimit")> _
    Public Property _responseLimit() As Integer
        Get
            Return CType(MyBase.m_privateObject.GetField("_responseLimit"), Integer)
        End Get
        Set(ByVal value As Integer)
            MyBase.m_privateObject.SetField("_responseLimit", value)
        End Set
    End Property

    ''' <summary>
    ''' Exposes the Semaphore held by the question; the setter replaces which Semaphore object the
    ''' question holds rather than changing the count of the current one.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_ResponseLock")> _
    Public Property _ResponseLock() As Semaphore
        Get
            Return CType(MyBase.m_privateObject.GetField("_ResponseLock"), Semaphore)
        End Get
        Set(ByVal value As Semaphore)
            MyBase.m_privateObject.SetField("_ResponseLock", value)
        End Set
    End Property

    ''' <summary>
    ''' Raw field behind HighestResponse; setting it changes what that getter can report without any
    ''' response being added.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_highestResponse")> _
    Public Property _highestResponse() As Integer
        Get
            Return CType(MyBase.m_privateObject.GetField("_highestResponse"), Integer)
        End Get
        Set(ByVal value As Integer)
            MyBase.m_privateObject.SetField("_highestResponse", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_answers")> _
    Public Property _answers() As System.Collections.Generic.List(Of TTAnswer)
        Get
            ' Fetches the list field as an Object before any cast.
            Dim fieldValue As Object = MyBase.m_privateObject.GetField("_answers")
            Dim fieldType As System.Type = GetType(Global.System.Collections.Generic.List(Of TTAnswer))
            ' Wraps the value in a further accessor only when the declared field type derives from
            ' BaseShadow; otherwise the value is returned as fetched.
            If fieldType.IsSubclassOf(GetType(BaseShadow)) Then
                Dim attachMethod As System.Reflection.MethodInfo = fieldType.GetMethod("AttachShadow")
                Dim attachArgs(0) As Object
                attachArgs(0) = fieldValue
                ' AttachShadow is shared, so it is invoked with Nothing as the target and the
                ' field value as its one argument.
                fieldValue = attachMethod.Invoke(Nothing, attachArgs)
            End If
            Return CType(fieldValue, Global.System.Collections.Generic.List(Of TTAnswer))
        End Get
        Set(ByVal value As System.Collections.Generic.List(Of TTAnswer))
            ' Replaces the whole list the question holds with the given one, including Nothing if
            ' that is passed.
            MyBase.m_privateObject.SetField("_answers", value)
        End Set
    End Property

    ''' <summary>
    ''' Reaches the backing field of a Static local named bInBlock inside AddResponse; the field
    ''' name string must match character for character, and it persists between AddResponse calls on
    ''' the same object.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("$STATIC$AddResponse$2031281CCEE1180BD$bInBlock")> _
    Public Property AddResponseInBlock() As Boolean
        Get
            ' Unboxes the stored Boolean; this is the static local's current value, as left by the
            ' most recent AddResponse call.
            Return CType(MyBase.m_privateObject.GetField( _
                    "$STATIC$AddResponse$2031281CCEE1180BD$bInBlock"),  _
                    Boolean)
        End Get
        Set(ByVal value As Boolean)
            MyBase.m_privateObject.SetField( _
                    "$STATIC$AddResponse$2031281CCEE1180BD$bInBlock", value)
        End Set
    End Property

    ''' <summary>
    ''' Holds the Microsoft.VisualBasic.CompilerServices StaticLocalInitFlag that guards the
    ''' one-time setup of that same static local; writing a different flag object changes how
    ''' AddResponse treats that setup on its next call.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("$STATIC$AddResponse$2031281CCEE1180BD$bInBlock$Init")> _
    Public Property AddResponseInBlockInit() As Global.Microsoft.VisualBasic.CompilerServices.StaticLocalInitFlag
        Get
            Return CType(MyBase.m_privateObject.GetField( _
                    "$STATIC$AddResponse$2031281CCEE1180BD$bInBlock$Init"),  _
                    Global.Microsoft.VisualBasic.CompilerServices.StaticLocalInitFlag)
        End Get
        Set(ByVal value As Global.Microsoft.VisualBasic.CompilerServices.StaticLocalInitFlag)
            MyBase.m_privateObject.SetField( _
                    "$STATIC$AddResponse$2031281CCEE1180BD$bInBlock$Init", value)
        End Set
    End Property

    ''' <summary>
    ''' Shared field read through the cached PrivateType; a value set here is the same for every
    ''' instance of the question type for the rest of the process, so code that changes it should
    ''' put the old array back.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_bulletNormal")> _
    Public Shared Property _bulletNormal() As String()
        Get
            Return CType(m_privateType.GetStaticField("_bulletNormal"),  _
                    String())
        End Get
        Set(ByVal value As String())
            m_privateType.SetStaticField("_bulletNormal", value)
        End Set
    End Property

    ''' <summary>
    ''' Shared like _bulletNormal; assigning a new array affects every instance.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_bulletUpperAlpha")> _
    Public Shared Property _bulletUpperAlpha() As String()
        Get
            Return CType(m_privateType.GetStaticField("_bulletUpperAlpha"),  _
                    String())
        End Get
        Set(ByVal value As String())
            m_privateType.SetStaticField("_bulletUpperAlpha", value)
        End Set
    End Property

    ''' <summary>
    ''' Same shared-field pattern; reads and writes go to the static field, not to any instance.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_bulletLowerAlpha")> _
    Public Shared Property _bulletLowerAlpha() As String()
        Get
            Return CType(m_privateType.GetStaticField("_bulletLowerAlpha"),  _
                    String())
        End Get
        Set(ByVal value As String())
            m_privateType.SetStaticField("_bulletLowerAlpha", value)
        End Set
    End Property

    ''' <summary>
    ''' Shared array; a change here is seen by all instances until reset.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_bulletLowerRoman")> _
    Public Shared Property _bulletLowerRoman() As String()
        Get
            Return CType(m_privateType.GetStaticField("_bulletLowerRoman"),  _
                    String())
        End Get
        Set(ByVal value As String())
            m_privateType.SetStaticField("_bulletLowerRoman", value)
        End Set
    End Property

    ''' <summary>
    ''' Shared array; reads return the array currently held by the static field.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_bulletUpperRoman")> _
    Public Shared Property _bulletUpperRoman() As String()
        Get
            Return CType(m_privateType.GetStaticField("_bulletUpperRoman"),  _
                    String())
        End Get
        Set(ByVal value As String())
            m_privateType.SetStaticField("_bulletUpperRoman", value)
        End Set
    End Property

    ''' <summary>
    ''' Raw static field behind the EmptyAnswerText property; setting it changes what that property
    ''' can return for every caller in the process.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_emptyAnswerText")> _
    Public Shared Property _emptyAnswerText() As String
        Get
            Return CType(m_privateType.GetStaticField("_emptyAnswerText"),  _
                    String)
        End Get
        Set(ByVal value As String)
            m_privateType.SetStaticField("_emptyAnswerText", value)
        End Set
    End Property
End Class
