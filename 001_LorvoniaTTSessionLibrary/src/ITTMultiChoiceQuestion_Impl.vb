' Gives unit tests a typed wrapper over a multiple-choice question object in another assembly,
' including members the target may not make public. A shared constructor resolves the target type
' once. Each instance wraps one target object in an MSTest PrivateObject. Every forwarding member
' builds two parallel arrays, the declared parameter types and the argument values, calls Invoke
' by the target member's name, and casts the returned Object back. The wrapper keeps no state
' beyond the shared type handle and the wrapped object, so each read shows the target's current
' state and each write lands on the target at once.
Imports Microsoft.VisualStudio.TestTools.UnitTesting
Imports System.ComponentModel
''' <summary>
''' Implements both accessor interfaces and INotifyPropertyChanged so tests can hold it wherever
''' those interfaces are expected. Its members are Overridable, so a derived wrapper can replace a
''' single forward and keep the rest.
''' </summary>
Public Class ITTMultiChoiceQuestion_Impl
    Inherits BaseShadow
    Implements ITTMultiChoiceQuestion_Accessor, ITTQuestion_Accessor, INotifyPropertyChanged

    ''' <summary>
    ''' Shared by every instance. AttachShadow pairs this handle with each wrapped object, and
    ''' ShadowedType hands it out.
    ''' </summary>
    Protected Shared m_privateType As PrivateType
    Shared Sub New()
        ' Names the target by assembly display name and full type name as plain strings, so the
        ' test project needs no compile-time reference to that type. If the assembly identity or
        ' namespace changes, these strings must change with it. A failure here is raised from the
        ' shared constructor, so it appears as a TypeInitializationException the first time the
        ' class is touched.
        m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.ITTMultiChoiceQuestion")
    End Sub
    ''' <summary>
    ''' Expects a PrivateObject already built over the target. Callers holding only the raw object
    ''' should use AttachShadow, which pairs the object with the shared type handle.
    ''' </summary>
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub
    ''' <summary>
    ''' Lets tests reach the target type's shared members through the same handle without creating
    ''' an instance.
    ''' </summary>
    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property

    ''' <summary>
    ''' The usual entry point: wraps o against the shared PrivateType. For example,
    ''' AttachShadow(question).AnswerCount ends up calling get_AnswerCount on that same question
    ''' object.
    ''' </summary>
    Public Shared Function AttachShadow(ByVal o As Object) As ITTMultiChoiceQuestion_Impl
        Return New ITTMultiChoiceQuestion_Impl(New PrivateObject(o, m_privateType))
    End Function
    <Shadowing("AnswerCount")>
    Public Overridable ReadOnly Property AnswerCount() As Integer Implements ITTMultiChoiceQuestion_Accessor.AnswerCount
        <Shadowing("get_AnswerCount@0")>
        Get
            ' An upper bound of -1 makes both arrays empty, so Invoke looks for the target
            ' overload with no parameters. The @0 suffix in the Shadowing tag records the same
            ' count, as @1, @2 and @3 do for the one-, two- and three-argument forwards below.
            Dim paramTypes As System.Type() = New System.Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            ' Properties are reached through their get_ accessor method names. DirectCast unboxes
            ' the returned Object, so it succeeds only when the target really returns a boxed
            ' Integer.
            Return DirectCast(MyBase.m_privateObject.Invoke("get_AnswerCount", paramTypes, args), Integer)
        End Get
    End Property
    <Shadowing("Answers")>
    Default Public Overridable ReadOnly Property Answers(ByVal answerIndex As Integer) As TTAnswer Implements ITTMultiChoiceQuestion_Accessor.Answers
        <Shadowing("get_Answers@1")>
        Get
            ' A bound of 0 gives one slot in each array. paramTypes and args must stay
            ' index-aligned: Invoke picks the overload from the types and passes the values in the
            ' same order.
            Dim paramTypes As System.Type() = New System.Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(Integer)
            args(0) = answerIndex
            ' Because the property is declared Default, wrapper(2) in a test reads get_Answers(2)
            ' on the target. Any range check on answerIndex happens in the target, not here.
            Return DirectCast(MyBase.m_privateObject.Invoke("get_Answers", paramTypes, args), TTAnswer)
        End Get
    End Property
    <Shadowing("IsRandomized")>
    Public Overridable ReadOnly Property IsRandomized() As Boolean Implements ITTMultiChoiceQuestion_Accessor.IsRandomized
        <Shadowing("get_IsRandomized@0")>
        Get
            Dim paramTypes As System.Type() = New System.Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return DirectCast(MyBase.m_privateObject.Invoke("get_IsRandomized", paramTypes, args), Boolean)
        End Get
    End Property
    <Shadowing("IsGraded")>
    Public Overridable ReadOnly Property IsGraded() As Boolean Implements ITTMultiChoiceQuestion_Accessor.IsGraded
        <Shadowing("get_IsGraded@0")>
        Get
            Dim paramTypes As System.Type() = New System.Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return DirectCast(MyBase.m_privateObject.Invoke("get_IsGraded", paramTypes, args), Boolean)
        End Get
    End Property
    <Shadowing("HasAdvancedPoints")>
    Public Overridable ReadOnly Property HasAdvancedPoints() As Boolean Implements ITTMultiChoiceQuestion_Accessor.HasAdvancedPoints
        <Shadowing("get_HasAdvancedPoints@0")>
        Get
            Dim paramTypes As System.Type() = New System.Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return DirectCast(MyBase.m_privateObject.Invoke("get_HasAdvancedPoints", paramTypes, args), Boolean)
        End Get
    End Property
    ''' <summary>
    ''' Returns the target's MultiChoiceQuestion object as it is. Calls made on that object run
    ''' directly against it and do not pass through this wrapper.
    ''' </summary>
    <Shadowing("MultichoiceBase")>
    Public Overridable ReadOnly Property MultichoiceBase() As MultiChoiceQuestion Implements ITTMultiChoiceQuestion_Accessor.MultichoiceBase
        <Shadowing("get_MultichoiceBase@0")>
        Get
            Dim paramTypes As System.Type() = New System.Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return DirectCast(MyBase.m_privateObject.Invoke("get_MultichoiceBase", paramTypes, args), MultiChoiceQuestion)
        End Get
    End Property
    <Shadowing("GetBullet@1")>
    Public Overridable Function GetBullet(ByVal oAnswer As TTAnswer) As String Implements ITTMultiChoiceQuestion_Accessor.GetBullet
        Dim paramTypes As System.Type() = New System.Type(0) {}
        Dim args As Object() = New Object(0) {}
        ' Declaring TTAnswer explicitly lets Invoke find the method even when oAnswer is Nothing,
        ' because no runtime type can be read from a null argument.
        paramTypes(0) = GetType(TTAnswer)
        args(0) = oAnswer
        Return DirectCast(MyBase.m_privateObject.Invoke("GetBullet", paramTypes, args), String)
    End Function
    <Shadowing("MoveAnswer@2")>
    Public Overridable Sub MoveAnswer(ByVal oldIndex As Integer, ByVal newIndex As Integer) Implements ITTMultiChoiceQuestion_Accessor.MoveAnswer
        ' A bound of 1 gives two slots. Both parameters are Integer, so only the order of the
        ' values tells old from new; swapping the two args assignments below would still match the
        ' signature and silently reverse the move.
        Dim paramTypes As System.Type() = New System.Type(1) {}
        Dim args As Object() = New Object(1) {}
        paramTypes(0) = GetType(Integer)
        paramTypes(1) = GetType(Integer)
        args(0) = oldIndex
        args(1) = newIndex
        ' Returns nothing, so a test sees the effect of the move only by reading Answers or
        ' AnswerCount again afterwards.
        MyBase.m_privateObject.Invoke("MoveAnswer", paramTypes, args)
    End Sub
    Public Overridable Property Text() As String Implements ITTQuestion_Accessor.Text
        <Shadowing("get_Text@0")>
        Get
            Dim paramTypes As System.Type() = New System.Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return DirectCast(MyBase.m_privateObject.Invoke("get_Text", paramTypes, args), String)
        End Get
        <Shadowing("set_Text@1")>
        Set(ByVal value As String)
            ' Declaring String as the parameter type lets a Nothing value still resolve to
            ' set_Text. The target's setter decides what, if anything, changes.
            Dim paramTypes As System.Type() = New System.Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(String)
            args(0) = value
            MyBase.m_privateObject.Invoke("set_Text", paramTypes, args)
        End Set
    End Property
    Public Overridable Property HTML() As String Implements ITTQuestion_Accessor.HTML
        <Shadowing("get_HTML@0")>
        Get
            Dim paramTypes As System.Type() = New System.Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return DirectCast(MyBase.m_privateObject.Invoke("get_HTML", paramTypes, args), String)
        End Get
        <Shadowing("set_HTML@1")>
        Set(ByVal value As String)
            Dim paramTypes As System.Type() = New System.Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(String)
            args(0) = value
            MyBase.m_privateObject.Invoke("set_HTML", paramTypes, args)
        End Set
    End Property
    Public Overridable Property HTMLRationale() As String Implements ITTQuestion_Accessor.HTMLRationale
        <Shadowing("get_HTMLRationale@0")>
        Get
            Dim paramTypes As System.Type() = New System.Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return DirectCast(MyBase.m_privateObject.Invoke("get_HTMLRationale", paramTypes, args), String)
        End Get
        <Shadowing("set_HTMLRationale@1")>
        Set(ByVal value As String)
            Dim paramTypes As System.Type() = New System.Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(String)
            args(0) = value
            MyBase.m_privateObject.Invoke("set_HTMLRationale", paramTypes, args)
        End Set
    End Property
    ''' <summary>
    ''' Only a get_ accessor is forwarded for this property, so tests cannot assign it through the
    ''' wrapper.
    ''' </summary>
    Public Overridable ReadOnly Property HTMLWithFullImagePaths() As String Implements ITTQuestion_Accessor.HTMLWithFullImagePaths
        <Shadowing("get_HTMLWithFullImagePaths@0")>
        Get
            Dim paramTypes As System.Type() = New System.Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return DirectCast(MyBase.m_privateObject.Invoke("get_HTMLWithFullImagePaths", paramTypes, args), String)
        End Get
    End Property
    Public Overridable ReadOnly Property HTMLRationaleWithFullImagePaths() As String Implements ITTQuestion_Accessor.HTMLRationaleWithFullImagePaths
        <Shadowing("get_HTMLRationaleWithFullImagePaths@0")>
        Get
            Dim paramTypes As System.Type() = New System.Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return DirectCast(MyBase.m_privateObject.Invoke("get_HTMLRationaleWithFullImagePaths", paramTypes, args), String)
        End Get
    End Property
    ''' <summary>
    ''' Guid is a value type: the setter boxes it into args, and the getter unboxes it with
    ''' DirectCast, which requires the target to return a boxed Guid.
    ''' </summary>
    Public Overridable Property NarrativeGUID() As System.Guid Implements ITTQuestion_Accessor.NarrativeGUID
        <Shadowing("get_NarrativeGUID@0")>
        Get
            Dim paramTypes As System.Type() = New System.Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return DirectCast(MyBase.m_privateObject.Invoke("get_NarrativeGUID", paramTypes, args), System.Guid)
        End Get
        <Shadowing("set_NarrativeGUID@1")>
        Set(ByVal value As System.Guid)
            Dim paramTypes As System.Type() = New System.Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(System.Guid)
            args(0) = value
            MyBase.m_privateObject.Invoke("set_NarrativeGUID", paramTypes, args)
        End Set
    End Property
    Public Overridable ReadOnly Property TPQuestionType() As TTQuestionType Implements ITTQuestion_Accessor.TPQuestionType
        <Shadowing("get_TPQuestionType@0")>
        Get
            Dim paramTypes As System.Type() = New System.Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return DirectCast(MyBase.m_privateObject.Invoke("get_TPQuestionType", paramTypes, args), TTQuestionType)
        End Get
    End Property
    Public Overridable Property Key() As String Implements ITTQuestion_Accessor.Key
        <Shadowing("get_Key@0")>
        Get
            Dim paramTypes As System.Type() = New System.Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return DirectCast(MyBase.m_privateObject.Invoke("get_Key", paramTypes, args), String)
        End Get
        <Shadowing("set_Key@1")>
        Set(ByVal value As String)
            Dim paramTypes As System.Type() = New System.Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(String)
            args(0) = value
            MyBase.m_privateObject.Invoke("set_Key", paramTypes, args)
        End Set
    End Property
    Public Overridable Property IsPictureQuestion() As Boolean Implements ITTQuestion_Accessor.IsPictureQuestion
        <Shadowing("get_IsPictureQuestion@0")>
        Get
            Dim paramTypes As System.Type() = New System.Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return DirectCast(MyBase.m_privateObject.Invoke("get_IsPictureQuestion", paramTypes, args), Boolean)
        End Get
        <Shadowing("set_IsPictureQuestion@1")>
        Set(ByVal value As Boolean)
            Dim paramTypes As System.Type() = New System.Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(Boolean)
            args(0) = value
            MyBase.m_privateObject.Invoke("set_IsPictureQuestion", paramTypes, args)
        End Set
    End Property
    Public Overridable ReadOnly Property ScoringInfo() As TTScoringInfo Implements ITTQuestion_Accessor.ScoringInfo
        <Shadowing("get_ScoringInfo@0")>
        Get
            Dim paramTypes As System.Type() = New System.Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return DirectCast(MyBase.m_privateObject.Invoke("get_ScoringInfo", paramTypes, args), TTScoringInfo)
        End Get
    End Property
    ''' <summary>
    ''' Returns the target's parent list object directly, not a wrapper, so members called on it run
    ''' directly against that list.
    ''' </summary>
    Public Overridable ReadOnly Property Parent() As ITTQuestionList Implements ITTQuestion_Accessor.Parent
        <Shadowing("get_Parent@0")>
        Get
            Dim paramTypes As System.Type() = New System.Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return DirectCast(MyBase.m_privateObject.Invoke("get_Parent", paramTypes, args), ITTQuestionList)
        End Get
    End Property
    Public Overridable ReadOnly Property Base() As TTQuestion Implements ITTQuestion_Accessor.Base
        <Shadowing("get_Base@0")>
        Get
            Dim paramTypes As System.Type() = New System.Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return DirectCast(MyBase.m_privateObject.Invoke("get_Base", paramTypes, args), TTQuestion)
        End Get
    End Property
    Public Overridable ReadOnly Property IsVersion() As Boolean Implements ITTQuestion_Accessor.IsVersion
        <Shadowing("get_IsVersion@0")>
        Get
            Dim paramTypes As System.Type() = New System.Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return DirectCast(MyBase.m_privateObject.Invoke("get_IsVersion", paramTypes, args), Boolean)
        End Get
    End Property
    Public Overridable ReadOnly Property ResponseCount() As Integer Implements ITTQuestion_Accessor.ResponseCount
        <Shadowing("get_ResponseCount@0")>
        Get
            Dim paramTypes As System.Type() = New System.Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return DirectCast(MyBase.m_privateObject.Invoke("get_ResponseCount", paramTypes, args), Integer)
        End Get
    End Property
    Public Overridable ReadOnly Property Responses() As System.Collections.Generic.IEnumerable(Of TTResponse) Implements ITTQuestion_Accessor.Responses
        <Shadowing("get_Responses@0")>
        Get
            Dim paramTypes As System.Type() = New System.Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return DirectCast(MyBase.m_privateObject.Invoke("get_Responses", paramTypes, args), System.Collections.Generic.IEnumerable(Of TTResponse))
        End Get
    End Property
    ''' <summary>
    ''' The three Responses properties share one target name and differ only in their declared
    ''' parameter list: none, Integer or String. Those declared types send Responses(0) to the index
    ''' lookup and Responses("X") to the device lookup on the target.
    ''' </summary>
    Public Overridable ReadOnly Property Responses(ByVal responseIndex As Integer) As TTResponse Implements ITTQuestion_Accessor.Responses
        <Shadowing("get_Responses@1")>
        Get
            Dim paramTypes As System.Type() = New System.Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(Integer)
            args(0) = responseIndex
            Return DirectCast(MyBase.m_privateObject.Invoke("get_Responses", paramTypes, args), TTResponse)
        End Get
    End Property
    Public Overridable ReadOnly Property Responses(ByVal deviceID As String) As TTResponse Implements ITTQuestion_Accessor.Responses
        <Shadowing("get_Responses@1")>
        Get
            Dim paramTypes As System.Type() = New System.Type(0) {}
            Dim args As Object() = New Object(0) {}
            ' Declaring String here, not Integer, is what separates this device lookup from the
            ' index lookup above when Invoke resolves the overload.
            paramTypes(0) = GetType(String)
            args(0) = deviceID
            Return DirectCast(MyBase.m_privateObject.Invoke("get_Responses", paramTypes, args), TTResponse)
        End Get
    End Property
    Public Overridable ReadOnly Property ResponseHistoryEntries(ByVal sDeviceID As String) As System.Collections.Generic.IEnumerable(Of ResponseEntry) Implements ITTQuestion_Accessor.ResponseHistoryEntries
        <Shadowing("get_ResponseHistoryEntries@1")>
        Get
            Dim paramTypes As System.Type() = New System.Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(String)
            args(0) = sDeviceID
            ' DirectCast changes only the static type of the reference to the interface and does
            ' not copy anything, so the test receives the very object the target returned.
            Return DirectCast(MyBase.m_privateObject.Invoke("get_ResponseHistoryEntries", paramTypes, args), System.Collections.Generic.IEnumerable(Of ResponseEntry))
        End Get
    End Property
    ''' <summary>
    ''' Leaving out the argument passes False, because Nothing for a Boolean is its default. The
    ''' value is always sent, so the target's one-parameter overload is the one called in every
    ''' case; the other two HTML forwards work the same way.
    ''' </summary>
    <Shadowing("GetQuestionHTML@1")>
    Public Overridable Function GetQuestionHTML(Optional ByVal showCorrectAnswer As Boolean = Nothing) As String Implements ITTQuestion_Accessor.GetQuestionHTML
        Dim paramTypes As System.Type() = New System.Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(Boolean)
        args(0) = showCorrectAnswer
        Return DirectCast(MyBase.m_privateObject.Invoke("GetQuestionHTML", paramTypes, args), String)
    End Function
    <Shadowing("GetPresentationHTML@1")>
    Public Overridable Function GetPresentationHTML(Optional ByVal showCorrectAnswer As Boolean = Nothing) As String Implements ITTQuestion_Accessor.GetPresentationHTML
        Dim paramTypes As System.Type() = New System.Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(Boolean)
        args(0) = showCorrectAnswer
        Return DirectCast(MyBase.m_privateObject.Invoke("GetPresentationHTML", paramTypes, args), String)
    End Function
    <Shadowing("GetResponseWareQuestionHTML@1")>
    Public Overridable Function GetResponseWareQuestionHTML(Optional ByVal showCorrectAnswer As Boolean = Nothing) As String Implements ITTQuestion_Accessor.GetResponseWareQuestionHTML
        Dim paramTypes As System.Type() = New System.Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(Boolean)
        args(0) = showCorrectAnswer
        Return DirectCast(MyBase.m_privateObject.Invoke("GetResponseWareQuestionHTML", paramTypes, args), String)
    End Function
    <Shadowing("AddResponse@3")>
    Public Overridable Function AddResponse(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As System.DateTime) As TTResponse Implements ITTQuestion_Accessor.AddResponse
        ' A bound of 2 gives three slots. The two leading parameters are both String, so deviceID
        ' and response must stay in this order; swapped, they would still match the signature.
        Dim paramTypes As System.Type() = New System.Type(2) {}
        Dim args As Object() = New Object(2) {}
        paramTypes(0) = GetType(String)
        paramTypes(1) = GetType(String)
        paramTypes(2) = GetType(System.DateTime)
        args(0) = deviceID
        args(1) = response
        args(2) = timeStamp
        ' The TTResponse created or returned by the target comes back as it is, so a test can
        ' compare it with what Responses(deviceID) returns afterwards.
        Return DirectCast(MyBase.m_privateObject.Invoke("AddResponse", paramTypes, args), TTResponse)
    End Function
    <Shadowing("TotalCorrect@0")>
    Public Overridable Function TotalCorrect() As Integer Implements ITTQuestion_Accessor.TotalCorrect
        Dim paramTypes As System.Type() = New System.Type(-1) {}
        Dim args As Object() = New Object(-1) {}
        Return DirectCast(MyBase.m_privateObject.Invoke("TotalCorrect", paramTypes, args), Integer)
    End Function
    <Shadowing("PercentCorrect@0")>
    Public Overridable Function PercentCorrect() As Double Implements ITTQuestion_Accessor.PercentCorrect
        Dim paramTypes As System.Type() = New System.Type(-1) {}
        Dim args As Object() = New Object(-1) {}
        ' DirectCast unboxing needs an exact type, so the target must return a boxed Double; a
        ' Single or Integer result would make this cast throw.
        Return DirectCast(MyBase.m_privateObject.Invoke("PercentCorrect", paramTypes, args), Double)
    End Function
    <Shadowing("GetResults@0")>
    Public Overridable Function GetResults() As TTResults Implements ITTQuestion_Accessor.GetResults
        Dim paramTypes As System.Type() = New System.Type(-1) {}
        Dim args As Object() = New Object(-1) {}
        Return DirectCast(MyBase.m_privateObject.Invoke("GetResults", paramTypes, args), TTResults)
    End Function
    <Shadowing("GetResults@1")>
    Public Overridable Function GetResults(ByVal oList As System.Collections.Generic.ICollection(Of TTParticipant)) As TTResults Implements ITTQuestion_Accessor.GetResults
        Dim paramTypes As System.Type() = New System.Type(0) {}
        Dim args As Object() = New Object(0) {}
        ' The closed generic ICollection(Of TTParticipant) is the declared type Invoke matches
        ' against. A List passed as oList is still accepted, because only the declared type takes
        ' part in the match.
        paramTypes(0) = GetType(System.Collections.Generic.ICollection(Of TTParticipant))
        args(0) = oList
        Return DirectCast(MyBase.m_privateObject.Invoke("GetResults", paramTypes, args), TTResults)
    End Function
    <Shadowing("Remove@0")>
    Public Overridable Sub Remove() Implements ITTQuestion_Accessor.Remove
        Dim paramTypes As System.Type() = New System.Type(-1) {}
        Dim args As Object() = New Object(-1) {}
        ' Forwards the call only. The wrapper still holds the same object afterwards, so its
        ' members stay callable.
        MyBase.m_privateObject.Invoke("Remove", paramTypes, args)
    End Sub
    <Shadowing("Score@0")>
    Public Overridable Sub Score() Implements ITTQuestion_Accessor.Score
        ' Score and Score(response) share one target name and are separated by the empty versus
        ' one-slot arrays.
        Dim paramTypes As System.Type() = New System.Type(-1) {}
        Dim args As Object() = New Object(-1) {}
        MyBase.m_privateObject.Invoke("Score", paramTypes, args)
    End Sub
    <Shadowing("Score@1")>
    Public Overridable Sub Score(ByVal response As TTResponse) Implements ITTQuestion_Accessor.Score
        Dim paramTypes As System.Type() = New System.Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(TTResponse)
        args(0) = response
        ' The response is passed as given, and scoring is done by the target. Read ScoringInfo or
        ' call the result methods afterwards to see the effect.
        MyBase.m_privateObject.Invoke("Score", paramTypes, args)
    End Sub
    ''' <summary>
    ''' A custom event relays subscription instead of storing handlers. Handlers are registered on
    ''' the wrapped object's own PropertyChanged through its add_ and remove_ accessor methods, so
    ''' notifications the target raises reach test handlers directly.
    ''' </summary>
    Public Custom Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        <Shadowing("add_PropertyChanged@1")>
        AddHandler(ByVal value As PropertyChangedEventHandler)
            Dim paramTypes As System.Type() = New System.Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(PropertyChangedEventHandler)
            args(0) = value
            ' Declaring the delegate type lets Invoke resolve the target's add_PropertyChanged
            ' accessor by its exact signature.
            MyBase.m_privateObject.Invoke("add_PropertyChanged", paramTypes, args)
        End AddHandler
        <Shadowing("remove_PropertyChanged@1")>
        RemoveHandler(ByVal value As PropertyChangedEventHandler)
            Dim paramTypes As System.Type() = New System.Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(PropertyChangedEventHandler)
            args(0) = value
            ' Pass the same delegate instance that was added, because removal is done by the
            ' target's accessor against its own handler list.
            MyBase.m_privateObject.Invoke("remove_PropertyChanged", paramTypes, args)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        End RaiseEvent
    End Event

End Class
