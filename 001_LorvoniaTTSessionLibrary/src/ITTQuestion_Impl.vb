' Wraps one object and forwards each property read and write, method call and event subscription
' to that object's members by name through reflection, so test code can reach members of a library
' question type that are not publicly accessible. A shared PrivateType, built once in the shared
' constructor, names the target type. AttachShadow, or the constructor given a ready
' PrivateObject, binds that PrivateObject to one target. Each member then packs its arguments into
' a Type array and an Object array and calls Invoke on the PrivateObject held by the base class.
' Results come back as Object and are cast to the declared return type. No other state is kept
' here.
Imports System.ComponentModel
Public Class ITTQuestion_Impl
  Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
  Implements ITTQuestion_Accessor, INotifyPropertyChanged


  ''' <summary>
  ''' Shared by all instances; it identifies the target type by assembly display name and full type
  ''' name, and AttachShadow pairs it with each object it wraps.
  ''' </summary>
  Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

  Shared Sub New()
    ' Runs once, before the first use of any shared member or the first instance, so ShadowedType
    ' and AttachShadow never see an unset descriptor; if the named assembly or type cannot be
    ' resolved, the exception surfaces when this class is first used.
    m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.ITTQuestion")
  End Sub


  ''' <summary>
  ''' Hands an already-built PrivateObject to the base class, which holds it as m_privateObject for
  ''' every forwarding call below; unlike AttachShadow, the caller decides which type that
  ''' PrivateObject is bound to.
  ''' </summary>
  Public Sub New(o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
    MyBase.New(o)
  End Sub


  ''' <summary>
  ''' Exposes the shared descriptor so callers can build their own PrivateObject against the same
  ''' target type.
  ''' </summary>
  Public Shared ReadOnly Property ShadowedType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
    Get
      Return m_privateType
    End Get
  End Property


  Public Shared Function AttachShadow(o As Object) As ITTQuestion_Impl
    ' Binds o to the shared target type rather than to o's runtime type, so member lookups go
    ' against the members declared on that type.
    Return New ITTQuestion_Impl(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
  End Function


  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Text")> _
  Public Overridable Property Text() As String Implements ITTQuestion_Accessor.Text
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Text@0")> _
    Get
      ' In Visual Basic the array bound is the last index, so New System.Type(-1) {} is an empty
      ' array; the empty Type array selects the parameterless get_Text accessor and the empty
      ' Object array supplies no arguments. Every zero-argument member below uses the same
      ' pattern.
      Dim o As System.Type() = New System.Type(-1) {}
      Dim x As Object() = New Object(-1) {}
      ' Invoke returns Object; DirectCast requires the returned value to be a String or Nothing
      ' and throws InvalidCastException for any other type.
      Return DirectCast(m_privateObject.Invoke("get_Text", o, x), String)
    End Get
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_Text@1")> _
    Set(value As String)
      ' Bound 0 gives one-element arrays: slot 0 of the Type array names the parameter type used
      ' to pick the set_Text overload, and slot 0 of the Object array carries the value.
      Dim o As System.Type() = New System.Type(0) {}
      Dim x As Object() = New Object(0) {}
      o(0) = GetType(String)
      x(0) = value
      ' The setter's return is discarded; an exception raised by the target accessor comes back
      ' through Invoke.
      m_privateObject.Invoke("set_Text", o, x)
    End Set
  End Property


  ''' <summary>
  ''' Each ShadowingAttribute ties an accessor to its target member; the number after @ matches how
  ''' many arguments that accessor forwards, 0 for get_HTML and 1 for set_HTML.
  ''' </summary>
  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("HTML")> _
  Public Overridable Property HTML() As String Implements ITTQuestion_Accessor.HTML
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_HTML@0")> _
    Get
      Dim o As System.Type() = New System.Type(-1) {}
      Dim x As Object() = New Object(-1) {}
      Return DirectCast(m_privateObject.Invoke("get_HTML", o, x), String)
    End Get
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_HTML@1")> _
    Set(value As String)
      Dim o As System.Type() = New System.Type(0) {}
      Dim x As Object() = New Object(0) {}
      o(0) = GetType(String)
      x(0) = value
      m_privateObject.Invoke("set_HTML", o, x)
    End Set
  End Property


  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("HTMLRationale")> _
  Public Overridable Property HTMLRationale() As String Implements ITTQuestion_Accessor.HTMLRationale
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_HTMLRationale@0")> _
    Get
      Dim o As System.Type() = New System.Type(-1) {}
      Dim x As Object() = New Object(-1) {}
      Return DirectCast(m_privateObject.Invoke("get_HTMLRationale", o, x), String)
    End Get
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_HTMLRationale@1")> _
    Set(value As String)
      Dim o As System.Type() = New System.Type(0) {}
      Dim x As Object() = New Object(0) {}
      o(0) = GetType(String)
      x(0) = value
      m_privateObject.Invoke("set_HTMLRationale", o, x)
    End Set
  End Property


  ''' <summary>
  ''' Read-only here: only a getter is forwarded, so no set_HTMLWithFullImagePaths is ever looked up
  ''' on the target.
  ''' </summary>
  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("HTMLWithFullImagePaths")> _
  Public Overridable ReadOnly Property HTMLWithFullImagePaths() As String Implements ITTQuestion_Accessor.HTMLWithFullImagePaths
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_HTMLWithFullImagePaths@0")> _
    Get
      Dim o As System.Type() = New System.Type(-1) {}
      Dim x As Object() = New Object(-1) {}
      Return DirectCast(m_privateObject.Invoke("get_HTMLWithFullImagePaths", o, x), String)
    End Get
  End Property


  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("HTMLRationaleWithFullImagePaths")> _
  Public Overridable ReadOnly Property HTMLRationaleWithFullImagePaths() As String Implements ITTQuestion_Accessor.HTMLRationaleWithFullImagePaths
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_HTMLRationaleWithFullImagePaths@0")> _
    Get
      Dim o As System.Type() = New System.Type(-1) {}
      Dim x As Object() = New Object(-1) {}
      Return DirectCast(m_privateObject.Invoke("get_HTMLRationaleWithFullImagePaths", o, x), String)
    End Get
  End Property


  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("NarrativeGUID")> _
  Public Overridable Property NarrativeGUID() As System.Guid Implements ITTQuestion_Accessor.NarrativeGUID
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_NarrativeGUID@0")> _
    Get
      Dim o As System.Type() = New System.Type(-1) {}
      Dim x As Object() = New Object(-1) {}
      ' Guid is a value type, so Invoke returns a boxed Guid and DirectCast unboxes it; a boxed
      ' value of any other type fails the cast.
      Return DirectCast(m_privateObject.Invoke("get_NarrativeGUID", o, x), System.Guid)
    End Get
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_NarrativeGUID@1")> _
    Set(value As System.Guid)
      Dim o As System.Type() = New System.Type(0) {}
      Dim x As Object() = New Object(0) {}
      o(0) = GetType(System.Guid)
      ' Assigning the Guid to an Object slot boxes it, and the target receives that boxed value.
      x(0) = value
      m_privateObject.Invoke("set_NarrativeGUID", o, x)
    End Set
  End Property


  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TPQuestionType")> _
  Public Overridable ReadOnly Property TPQuestionType() As TTQuestionType Implements ITTQuestion_Accessor.TPQuestionType
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_TPQuestionType@0")> _
    Get
      Dim o As System.Type() = New System.Type(-1) {}
      Dim x As Object() = New Object(-1) {}
      ' The boxed enumeration value is unboxed to TTQuestionType by DirectCast.
      Return DirectCast(m_privateObject.Invoke("get_TPQuestionType", o, x), TTQuestionType)
    End Get
  End Property


  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Key")> _
  Public Overridable Property Key() As String Implements ITTQuestion_Accessor.Key
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Key@0")> _
    Get
      Dim o As System.Type() = New System.Type(-1) {}
      Dim x As Object() = New Object(-1) {}
      Return DirectCast(m_privateObject.Invoke("get_Key", o, x), String)
    End Get
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_Key@1")> _
    Set(value As String)
      Dim o As System.Type() = New System.Type(0) {}
      Dim x As Object() = New Object(0) {}
      o(0) = GetType(String)
      x(0) = value
      m_privateObject.Invoke("set_Key", o, x)
    End Set
  End Property


  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsPictureQuestion")> _
  Public Overridable Property IsPictureQuestion() As Boolean Implements ITTQuestion_Accessor.IsPictureQuestion
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsPictureQuestion@0")> _
    Get
      Dim o As System.Type() = New System.Type(-1) {}
      Dim x As Object() = New Object(-1) {}
      Return DirectCast(m_privateObject.Invoke("get_IsPictureQuestion", o, x), Boolean)
    End Get
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_IsPictureQuestion@1")> _
    Set(value As Boolean)
      Dim o As System.Type() = New System.Type(0) {}
      Dim x As Object() = New Object(0) {}
      o(0) = GetType(Boolean)
      x(0) = value
      m_privateObject.Invoke("set_IsPictureQuestion", o, x)
    End Set
  End Property


  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ScoringInfo")> _
  Public Overridable ReadOnly Property ScoringInfo() As TTScoringInfo Implements ITTQuestion_Accessor.ScoringInfo
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ScoringInfo@0")> _
    Get
      Dim o As System.Type() = New System.Type(-1) {}
      Dim x As Object() = New Object(-1) {}
      Return DirectCast(m_privateObject.Invoke("get_ScoringInfo", o, x), TTScoringInfo)
    End Get
  End Property


  ''' <summary>
  ''' The cast to the ITTQuestionList interface accepts any returned object implementing it, and
  ''' Nothing passes through unchanged.
  ''' </summary>
  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Parent")> _
  Public Overridable ReadOnly Property Parent() As ITTQuestionList Implements ITTQuestion_Accessor.Parent
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Parent@0")> _
    Get
      Dim o As System.Type() = New System.Type(-1) {}
      Dim x As Object() = New Object(-1) {}
      Return DirectCast(m_privateObject.Invoke("get_Parent", o, x), ITTQuestionList)
    End Get
  End Property


  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Base")> _
  Public Overridable ReadOnly Property Base() As TTQuestion Implements ITTQuestion_Accessor.Base
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Base@0")> _
    Get
      Dim o As System.Type() = New System.Type(-1) {}
      Dim x As Object() = New Object(-1) {}
      Return DirectCast(m_privateObject.Invoke("get_Base", o, x), TTQuestion)
    End Get
  End Property


  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsVersion")> _
  Public Overridable ReadOnly Property IsVersion() As Boolean Implements ITTQuestion_Accessor.IsVersion
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsVersion@0")> _
    Get
      Dim o As System.Type() = New System.Type(-1) {}
      Dim x As Object() = New Object(-1) {}
      Return DirectCast(m_privateObject.Invoke("get_IsVersion", o, x), Boolean)
    End Get
  End Property


  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ResponseCount")> _
  Public Overridable ReadOnly Property ResponseCount() As Integer Implements ITTQuestion_Accessor.ResponseCount
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ResponseCount@0")> _
    Get
      Dim o As System.Type() = New System.Type(-1) {}
      Dim x As Object() = New Object(-1) {}
      ' Unboxing through DirectCast needs a boxed Integer exactly; a boxed Long from the target
      ' would fail the cast even if the value fits.
      Return DirectCast(m_privateObject.Invoke("get_ResponseCount", o, x), Integer)
    End Get
  End Property


  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Responses")> _
  Public Overridable ReadOnly Property Responses() As System.Collections.Generic.IEnumerable(Of TTResponse) Implements ITTQuestion_Accessor.Responses
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Responses@0")> _
    Get
      Dim o As System.Type() = New System.Type(-1) {}
      Dim x As Object() = New Object(-1) {}
      ' The returned sequence is only cast to the interface, not copied, so enumerating it reads
      ' from the object the target returned.
      Return DirectCast(m_privateObject.Invoke("get_Responses", o, x), System.Collections.Generic.IEnumerable(Of TTResponse))
    End Get
  End Property


  ''' <summary>
  ''' IndexerName gives this parameterised property the compiled name Responses, shared with the
  ''' parameterless Responses property. This overload and the string overload below both forward to
  ''' get_Responses with one argument, and only the Type array decides which target overload runs.
  ''' </summary>
  <System.Runtime.CompilerServices.IndexerName("Responses")> _
  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Responses")> _
  Public Overridable ReadOnly Property Responses(ByVal responseIndex As Integer) As TTResponse Implements ITTQuestion_Accessor.Responses
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Responses@1")> _
    Get
      Dim o As System.Type() = New System.Type(0) {}
      Dim x As Object() = New Object(0) {}
      ' With responseIndex 2, the target's Integer overload receives 2; nothing here checks the
      ' range, so an out-of-range index is left to the target.
      o(0) = GetType(Integer)
      x(0) = responseIndex
      Return DirectCast(m_privateObject.Invoke("get_Responses", o, x), TTResponse)
    End Get
  End Property


  <System.Runtime.CompilerServices.IndexerName("Responses")> _
  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Responses")> _
  Public Overridable ReadOnly Property Responses(ByVal deviceID As String) As TTResponse Implements ITTQuestion_Accessor.Responses
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Responses@1")> _
    Get
      Dim o As System.Type() = New System.Type(0) {}
      Dim x As Object() = New Object(0) {}
      ' GetType(System.String) steers the call to the target's string overload; both indexers
      ' carry the same attribute text get_Responses@1, so the two are told apart only by parameter
      ' type.
      o(0) = GetType(System.String)
      x(0) = deviceID
      Return DirectCast(m_privateObject.Invoke("get_Responses", o, x), TTResponse)
    End Get
  End Property


  ''' <summary>
  ''' Public forwarding method for the target member named get_ResponseHistoryEntries, marked
  ''' SpecialName like compiler-generated accessor methods; the interface member is implemented by
  ''' the private property below, which delegates here.
  ''' </summary>
  <System.Runtime.CompilerServices.SpecialName()> _
  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ResponseHistoryEntries@1")> _
  Public Overridable Function get_ResponseHistoryEntries(ByVal sDeviceID As String) As System.Collections.Generic.IEnumerable(Of ResponseEntry)
    Dim o As System.Type() = New System.Type(0) {}
    Dim x As Object() = New Object(0) {}
    o(0) = GetType(System.String)
    x(0) = sDeviceID
    Return DirectCast(m_privateObject.Invoke("get_ResponseHistoryEntries", o, x), System.Collections.Generic.IEnumerable(Of ResponseEntry))
  End Function
  ''' <summary>
  ''' Private, so this property is reachable only through the ITTQuestion_Accessor interface; it
  ''' adds nothing to the public function above, so any change to how the call is forwarded belongs
  ''' there.
  ''' </summary>
  Private ReadOnly Property ResponseHistoryEntriesByDevice(ByVal sDeviceID As String) As System.Collections.Generic.IEnumerable(Of ResponseEntry) Implements ITTQuestion_Accessor.ResponseHistoryEntries
    Get
      Return get_ResponseHistoryEntries(sDeviceID)
    End Get
  End Property


  ''' <summary>
  ''' The Optional default is filled in by the caller's compiler, so Invoke always receives an
  ''' explicit Boolean, False when the caller omits it; the target's own default is never relied on.
  ''' </summary>
  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetQuestionHTML@1")> _
  Public Overridable Function GetQuestionHTML(Optional ByVal showCorrectAnswer As Boolean = False) As String Implements ITTQuestion_Accessor.GetQuestionHTML
    Dim o As System.Type() = New System.Type(0) {}
    Dim x As Object() = New Object(0) {}
    o(0) = GetType(Boolean)
    x(0) = showCorrectAnswer
    Return DirectCast(m_privateObject.Invoke("GetQuestionHTML", o, x), String)
  End Function


  ''' <summary>
  ''' Same forwarding shape as GetQuestionHTML, aimed at the target's GetPresentationHTML overload
  ''' taking one Boolean.
  ''' </summary>
  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetPresentationHTML@1")> _
  Public Overridable Function GetPresentationHTML(Optional ByVal showCorrectAnswer As Boolean = False) As String Implements ITTQuestion_Accessor.GetPresentationHTML
    Dim o As System.Type() = New System.Type(0) {}
    Dim x As Object() = New Object(0) {}
    o(0) = GetType(Boolean)
    x(0) = showCorrectAnswer
    Return DirectCast(m_privateObject.Invoke("GetPresentationHTML", o, x), String)
  End Function


  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetResponseWareQuestionHTML@1")> _
  Public Overridable Function GetResponseWareQuestionHTML(Optional ByVal showCorrectAnswer As Boolean = False) As String Implements ITTQuestion_Accessor.GetResponseWareQuestionHTML
    Dim o As System.Type() = New System.Type(0) {}
    Dim x As Object() = New Object(0) {}
    o(0) = GetType(Boolean)
    x(0) = showCorrectAnswer
    Return DirectCast(m_privateObject.Invoke("GetResponseWareQuestionHTML", o, x), String)
  End Function


  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddResponse@3")> _
  Public Overridable Function AddResponse(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As System.DateTime) As TTResponse Implements ITTQuestion_Accessor.AddResponse
    ' Bound 2 gives three-element arrays; the Type array order String, String, DateTime must match
    ' the target's parameter order, and the Object array fills the slots in the same order, so
    ' swapping deviceID and response would still resolve the method but pass the two values
    ' reversed.
    Dim o As System.Type() = New System.Type(2) {}
    Dim x As Object() = New Object(2) {}
    o(0) = GetType(String)
    o(1) = GetType(String)
    o(2) = GetType(System.DateTime)
    x(0) = deviceID
    x(1) = response
    ' The DateTime is boxed into the argument array with its value and Kind as the caller set
    ' them.
    x(2) = timeStamp
    Return DirectCast(m_privateObject.Invoke("AddResponse", o, x), TTResponse)
  End Function


  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TotalCorrect@0")> _
  Public Overridable Function TotalCorrect() As Integer Implements ITTQuestion_Accessor.TotalCorrect
    Dim o As System.Type() = New System.Type(-1) {}
    Dim x As Object() = New Object(-1) {}
    Return DirectCast(m_privateObject.Invoke("TotalCorrect", o, x), Integer)
  End Function


  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("PercentCorrect@0")> _
  Public Overridable Function PercentCorrect() As Double Implements ITTQuestion_Accessor.PercentCorrect
    Dim o As System.Type() = New System.Type(-1) {}
    Dim x As Object() = New Object(-1) {}
    ' The target must return a Double; a boxed Single or Integer would fail the DirectCast even
    ' though the value could be converted.
    Return DirectCast(m_privateObject.Invoke("PercentCorrect", o, x), Double)
  End Function


  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetResults@0")> _
  Public Overridable Function GetResults() As TTResults Implements ITTQuestion_Accessor.GetResults
    ' The empty Type array selects the target's parameterless GetResults, kept apart from the
    ' one-argument overload below.
    Dim o As System.Type() = New System.Type(-1) {}
    Dim x As Object() = New Object(-1) {}
    Return DirectCast(m_privateObject.Invoke("GetResults", o, x), TTResults)
  End Function


  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetResults@1")> _
  Public Overridable Function GetResults(ByVal oList As System.Collections.Generic.ICollection(Of TTParticipant)) As TTResults Implements ITTQuestion_Accessor.GetResults
    Dim o As System.Type() = New System.Type(0) {}
    Dim x As Object() = New Object(0) {}
    ' The Type array holds the declared interface type rather than oList's runtime type, so a
    ' List(Of TTParticipant) passed as oList is still looked up as ICollection(Of TTParticipant)
    ' and reaches the same overload.
    o(0) = GetType(System.Collections.Generic.ICollection(Of TTParticipant))
    x(0) = oList
    Return DirectCast(m_privateObject.Invoke("GetResults", o, x), TTResults)
  End Function


  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Remove@0")> _
  Public Overridable Sub Remove() Implements ITTQuestion_Accessor.Remove
    Dim o As System.Type() = New System.Type(-1) {}
    Dim x As Object() = New Object(-1) {}
    ' The target's method has no result, so the Object returned by Invoke is ignored.
    m_privateObject.Invoke("Remove", o, x)
  End Sub


  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Score@0")> _
  Public Overridable Sub Score() Implements ITTQuestion_Accessor.Score
    ' The parameterless Score and Score(TTResponse) differ only in the length and content of the
    ' Type array, the same way as the GetResults pair.
    Dim o As System.Type() = New System.Type(-1) {}
    Dim x As Object() = New Object(-1) {}
    m_privateObject.Invoke("Score", o, x)
  End Sub


  <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Score@1")> _
  Public Overridable Sub Score(ByVal response As TTResponse) Implements ITTQuestion_Accessor.Score
    Dim o As System.Type() = New System.Type(0) {}
    Dim x As Object() = New Object(0) {}
    ' GetType(TTResponse) is supplied even when response is Nothing, so a null argument still
    ' resolves to this overload instead of leaving the lookup without a type to match.
    o(0) = GetType(TTResponse)
    x(0) = response
    m_privateObject.Invoke("Score", o, x)
  End Sub


  ''' <summary>
  ''' Custom event so subscriptions are not stored in a field of this shadow but passed to the
  ''' wrapped object's own PropertyChanged accessors.
  ''' </summary>
  Public Custom Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("add_PropertyChanged@1")> _
    AddHandler(ByVal value As PropertyChangedEventHandler)
      Dim o As System.Type() = New System.Type(0) {}
      Dim x As Object() = New Object(0) {}
      o(0) = GetType(PropertyChangedEventHandler)
      x(0) = value
      ' Forwards the handler to the target's add_PropertyChanged accessor, located through the
      ' one-element Type array naming PropertyChangedEventHandler.
      m_privateObject.Invoke("add_PropertyChanged", o, x)
    End AddHandler

    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("remove_PropertyChanged@1")> _
    RemoveHandler(ByVal value As PropertyChangedEventHandler)
      ' Mirrors AddHandler through remove_PropertyChanged, so a handler added through this shadow
      ' can be removed through it.
      Dim o As System.Type() = New System.Type(0) {}
      Dim x As Object() = New Object(0) {}
      o(0) = GetType(PropertyChangedEventHandler)
      x(0) = value
      m_privateObject.Invoke("remove_PropertyChanged", o, x)
    End RemoveHandler

    RaiseEvent(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
    End RaiseEvent
  End Event
End Class
