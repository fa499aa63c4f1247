' Gives tests reach into the non-public members of the matching-question class named in the
' ShadowingAttribute below, using MSTest's PrivateType and PrivateObject reflection helpers. A
' Shared PrivateType finds the target type once, by assembly and type name. Each accessor instance
' wraps one real question object in a PrivateObject held by the base shadow, created through
' AttachShadow or the constructor. Every shadowed method or property puts its arguments and their
' exact parameter types into arrays, invokes the member by name, and casts the boxed result back.
' Field properties read and write private fields directly, and the nested MatchAnswer shadow
' repeats the same pattern for the inner answer type.
Imports Microsoft.VisualStudio.TestTools.UnitTesting

<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.MatchingQuestion")> _
Public Class MatchingQuestion_Accessor
    Inherits Lorvonia.TTSessionLibrary.MultiChoiceQuestion_Accessor

    ''' <summary>
    ''' Shared, so a single PrivateType serves every instance of this accessor. The Shared
    ''' constructor fills it, and AttachShadow, ShadowedType and the Shared _emptyMatchText property
    ''' read it.
    ''' </summary>
    Protected Shared m_privateType As PrivateType

    Shared Sub New()
        ' Both the assembly display name and the full type name must resolve. Any exception raised
        ' while resolving them surfaces as a TypeInitializationException the first time the
        ' accessor type is used.
        m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, " & _
                "PublicKeyToken=null", "Lorvonia.TTSessionLibrary.MatchingQuestion")
    End Sub

    ''' <summary>
    ''' There is no parameterless constructor, so a test must supply a PrivateObject that already
    ''' wraps a question; AttachShadow is the usual route from a plain object.
    ''' </summary>
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub

    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property

    Public Shared Function AttachShadow(ByVal o As Object) As MatchingQuestion_Accessor
        ' Pairs the object with this type's PrivateType, so name lookups run against the shadowed
        ' class's declared members.
        Return New MatchingQuestion_Accessor(New PrivateObject(o, m_privateType))
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EmptyMatchText")> _
    Public ReadOnly Property EmptyMatchText() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_EmptyMatchText@0")> _
        Get
            ' An upper bound of -1 gives a zero-length array. The getter takes no arguments, and
            ' the empty type array selects the parameterless signature.
            Dim arguments() As Object = New Object(-1) {}
            Dim parameterTypes() As Type = New Type(-1) {}
            ' Properties are reached through their get_ and set_ method names, because Invoke
            ' looks up methods rather than properties.
            Return CType(Me.m_privateObject.Invoke("get_EmptyMatchText", parameterTypes, arguments), String)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ResponseLimit")> _
    Public Overrides Property ResponseLimit() As Integer
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ResponseLimit@0")> _
        Get
            Dim arguments() As Object = New Object(-1) {}
            Dim parameterTypes() As Type = New Type(-1) {}
            Return CType(Me.m_privateObject.Invoke("get_ResponseLimit", parameterTypes, arguments), Integer)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_ResponseLimit@1")> _
        Set(ByVal value As Integer)
            Dim arguments() As Object = New Object(0) {}
            arguments(0) = value
            Dim parameterTypes() As Type = New Type(0) {}
            ' The declared type Integer makes the lookup match set_ResponseLimit(Integer). The
            ' value is boxed into the argument array.
            parameterTypes(0) = GetType(Integer)
            Me.m_privateObject.Invoke("set_ResponseLimit", parameterTypes, arguments)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LoadChild@1")> _
    Public Overrides Function LoadChild(ByVal srData As System.Xml.XmlReader) As Boolean
        Dim arguments() As Object = New Object(0) {}
        arguments(0) = srData
        Dim parameterTypes() As Type = New Type(0) {}
        ' Lookup uses the declared type XmlReader, not the runtime type of srData, so a derived
        ' reader still matches the wrapped signature.
        parameterTypes(0) = GetType(System.Xml.XmlReader)
        Return CType(Me.m_privateObject.Invoke("LoadChild", parameterTypes, arguments), Boolean)
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Load@1")> _
    Public Overrides Sub Load(ByVal srData As System.Xml.XmlReader)
        Dim arguments() As Object = New Object(0) {}
        arguments(0) = srData
        Dim parameterTypes() As Type = New Type(0) {}
        parameterTypes(0) = GetType(System.Xml.XmlReader)
        Me.m_privateObject.Invoke("Load", parameterTypes, arguments)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Match")> _
    Default Public ReadOnly Property Match(ByVal matchIndex As Integer) As MatchingQuestion.MatchAnswer
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Match@1")> _
        Get
            ' As the Default property, accessor(i) forwards i unchanged to get_Match. Any range
            ' check on the index happens in the wrapped getter, not here.
            Dim arguments() As Object = New Object(0) {}
            arguments(0) = matchIndex
            Dim parameterTypes() As Type = New Type(0) {}
            parameterTypes(0) = GetType(Integer)
            ' The result is the real nested MatchAnswer, not the MatchAnswer shadow below. Pass it
            ' to MatchAnswer.AttachShadow to reach its private fields.
            Return CType(Me.m_privateObject.Invoke("get_Match", parameterTypes, arguments), Global.Lorvonia.TTSessionLibrary.MatchingQuestion.MatchAnswer)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Matches")> _
    Public ReadOnly Property Matches() As System.Collections.Generic.IEnumerable(Of MatchingQuestion.MatchAnswer)
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Matches@0")> _
        Get
            Dim arguments() As Object = New Object(-1) {}
            Dim parameterTypes() As Type = New Type(-1) {}
            ' The elements are real MatchAnswer objects; wrap each one with
            ' MatchAnswer.AttachShadow to inspect its private state.
            Return CType(Me.m_privateObject.Invoke("get_Matches", parameterTypes, arguments), System.Collections.Generic.IEnumerable(Of Global.Lorvonia.TTSessionLibrary.MatchingQuestion.MatchAnswer))
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("MatchCount")> _
    Public ReadOnly Property MatchCount() As Integer
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_MatchCount@0")> _
        Get
            Dim arguments() As Object = New Object(-1) {}
            Dim parameterTypes() As Type = New Type(-1) {}
            Return CType(Me.m_privateObject.Invoke("get_MatchCount", parameterTypes, arguments), Integer)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SetMatch@4")> _
    Public Function SetMatch(ByVal matchIndex As Integer, ByVal sText As String, ByVal sHTML As String, ByVal oAnswer As Lorvonia.TTSessionLibrary.TTAnswer) As Boolean
        ' An upper bound of 3 gives four slots. They are filled in the wrapped method's parameter
        ' order: index, text, HTML, answer.
        Dim arguments() As Object = New Object(3) {}
        arguments(0) = matchIndex
        arguments(1) = sText
        arguments(2) = sHTML
        arguments(3) = oAnswer
        ' The type array must list Integer, String, String and TTAnswer in the same order as the
        ' arguments, or Invoke finds no SetMatch with that signature.
        Dim parameterTypes() As Type = New Type(3) {}
        parameterTypes(0) = GetType(Integer)
        parameterTypes(1) = GetType(String)
        parameterTypes(2) = GetType(String)
        parameterTypes(3) = GetType(Lorvonia.TTSessionLibrary.TTAnswer)
        Return CType(Me.m_privateObject.Invoke("SetMatch", parameterTypes, arguments), Boolean)
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DeleteMatch@1")> _
    Public Function DeleteMatch(ByVal matchIndex As Integer) As Boolean
        Dim arguments() As Object = New Object(0) {}
        arguments(0) = matchIndex
        Dim parameterTypes() As Type = New Type(0) {}
        parameterTypes(0) = GetType(Integer)
        Return CType(Me.m_privateObject.Invoke("DeleteMatch", parameterTypes, arguments), Boolean)
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ClearMatches@0")> _
    Public Sub ClearMatches()
        Dim arguments() As Object = New Object(-1) {}
        Dim parameterTypes() As Type = New Type(-1) {}
        Me.m_privateObject.Invoke("ClearMatches", parameterTypes, arguments)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("MaxPoints")> _
    Public Overrides ReadOnly Property MaxPoints() As Double
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_MaxPoints@0")> _
        Get
            Dim arguments() As Object = New Object(-1) {}
            Dim parameterTypes() As Type = New Type(-1) {}
            Return CType(Me.m_privateObject.Invoke("get_MaxPoints", parameterTypes, arguments), Double)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TPQuestionType")> _
    Public Overrides ReadOnly Property TPQuestionType() As Lorvonia.TTSessionLibrary.TTQuestionType
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_TPQuestionType@0")> _
        Get
            Dim arguments() As Object = New Object(-1) {}
            Dim parameterTypes() As Type = New Type(-1) {}
            Return CType(Me.m_privateObject.Invoke("get_TPQuestionType", parameterTypes, arguments), Lorvonia.TTSessionLibrary.TTQuestionType)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddResponse@3")> _
    Public Overrides Function AddResponse(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As Date) As Lorvonia.TTSessionLibrary.TTResponse
        Dim arguments() As Object = New Object(2) {}
        arguments(0) = deviceID
        arguments(1) = response
        arguments(2) = timeStamp
        Dim parameterTypes() As Type = New Type(2) {}
        parameterTypes(0) = GetType(String)
        parameterTypes(1) = GetType(String)
        ' Date is System.DateTime, so this entry matches a wrapped AddResponse declared with a
        ' Date parameter.
        parameterTypes(2) = GetType(Date)
        ' AddResponse keeps Static local state that is exposed below as AddResponseInBlock, so a
        ' test can inspect or reset that state between calls.
        Return CType(Me.m_privateObject.Invoke("AddResponse", parameterTypes, arguments), Lorvonia.TTSessionLibrary.TTResponse)
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("InternalScore@1")> _
    Public Overrides Function InternalScore(ByVal response As Lorvonia.TTSessionLibrary.TTResponse) As Double
        Dim arguments() As Object = New Object(0) {}
        arguments(0) = response
        Dim parameterTypes() As Type = New Type(0) {}
        parameterTypes(0) = GetType(Lorvonia.TTSessionLibrary.TTResponse)
        Return CType(Me.m_privateObject.Invoke("InternalScore", parameterTypes, arguments), Double)
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetResults@0")> _
    Public Overrides Function GetResults() As Lorvonia.TTSessionLibrary.TTResults
        Dim arguments() As Object = New Object(-1) {}
        ' Both overloads share the name GetResults, and the empty type array is the only thing
        ' that selects this one over GetResults(ICollection).
        Dim parameterTypes() As Type = New Type(-1) {}
        Return CType(Me.m_privateObject.Invoke("GetResults", parameterTypes, arguments), Lorvonia.TTSessionLibrary.TTResults)
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetResults@1")> _
    Public Overrides Function GetResults(ByVal oList As System.Collections.Generic.ICollection(Of Lorvonia.TTSessionLibrary.TTParticipant)) As Lorvonia.TTSessionLibrary.TTResults
        Dim arguments() As Object = New Object(0) {}
        arguments(0) = oList
        Dim parameterTypes() As Type = New Type(0) {}
        ' The lookup type is the ICollection interface itself, matching the declared signature
        ' whatever concrete collection oList is.
        parameterTypes(0) = GetType(System.Collections.Generic.ICollection(Of Global.Lorvonia.TTSessionLibrary.TTParticipant))
        Return CType(Me.m_privateObject.Invoke("GetResults", parameterTypes, arguments), Lorvonia.TTSessionLibrary.TTResults)
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsGraded")> _
    Public Overrides ReadOnly Property IsGraded() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsGraded@0")> _
        Get
            Dim arguments() As Object = New Object(-1) {}
            Dim parameterTypes() As Type = New Type(-1) {}
            Return CType(Me.m_privateObject.Invoke("get_IsGraded", parameterTypes, arguments), Boolean)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SaveMatches@1")> _
    Public Sub SaveMatches(ByRef xWriter As System.Xml.XmlWriter)
        Dim arguments() As Object = New Object(0) {}
        arguments(0) = xWriter
        Dim parameterTypes() As Type = New Type(0) {}
        ' MakeByRefType produces the type reflection uses for a ByRef parameter. Without it,
        ' SaveMatches(ByRef XmlWriter) would not be found.
        parameterTypes(0) = BaseShadow.MakeByRefType(GetType(System.Xml.XmlWriter))
        Me.m_privateObject.Invoke("SaveMatches", parameterTypes, arguments)
        ' Reflection writes the final value of a ByRef parameter back into the arguments array.
        ' This step copies a replaced writer, or Nothing, back into the caller's variable.
        xWriter = CType(arguments(0), System.Xml.XmlWriter)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LoadMatches@1")> _
    Public Sub LoadMatches(ByVal srData As System.Xml.XmlReader)
        Dim arguments() As Object = New Object(0) {}
        arguments(0) = srData
        Dim parameterTypes() As Type = New Type(0) {}
        parameterTypes(0) = GetType(System.Xml.XmlReader)
        ' The reader is taken ByVal here, unlike SaveMatches, so no write-back step follows.
        Me.m_privateObject.Invoke("LoadMatches", parameterTypes, arguments)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@2")> _
    Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter, Optional ByVal bQuestionList As Boolean = False)
        Dim arguments() As Object = New Object(1) {}
        arguments(0) = xWriter
        ' The Optional default is applied where this accessor is called, so the wrapped Save
        ' always receives an explicit Boolean and both parameter types must be listed.
        arguments(1) = bQuestionList
        Dim parameterTypes() As Type = New Type(1) {}
        parameterTypes(0) = BaseShadow.MakeByRefType(GetType(System.Xml.XmlWriter))
        parameterTypes(1) = GetType(Boolean)
        Me.m_privateObject.Invoke("Save", parameterTypes, arguments)
        ' Without this copy-back, a writer reassigned inside the wrapped Save would never reach
        ' the caller.
        xWriter = CType(arguments(0), System.Xml.XmlWriter)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GenerateQuestionHTML@2")> _
    Public Overrides Function GenerateQuestionHTML(ByVal showCorrectAnswer As Boolean, ByVal displayAnswers() As Lorvonia.TTSessionLibrary.TTAnswer) As String
        Dim arguments() As Object = New Object(1) {}
        arguments(0) = showCorrectAnswer
        arguments(1) = displayAnswers
        ' This method takes the Boolean first and then the answer array, while the next variant
        ' takes them in the opposite order. Each type array must mirror its own method exactly.
        Dim parameterTypes() As Type = New Type(1) {}
        parameterTypes(0) = GetType(Boolean)
        ' GetType(TTAnswer()) is the one-dimensional array type, which matches a displayAnswers()
        ' parameter.
        parameterTypes(1) = GetType(Lorvonia.TTSessionLibrary.TTAnswer())
        Return CType(Me.m_privateObject.Invoke("GenerateQuestionHTML", parameterTypes, arguments), String)
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GenerateResponseWareQuestionHTML@2")> _
    Public Overrides Function GenerateResponseWareQuestionHTML(ByVal displayAnswers() As Lorvonia.TTSessionLibrary.TTAnswer, ByVal showCorrectAnswer As Boolean) As String
        Dim arguments() As Object = New Object(1) {}
        arguments(0) = displayAnswers
        arguments(1) = showCorrectAnswer
        Dim parameterTypes() As Type = New Type(1) {}
        parameterTypes(0) = GetType(Lorvonia.TTSessionLibrary.TTAnswer())
        parameterTypes(1) = GetType(Boolean)
        Return CType(Me.m_privateObject.Invoke("GenerateResponseWareQuestionHTML", parameterTypes, arguments), String)
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BuildHTMLMatching@2")> _
    Public Sub BuildHTMLMatching(ByVal htmlOutput As System.Text.StringBuilder, ByVal showCorrectAnswer As Boolean)
        Dim arguments() As Object = New Object(1) {}
        ' StringBuilder is a reference type passed ByVal. Text the wrapped method appends
        ' therefore lands in the caller's builder with no write-back step.
        arguments(0) = htmlOutput
        arguments(1) = showCorrectAnswer
        Dim parameterTypes() As Type = New Type(1) {}
        parameterTypes(0) = GetType(System.Text.StringBuilder)
        parameterTypes(1) = GetType(Boolean)
        Me.m_privateObject.Invoke("BuildHTMLMatching", parameterTypes, arguments)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetQuestionHTML@1")> _
    Public Overrides Function GetQuestionHTML(Optional ByVal showCorrectAnswer As Boolean = False) As String
        Dim arguments() As Object = New Object(0) {}
        ' Called with no argument, showCorrectAnswer is False, and that explicit False is what the
        ' wrapped method receives.
        arguments(0) = showCorrectAnswer
        Dim parameterTypes() As Type = New Type(0) {}
        parameterTypes(0) = GetType(Boolean)
        Return CType(Me.m_privateObject.Invoke("GetQuestionHTML", parameterTypes, arguments), String)
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetMatchBullet@1")> _
    Public Function GetMatchBullet(ByVal matchIndex As Integer) As String
        Dim arguments() As Object = New Object(0) {}
        arguments(0) = matchIndex
        Dim parameterTypes() As Type = New Type(0) {}
        parameterTypes(0) = GetType(Integer)
        Return CType(Me.m_privateObject.Invoke("GetMatchBullet", parameterTypes, arguments), String)
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_matches")> _
    Public Property _matches() As System.Collections.Generic.List(Of MatchingQuestion.MatchAnswer)
        Get
            ' Reads the private field directly and bypasses any logic in the Match, Matches or
            ' MatchCount getters.
            Dim fieldValue As Object = Me.m_privateObject.GetField("_matches")
            Dim fieldType As Type = GetType(System.Collections.Generic.List(Of MatchingQuestion.MatchAnswer))
            ' List(Of MatchAnswer) does not derive from BaseShadow, so this test is False and the
            ' raw list comes back unwrapped. The AttachShadow branch runs only for field types
            ' that are themselves shadows.
            If fieldType.IsSubclassOf(GetType(BaseShadow)) Then
                Dim attachMethod As System.Reflection.MethodInfo = fieldType.GetMethod("AttachShadow")
                Dim attachArguments() As Object = New Object(0) {}
                attachArguments(0) = fieldValue
                fieldValue = attachMethod.Invoke(Nothing, attachArguments)
            End If
            ' GetField returns the field's own reference, and List is a reference type. Adding or
            ' removing items here changes the question's matches directly.
            Return CType(fieldValue, System.Collections.Generic.List(Of MatchingQuestion.MatchAnswer))
        End Get
        Set(ByVal value As System.Collections.Generic.List(Of MatchingQuestion.MatchAnswer))
            ' Stores the reference exactly as given, Nothing included, so later calls on the
            ' question see that list.
            Me.m_privateObject.SetField("_matches", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("oResponseLock")> _
    Public Property oResponseLock() As System.Threading.Semaphore
        Get
            ' Returns the question's own Semaphore instance, so a test can observe it or replace
            ' it through the setter.
            Return CType(Me.m_privateObject.GetField("oResponseLock"), System.Threading.Semaphore)
        End Get
        Set(ByVal value As System.Threading.Semaphore)
            Me.m_privateObject.SetField("oResponseLock", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("$STATIC$AddResponse$2031281CCEE1180BD$bInBlock")> _
    Public Property AddResponseInBlock() As Boolean
        Get
            ' GetField looks fields up by exact name, so this string, suffix included, must match
            ' the wrapped type's field. The property name is only this accessor's own label.
            Return CType(Me.m_privateObject.GetField("$STATIC$AddResponse$2031281CCEE1180BD$bInBlock"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me.m_privateObject.SetField("$STATIC$AddResponse$2031281CCEE1180BD$bInBlock", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("$STATIC$AddResponse$2031281CCEE1180BD$bInBlock$Init")> _
    Public Property AddResponseInBlockInit() As Microsoft.VisualBasic.CompilerServices.StaticLocalInitFlag
        Get
            ' Holds the Visual Basic runtime's StaticLocalInitFlag record for the same Static
            ' local that AddResponseInBlock exposes.
            Return CType(Me.m_privateObject.GetField("$STATIC$AddResponse$2031281CCEE1180BD$bInBlock$Init"), Microsoft.VisualBasic.CompilerServices.StaticLocalInitFlag)
        End Get
        Set(ByVal value As Microsoft.VisualBasic.CompilerServices.StaticLocalInitFlag)
            Me.m_privateObject.SetField("$STATIC$AddResponse$2031281CCEE1180BD$bInBlock$Init", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_emptyMatchText")> _
    Public Shared Property _emptyMatchText() As String
        Get
            ' A Shared field, read through the PrivateType with no instance. A value set here is
            ' seen by every question instance in the process, so a change made in one test carries
            ' into others unless it is restored.
            Return CType(MatchingQuestion_Accessor.m_privateType.GetStaticField("_emptyMatchText"), String)
        End Get
        Set(ByVal value As String)
            MatchingQuestion_Accessor.m_privateType.SetStaticField("_emptyMatchText", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.MatchingQuestion+MatchAnswer")> _
    Public Class MatchAnswer
        Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow

        ''' <summary>
        ''' This nested shadow declares its own m_privateType, which hides the outer one inside
        ''' MatchAnswer. Its members therefore resolve against the nested answer type.
        ''' </summary>
        Protected Shared m_privateType As PrivateType

        Shared Sub New()
            ' The plus sign is reflection's separator for a nested type name; a dot in its place
            ' would not find the type.
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, " & _
                    "PublicKeyToken=null", "Lorvonia.TTSessionLibrary.MatchingQuestion+MatchAnswer")
        End Sub

        ''' <summary>
        ''' Like the outer accessor, this shadow is built only around an existing PrivateObject. Get
        ''' one through AttachShadow, using a value taken from Match, Matches or _matches.
        ''' </summary>
        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub

        Public Shared ReadOnly Property ShadowedType() As PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        Public Shared Function AttachShadow(ByVal o As Object) As MatchingQuestion_Accessor.MatchAnswer
            Return New MatchingQuestion_Accessor.MatchAnswer(New PrivateObject(o, m_privateType))
        End Function

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Text")> _
        Public Property Text() As String
            <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Text@0")> _
            Get
                Dim arguments() As Object = New Object(-1) {}
                Dim parameterTypes() As Type = New Type(-1) {}
                ' Goes through get_Text, so any logic in the wrapped getter runs; the _text
                ' property below reads the raw field instead.
                Return CType(Me.m_privateObject.Invoke("get_Text", parameterTypes, arguments), String)
            End Get
            <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_Text@1")> _
            Set(ByVal value As String)
                Dim arguments() As Object = New Object(0) {}
                arguments(0) = value
                Dim parameterTypes() As Type = New Type(0) {}
                parameterTypes(0) = GetType(String)
                Me.m_privateObject.Invoke("set_Text", parameterTypes, arguments)
            End Set
        End Property

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("HTML")> _
        Public Property HTML() As String
            <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_HTML@0")> _
            Get
                Dim arguments() As Object = New Object(-1) {}
                Dim parameterTypes() As Type = New Type(-1) {}
                Return CType(Me.m_privateObject.Invoke("get_HTML", parameterTypes, arguments), String)
            End Get
            <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_HTML@1")> _
            Set(ByVal value As String)
                Dim arguments() As Object = New Object(0) {}
                arguments(0) = value
                Dim parameterTypes() As Type = New Type(0) {}
                parameterTypes(0) = GetType(String)
                Me.m_privateObject.Invoke("set_HTML", parameterTypes, arguments)
            End Set
        End Property

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Answer")> _
        Public Property Answer() As Lorvonia.TTSessionLibrary.TTAnswer
            <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Answer@0")> _
            Get
                Dim arguments() As Object = New Object(-1) {}
                Dim parameterTypes() As Type = New Type(-1) {}
                Return CType(Me.m_privateObject.Invoke("get_Answer", parameterTypes, arguments), Lorvonia.TTSessionLibrary.TTAnswer)
            End Get
            <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_Answer@1")> _
            Set(ByVal value As Lorvonia.TTSessionLibrary.TTAnswer)
                Dim arguments() As Object = New Object(0) {}
                arguments(0) = value
                Dim parameterTypes() As Type = New Type(0) {}
                parameterTypes(0) = GetType(Lorvonia.TTSessionLibrary.TTAnswer)
                Me.m_privateObject.Invoke("set_Answer", parameterTypes, arguments)
            End Set
        End Property

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsOverriden")> _
        Public ReadOnly Property IsOverriden() As Boolean
            <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsOverriden@0")> _
            Get
                Dim arguments() As Object = New Object(-1) {}
                Dim parameterTypes() As Type = New Type(-1) {}
                ' The spelling IsOverriden differs from the _isOverridden field below. Each string
                ' must stay exactly as the wrapped type declares it, or the lookup fails.
                Return CType(Me.m_privateObject.Invoke("get_IsOverriden", parameterTypes, arguments), Boolean)
            End Get
        End Property

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SetOverride@1")> _
        Public Sub SetOverride(ByVal dScore As Double)
            Dim arguments() As Object = New Object(0) {}
            arguments(0) = dScore
            Dim parameterTypes() As Type = New Type(0) {}
            parameterTypes(0) = GetType(Double)
            Me.m_privateObject.Invoke("SetOverride", parameterTypes, arguments)
        End Sub

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("UnsetOverride@0")> _
        Public Sub UnsetOverride()
            Dim arguments() As Object = New Object(-1) {}
            Dim parameterTypes() As Type = New Type(-1) {}
            Me.m_privateObject.Invoke("UnsetOverride", parameterTypes, arguments)
        End Sub

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Score")> _
        Public ReadOnly Property Score() As Double
            <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Score@0")> _
            Get
                Dim arguments() As Object = New Object(-1) {}
                Dim parameterTypes() As Type = New Type(-1) {}
                Return CType(Me.m_privateObject.Invoke("get_Score", parameterTypes, arguments), Double)
            End Get
        End Property

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Files")> _
        Public ReadOnly Property Files() As System.Collections.Generic.IEnumerable(Of String)
            <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Files@0")> _
            Get
                Dim arguments() As Object = New Object(-1) {}
                Dim parameterTypes() As Type = New Type(-1) {}
                Return CType(Me.m_privateObject.Invoke("get_Files", parameterTypes, arguments), System.Collections.Generic.IEnumerable(Of String))
            End Get
        End Property

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddFile@1")> _
        Public Sub AddFile(ByVal sFile As String)
            Dim arguments() As Object = New Object(0) {}
            arguments(0) = sFile
            Dim parameterTypes() As Type = New Type(0) {}
            parameterTypes(0) = GetType(String)
            ' The effect of AddFile, and of DeleteFile below, can be checked through Files or
            ' through the raw _files list.
            Me.m_privateObject.Invoke("AddFile", parameterTypes, arguments)
        End Sub

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DeleteFile@1")> _
        Public Sub DeleteFile(ByVal sFile As String)
            Dim arguments() As Object = New Object(0) {}
            arguments(0) = sFile
            Dim parameterTypes() As Type = New Type(0) {}
            parameterTypes(0) = GetType(String)
            Me.m_privateObject.Invoke("DeleteFile", parameterTypes, arguments)
        End Sub

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_parent")> _
        Public ReadOnly Property _parent() As TTQuestion
            Get
                ' Read-only here, so a test can check the stored parent reference but cannot
                ' change it. The value comes back as the real TTQuestion, not as a shadow.
                Return CType(Me.m_privateObject.GetField("_parent"), Global.Lorvonia.TTSessionLibrary.TTQuestion)
            End Get
        End Property

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_text")> _
        Public Property _text() As String
            Get
                Return CType(Me.m_privateObject.GetField("_text"), String)
            End Get
            Set(ByVal value As String)
                Me.m_privateObject.SetField("_text", value)
            End Set
        End Property

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_html")> _
        Public Property _html() As String
            Get
                Return CType(Me.m_privateObject.GetField("_html"), String)
            End Get
            Set(ByVal value As String)
                Me.m_privateObject.SetField("_html", value)
            End Set
        End Property

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_answer")> _
        Public Property _answer() As Lorvonia.TTSessionLibrary.TTAnswer
            Get
                Return CType(Me.m_privateObject.GetField("_answer"), Lorvonia.TTSessionLibrary.TTAnswer)
            End Get
            Set(ByVal value As Lorvonia.TTSessionLibrary.TTAnswer)
                Me.m_privateObject.SetField("_answer", value)
            End Set
        End Property

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_advScore")> _
        Public Property _advScore() As Double
            Get
                Return CType(Me.m_privateObject.GetField("_advScore"), Double)
            End Get
            Set(ByVal value As Double)
                Me.m_privateObject.SetField("_advScore", value)
            End Set
        End Property

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_isOverridden")> _
        Public Property _isOverridden() As Boolean
            Get
                Return CType(Me.m_privateObject.GetField("_isOverridden"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me.m_privateObject.SetField("_isOverridden", value)
            End Set
        End Property

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_files")> _
        Public Property _files() As System.Collections.Generic.List(Of String)
            Get
                Dim fieldValue As Object = Me.m_privateObject.GetField("_files")
                Dim fieldType As Type = GetType(System.Collections.Generic.List(Of String))
                ' As with _matches, List(Of String) is not a BaseShadow, so the answer's own list
                ' instance is returned unwrapped.
                If fieldType.IsSubclassOf(GetType(BaseShadow)) Then
                    Dim attachMethod As System.Reflection.MethodInfo = fieldType.GetMethod("AttachShadow")
                    Dim attachArguments() As Object = New Object(0) {}
                    attachArguments(0) = fieldValue
                    fieldValue = attachMethod.Invoke(Nothing, attachArguments)
                End If
                Return CType(fieldValue, System.Collections.Generic.List(Of String))
            End Get
            Set(ByVal value As System.Collections.Generic.List(Of String))
                Me.m_privateObject.SetField("_files", value)
            End Set
        End Property
    End Class
End Class
