' Gives test code access to the members of the library's TTQuestion type by holding a
' PrivateObject for one question instance and forwarding calls to it through reflection. The
' static constructor resolves a shared PrivateType once. AttachShadow or the constructor then
' pairs that type with a live object. The properties and methods fill a parameter-type array and
' an argument array and pass both, with the target member's name, to PrivateObject.Invoke, or they
' read and write fields through GetField and SetField. The nested classes repeat this pattern for
' the question's nested response-grid enum and its property-changed delegate type.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text
Imports System.Xml
Imports Microsoft.VisualStudio.TestTools.UnitTesting

''' <summary>
''' The string is the reflection full name of the shadowed type. The nested classes further down use
''' the '+' separator that reflection uses in nested type names, as in TTQuestion+TTResponseGrid.
''' </summary>
<Shadowing("Lorvonia.TTSessionLibrary.TTQuestion")>
Public Class TTQuestion_Accessor
    Inherits BaseShadow
    Implements ITTQuestion_Accessor, INotifyPropertyChanged

    ''' <summary>
    ''' All instances of this accessor share this field. It is the type-level handle that
    ''' AttachShadow uses to build PrivateObject wrappers and that the static _emptyQuestionText
    ''' accessor uses to reach static fields. Each nested class declares its own m_privateType,
    ''' which hides this one inside its body, so each nested shadow resolves its own target type.
    ''' </summary>
    Protected Shared m_privateType As PrivateType

    Shared Sub New()
        ' This runs once, before the class is first used, and looks the target up by assembly
        ' display name and full type name. If either can't be resolved, the exception thrown here
        ' reaches callers as a TypeInitializationException on their first use of the class.
        m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTQuestion")
    End Sub

    ''' <summary>
    ''' The PrivateObject passed in must already wrap a TTQuestion instance. The base class keeps it
    ''' as m_privateObject, which the instance members below use for all their calls and field
    ''' access.
    ''' </summary>
    Public Sub New(o As PrivateObject)
        MyBase.New(o)
    End Sub

    ''' <summary>
    ''' Exposes the resolved PrivateType, so callers can create or inspect TTQuestion objects
    ''' without repeating the assembly and type names that the static constructor hard-codes.
    ''' </summary>
    Public Shared ReadOnly Property ShadowedType As PrivateType
        Get
            Return m_privateType
        End Get
    End Property

    ''' <summary>
    ''' Wraps an existing question: pairing o with m_privateType makes member lookups use the
    ''' TTQuestion type rather than whatever type o is declared as. Each nested class below offers
    ''' the same AttachShadow and ShadowedType pair for its own target.
    ''' </summary>
    Public Shared Function AttachShadow(o As Object) As TTQuestion_Accessor
        Return New TTQuestion_Accessor(New PrivateObject(o, m_privateType))
    End Function

    <Shadowing("TextRationale")>
    Public Property TextRationale As String
        <Shadowing("set_TextRationale@1")>
        Set(value As String)
            ' VB array sizes are upper indexes, not lengths. New Type(0) {} holds one slot, New
            ' Type(1) {} two, New Type(2) {} three, and New Type() {} none. The slot count has to
            ' equal the target member's parameter count, because PrivateObject picks the signature
            ' from paramTypes.
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(String)
            args(0) = value
            ' Property setters are reached through their accessor method name, here
            ' set_TextRationale, with the new value as the single argument. A target without that
            ' accessor makes Invoke throw at run time instead of at compile time.
            m_privateObject.Invoke("set_TextRationale", paramTypes, args)
        End Set
        <Shadowing("get_TextRationale@0")>
        Get
            ' Zero-length arrays describe a call with no arguments, which selects the
            ' parameterless getter.
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' DirectCast does no conversion. The object Invoke returns must already be a String or
            ' Nothing, or an InvalidCastException is thrown.
            Return DirectCast(m_privateObject.Invoke("get_TextRationale", paramTypes, args), String)
        End Get
    End Property

    <Shadowing("NarrativeGUID")>
    Public Property NarrativeGUID As System.Guid Implements ITTQuestion_Accessor.NarrativeGUID
        <Shadowing("get_NarrativeGUID@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' For value types DirectCast unboxes, so the target must hand back a boxed Guid
            ' exactly. A boxed value of any other type raises InvalidCastException instead of
            ' being converted.
            Return DirectCast(m_privateObject.Invoke("get_NarrativeGUID", paramTypes, args), System.Guid)
        End Get
        <Shadowing("set_NarrativeGUID@1")>
        Set(value As System.Guid)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            ' The Type slot and the argument slot at the same index must agree: the type array
            ' chooses the method, and the argument array supplies the boxed Guid it receives.
            paramTypes(0) = GetType(System.Guid)
            args(0) = value
            m_privateObject.Invoke("set_NarrativeGUID", paramTypes, args)
        End Set
    End Property

    <Shadowing("ScoringInfo")>
    Public ReadOnly Property ScoringInfo As TTScoringInfo Implements ITTQuestion_Accessor.ScoringInfo
        <Shadowing("get_ScoringInfo@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' This accessor has no ScoringInfo setter. Tests that need different scoring data act
            ' on the returned object or write the _scoringInfo field accessor further down.
            Return DirectCast(m_privateObject.Invoke("get_ScoringInfo", paramTypes, args), TTScoringInfo)
        End Get
    End Property

    <Shadowing("MaxPoints")>
    Public Overridable ReadOnly Property MaxPoints As Double
        <Shadowing("get_MaxPoints@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' MaxPoints is Overridable, like several members here, so a derived accessor can
            ' replace this forwarding. The base version reads get_MaxPoints from whatever object
            ' m_privateObject wraps.
            Return DirectCast(m_privateObject.Invoke("get_MaxPoints", paramTypes, args), Double)
        End Get
    End Property

    <Shadowing("Files")>
    Public ReadOnly Property Files As IEnumerable(Of String)
        <Shadowing("get_Files@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' The sequence is whatever get_Files returns. The _files accessor lower down reads the
            ' backing field directly instead of running this getter.
            Return DirectCast(m_privateObject.Invoke("get_Files", paramTypes, args), IEnumerable(Of String))
        End Get
    End Property

    <Shadowing("FilesRational")>
    Public ReadOnly Property FilesRational As IEnumerable(Of String)
        <Shadowing("get_FilesRational@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' Lookup is by name, so the string must match the target getter exactly as spelled.
            ' The matching field accessor further down is _filesRationale.
            Return DirectCast(m_privateObject.Invoke("get_FilesRational", paramTypes, args), IEnumerable(Of String))
        End Get
    End Property

    <Shadowing("GroupAssignment")>
    Public Property GroupAssignment As Boolean
        <Shadowing("get_GroupAssignment@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' The Boolean comes back boxed and is unboxed by DirectCast. This accessor supplies no
            ' default of its own.
            Return DirectCast(m_privateObject.Invoke("get_GroupAssignment", paramTypes, args), Boolean)
        End Get
        <Shadowing("set_GroupAssignment@1")>
        Set(value As Boolean)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(Boolean)
            args(0) = value
            ' The value goes to set_GroupAssignment on the target. Any side effects of that setter
            ' run there, not in this accessor.
            m_privateObject.Invoke("set_GroupAssignment", paramTypes, args)
        End Set
    End Property

    <Shadowing("Team")>
    Public Property Team As Boolean
        <Shadowing("get_Team@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' The _team accessor lower down reads the field of that name directly instead of
            ' running get_Team, so it skips whatever get_Team does.
            Return DirectCast(m_privateObject.Invoke("get_Team", paramTypes, args), Boolean)
        End Get
        <Shadowing("set_Team@1")>
        Set(value As Boolean)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(Boolean)
            args(0) = value
            m_privateObject.Invoke("set_Team", paramTypes, args)
        End Set
    End Property

    <Shadowing("Base")>
    Public ReadOnly Property Base As TTQuestion Implements ITTQuestion_Accessor.Base
        <Shadowing("get_Base@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' The result is cast to the real TTQuestion type, not to an accessor. Reaching private
            ' members of the returned object therefore needs another AttachShadow call.
            Return DirectCast(m_privateObject.Invoke("get_Base", paramTypes, args), TTQuestion)
        End Get
    End Property

    ''' <summary>
    ''' An indexed property carries its key into both accessors. The getter sends one String, the
    ''' key. The setter sends two, key first and value second, because .NET indexed-property setters
    ''' take the value as their last parameter. For example, TTProperty("k") = "v" invokes
    ''' set_TTProperty("k", "v").
    ''' </summary>
    Public Property TTProperty(propertyKey As String) As String
        <Shadowing("get_TTProperty@1")>
        Get
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(String)
            args(0) = propertyKey
            Return DirectCast(m_privateObject.Invoke("get_TTProperty", paramTypes, args), String)
        End Get
        <Shadowing("set_TTProperty@2")>
        Set(value As String)
            ' Two slots, indexes 0 and 1, both String. Because both types match, swapping args(0)
            ' and args(1) would still find the method but store the key as the value.
            Dim paramTypes As Type() = New Type(1) {}
            Dim args As Object() = New Object(1) {}
            paramTypes(0) = GetType(String)
            paramTypes(1) = GetType(String)
            args(0) = propertyKey
            args(1) = value
            m_privateObject.Invoke("set_TTProperty", paramTypes, args)
        End Set
    End Property

    <Shadowing("VersionList")>
    Public ReadOnly Property VersionList As List(Of TTVersion)
        <Shadowing("get_VersionList@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' As with Base, the list holds real TTVersion objects, and the list itself is what the
            ' target getter returns.
            Return DirectCast(m_privateObject.Invoke("get_VersionList", paramTypes, args), List(Of TTVersion))
        End Get
    End Property

    <Shadowing("Index")>
    Public ReadOnly Property Index As Integer
        <Shadowing("get_Index@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' The value comes from get_Index on the target. This accessor neither computes nor
            ' caches it.
            Return DirectCast(m_privateObject.Invoke("get_Index", paramTypes, args), Integer)
        End Get
    End Property

    <Shadowing("ApplyTemplate@0")>
    Public Sub ApplyTemplate()
        ' Parameterless methods pass empty arrays. Their effects show up only through other
        ' members of the wrapped question.
        Dim paramTypes As Type() = New Type() {}
        Dim args As Object() = New Object() {}
        m_privateObject.Invoke("ApplyTemplate", paramTypes, args)
    End Sub

    <Shadowing("AddFile@1")>
    Public Sub AddFile(sFile As String)
        ' Nothing is checked here: an empty or Nothing path reaches the target's AddFile exactly
        ' as given.
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(String)
        args(0) = sFile
        m_privateObject.Invoke("AddFile", paramTypes, args)
    End Sub

    <Shadowing("AddRationaleFile@1")>
    Public Sub AddRationaleFile(sFile As String)
        ' This is the rationale counterpart of AddFile and uses the same one-String shape. Only
        ' the target method name differs.
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(String)
        args(0) = sFile
        m_privateObject.Invoke("AddRationaleFile", paramTypes, args)
    End Sub

    <Shadowing("DeleteFile@1")>
    Public Sub DeleteFile(sFile As String)
        ' The path is passed exactly as given. Whether a path that is not present is ignored or
        ' raises an error is decided by the target's DeleteFile.
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(String)
        args(0) = sFile
        m_privateObject.Invoke("DeleteFile", paramTypes, args)
    End Sub

    <Shadowing("DeleteRationaleFile@1")>
    Public Sub DeleteRationaleFile(sFile As String)
        ' One String slot, forwarded to DeleteRationaleFile on the target.
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(String)
        args(0) = sFile
        m_privateObject.Invoke("DeleteRationaleFile", paramTypes, args)
    End Sub

    <Shadowing("ClearFiles@0")>
    Public Sub ClearFiles()
        ' Forwards with no arguments. This accessor adds no clearing of its own.
        Dim paramTypes As Type() = New Type() {}
        Dim args As Object() = New Object() {}
        m_privateObject.Invoke("ClearFiles", paramTypes, args)
    End Sub

    <Shadowing("AddResponseEntry@3")>
    Public Sub AddResponseEntry(sDeviceID As String, sResponse As String, dTime As DateTime)
        ' Three slots in the order device ID, response text, time, with the DateTime boxed.
        ' DealWithInvalid, AddAnonymousResponse and AddResponse below use the same shape but
        ' return a TTResponse.
        Dim paramTypes As Type() = New Type(2) {}
        Dim args As Object() = New Object(2) {}
        paramTypes(0) = GetType(String)
        paramTypes(1) = GetType(String)
        paramTypes(2) = GetType(DateTime)
        args(0) = sDeviceID
        args(1) = sResponse
        args(2) = dTime
        m_privateObject.Invoke("AddResponseEntry", paramTypes, args)
    End Sub

    <Shadowing("ExactCopyQuestion@1")>
    Public Sub ExactCopyQuestion(oSource As TTQuestion)
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        ' The slot type is the real TTQuestion. A caller holding an accessor must pass the object
        ' it wraps, available as the base class's Target, and not the accessor itself.
        paramTypes(0) = GetType(TTQuestion)
        args(0) = oSource
        m_privateObject.Invoke("ExactCopyQuestion", paramTypes, args)
    End Sub

    <Shadowing("MakeAnonymous@0")>
    Public Sub MakeAnonymous()
        ' Forwards with no arguments. The Anonymous property and the _anonymous field accessor
        ' below read the question's state after the call.
        Dim paramTypes As Type() = New Type() {}
        Dim args As Object() = New Object() {}
        m_privateObject.Invoke("MakeAnonymous", paramTypes, args)
    End Sub

    <Shadowing("Remove@0")>
    Public Overridable Sub Remove() Implements ITTQuestion_Accessor.Remove
        ' Overridable and part of ITTQuestion_Accessor, so code written against the interface
        ' reaches this forwarding or an override in a derived accessor.
        Dim paramTypes As Type() = New Type() {}
        Dim args As Object() = New Object() {}
        m_privateObject.Invoke("Remove", paramTypes, args)
    End Sub

    <Shadowing("NotifyPropertyChanged@1")>
    Public Sub NotifyPropertyChanged(info As String)
        ' Calls the target's NotifyPropertyChanged with info. Handlers attached through the
        ' PropertyChanged event at the end of this class are attached to that same target object.
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(String)
        args(0) = info
        m_privateObject.Invoke("NotifyPropertyChanged", paramTypes, args)
    End Sub

    <Shadowing("AddResponder@1")>
    Public Function AddResponder(sDeviceID As String) As TTResponder
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(String)
        args(0) = sDeviceID
        ' Returns the target's TTResponder object cast directly. A Nothing result passes the cast
        ' unchanged.
        Return DirectCast(m_privateObject.Invoke("AddResponder", paramTypes, args), TTResponder)
    End Function

    <Shadowing("DealWithInvalid@3")>
    Public Function DealWithInvalid(deviceID As String, response As String, timeStamp As DateTime) As TTResponse
        Dim paramTypes As Type() = New Type(2) {}
        Dim args As Object() = New Object(2) {}
        paramTypes(0) = GetType(String)
        paramTypes(1) = GetType(String)
        paramTypes(2) = GetType(DateTime)
        args(0) = deviceID
        args(1) = response
        args(2) = timeStamp
        ' The argument order must match the target's parameter order, deviceID, response,
        ' timeStamp. The two String slots are indistinguishable by type, so a swap would not be
        ' caught by lookup.
        Return DirectCast(m_privateObject.Invoke("DealWithInvalid", paramTypes, args), TTResponse)
    End Function

    <Shadowing("AddAnonymousResponse@3")>
    Public Function AddAnonymousResponse(sDeviceID As String, sResponse As String, dTime As DateTime) As TTResponse
        Dim paramTypes As Type() = New Type(2) {}
        Dim args As Object() = New Object(2) {}
        paramTypes(0) = GetType(String)
        paramTypes(1) = GetType(String)
        paramTypes(2) = GetType(DateTime)
        args(0) = sDeviceID
        args(1) = sResponse
        args(2) = dTime
        ' The shape is the same as AddResponse and only the target method name differs.
        Return DirectCast(m_privateObject.Invoke("AddAnonymousResponse", paramTypes, args), TTResponse)
    End Function

    <Shadowing("AddResponse@3")>
    Public Overridable Function AddResponse(deviceID As String, response As String, timeStamp As DateTime) As TTResponse Implements ITTQuestion_Accessor.AddResponse
        Dim paramTypes As Type() = New Type(2) {}
        Dim args As Object() = New Object(2) {}
        paramTypes(0) = GetType(String)
        paramTypes(1) = GetType(String)
        paramTypes(2) = GetType(DateTime)
        args(0) = deviceID
        args(1) = response
        args(2) = timeStamp
        ' Part of ITTQuestion_Accessor, so interface-based tests land here. The TTResponse
        ' returned is the target's object, not a copy made by this accessor.
        Return DirectCast(m_privateObject.Invoke("AddResponse", paramTypes, args), TTResponse)
    End Function

    <Shadowing("GetNewResponseObject@0")>
    Public Overridable Function GetNewResponseObject() As TTResponse
        Dim paramTypes As Type() = New Type() {}
        Dim args As Object() = New Object() {}
        ' Overridable so a derived accessor can redirect it. The base version returns whatever
        ' TTResponse the target constructs.
        Return DirectCast(m_privateObject.Invoke("GetNewResponseObject", paramTypes, args), TTResponse)
    End Function

    <Shadowing("RemoveResponse@1")>
    Public Overridable Function RemoveResponse(deviceID As String) As Boolean
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(String)
        args(0) = deviceID
        ' Returns the Boolean the target reports. The accessor attaches no meaning to True or
        ' False.
        Return DirectCast(m_privateObject.Invoke("RemoveResponse", paramTypes, args), Boolean)
    End Function

    <Shadowing("ResponseCount")>
    Public Overridable ReadOnly Property ResponseCount As Integer Implements ITTQuestion_Accessor.ResponseCount
        <Shadowing("get_ResponseCount@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' The count is read from the target each time and is never cached here.
            Return DirectCast(m_privateObject.Invoke("get_ResponseCount", paramTypes, args), Integer)
        End Get
    End Property

    <Shadowing("Responses")>
    Public Overridable ReadOnly Property Responses As IEnumerable(Of TTResponse) Implements ITTQuestion_Accessor.Responses
        <Shadowing("get_Responses@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' This parameterless get_Responses is one of three overloads reached through this
            ' accessor. It is told apart from the two indexed ones below by its empty paramTypes.
            Return DirectCast(m_privateObject.Invoke("get_Responses", paramTypes, args), IEnumerable(Of TTResponse))
        End Get
    End Property

    ''' <summary>
    ''' Both indexed Responses overloads invoke get_Responses with one argument and carry the same
    ''' Shadowing tag. Only paramTypes(0), Integer here and String in the next overload, tells
    ''' PrivateObject which target getter to call.
    ''' </summary>
    Public Overridable ReadOnly Property Responses(responseIndex As Integer) As TTResponse Implements ITTQuestion_Accessor.Responses
        <Shadowing("get_Responses@1")>
        Get
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(Integer)
            args(0) = responseIndex
            Return DirectCast(m_privateObject.Invoke("get_Responses", paramTypes, args), TTResponse)
        End Get
    End Property

    Public Overridable ReadOnly Property Responses(deviceID As String) As TTResponse Implements ITTQuestion_Accessor.Responses
        <Shadowing("get_Responses@1")>
        Get
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            ' GetType(String) selects the device-keyed overload. A device ID that the target does
            ' not hold gets whatever that getter returns for a missing key.
            paramTypes(0) = GetType(String)
            args(0) = deviceID
            Return DirectCast(m_privateObject.Invoke("get_Responses", paramTypes, args), TTResponse)
        End Get
    End Property

    <Shadowing("ClearResponses@0")>
    Public Overridable Sub ClearResponses()
        Dim paramTypes As Type() = New Type() {}
        Dim args As Object() = New Object() {}
        ' Forwards with no arguments. ResponseCount and Responses reflect the result afterwards.
        m_privateObject.Invoke("ClearResponses", paramTypes, args)
    End Sub

    <Shadowing("SetWager@1")>
    Public Sub SetWager(oWager As TTWager)
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        ' The TTWager goes to SetWager on the target. The Wager property below reaches the same
        ' target through get_Wager and set_Wager instead.
        paramTypes(0) = GetType(TTWager)
        args(0) = oWager
        m_privateObject.Invoke("SetWager", paramTypes, args)
    End Sub

    <Shadowing("Score@1")>
    Public Sub Score(oResponse As TTResponse) Implements ITTQuestion_Accessor.Score
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        ' Score@1 and Score@0 name two target overloads. The single TTResponse slot here picks the
        ' one-argument overload, and the next method passes empty arrays to pick the parameterless
        ' one.
        paramTypes(0) = GetType(TTResponse)
        args(0) = oResponse
        m_privateObject.Invoke("Score", paramTypes, args)
    End Sub

    <Shadowing("Score@0")>
    Public Overridable Sub Score() Implements ITTQuestion_Accessor.Score
        ' Empty arrays select the parameterless Score overload.
        Dim paramTypes As Type() = New Type() {}
        Dim args As Object() = New Object() {}
        m_privateObject.Invoke("Score", paramTypes, args)
    End Sub

    <Shadowing("TotalCorrect@0")>
    Public Overridable Function TotalCorrect() As Integer Implements ITTQuestion_Accessor.TotalCorrect
        Dim paramTypes As Type() = New Type() {}
        Dim args As Object() = New Object() {}
        ' The Integer result is unboxed as is. The DirectCast throws if the target returns any
        ' other numeric type.
        Return DirectCast(m_privateObject.Invoke("TotalCorrect", paramTypes, args), Integer)
    End Function

    <Shadowing("PercentCorrect@0")>
    Public Overridable Function PercentCorrect() As Double Implements ITTQuestion_Accessor.PercentCorrect
        Dim paramTypes As Type() = New Type() {}
        Dim args As Object() = New Object() {}
        ' The Double result comes straight from the target. This accessor does not scale or round
        ' it.
        Return DirectCast(m_privateObject.Invoke("PercentCorrect", paramTypes, args), Double)
    End Function

    <Shadowing("IsGraded")>
    Public Overridable ReadOnly Property IsGraded As Boolean
        <Shadowing("get_IsGraded@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' IsGraded goes through get_IsGraded. The _scored field accessor lower down reads a
            ' field directly without running any getter.
            Return DirectCast(m_privateObject.Invoke("get_IsGraded", paramTypes, args), Boolean)
        End Get
    End Property

    <Shadowing("GetFastestResponders2@3")>
    Public Function GetFastestResponders2(top As Integer, bCorrectOnly As Boolean, iParticipantDisplay As Integer) As TTResults
        ' Arguments go in the order top, bCorrectOnly, iParticipantDisplay, matching Integer,
        ' Boolean, Integer. Swapping the two Integer arguments would still find the method but
        ' pass the values to the wrong parameters.
        Dim paramTypes As Type() = New Type(2) {}
        Dim args As Object() = New Object(2) {}
        paramTypes(0) = GetType(Integer)
        paramTypes(1) = GetType(Boolean)
        paramTypes(2) = GetType(Integer)
        args(0) = top
        args(1) = bCorrectOnly
        args(2) = iParticipantDisplay
        Return DirectCast(m_privateObject.Invoke("GetFastestResponders2", paramTypes, args), TTResults)
    End Function

    <Shadowing("GetFastestResponders@1")>
    Public Overridable Function GetFastestResponders(Optional correctRespondersOnly As Boolean = False) As List(Of TTParticipant)
        ' Reflection calls do not apply default values. When a caller omits the argument, the
        ' target receives this wrapper's own default of False, so that default must be kept in
        ' step with the target by hand.
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(Boolean)
        args(0) = correctRespondersOnly
        Return DirectCast(m_privateObject.Invoke("GetFastestResponders", paramTypes, args), List(Of TTParticipant))
    End Function

    <Shadowing("GetParticipantLeaderboard@2")>
    Public Function GetParticipantLeaderboard(top As Integer, iParticipantDisplay As Integer) As TTResults
        ' Both slots are Integer, so order alone separates top from iParticipantDisplay. For
        ' example, GetParticipantLeaderboard(10, 2) sends {10, 2}.
        Dim paramTypes As Type() = New Type(1) {}
        Dim args As Object() = New Object(1) {}
        paramTypes(0) = GetType(Integer)
        paramTypes(1) = GetType(Integer)
        args(0) = top
        args(1) = iParticipantDisplay
        Return DirectCast(m_privateObject.Invoke("GetParticipantLeaderboard", paramTypes, args), TTResults)
    End Function

    <Shadowing("GetTeamLeaderboard@3")>
    Public Function GetTeamLeaderboard(top As Integer, Optional includePointsLessThanOne As Boolean = False, Optional includeNonResponders As Boolean = False) As TTResults
        ' For example, GetTeamLeaderboard(5) sends the values {5, False, False} with types
        ' {Integer, Boolean, Boolean}, because both omitted options take this wrapper's defaults.
        Dim paramTypes As Type() = New Type(2) {}
        Dim args As Object() = New Object(2) {}
        paramTypes(0) = GetType(Integer)
        paramTypes(1) = GetType(Boolean)
        paramTypes(2) = GetType(Boolean)
        args(0) = top
        args(1) = includePointsLessThanOne
        args(2) = includeNonResponders
        Return DirectCast(m_privateObject.Invoke("GetTeamLeaderboard", paramTypes, args), TTResults)
    End Function

    <Shadowing("GetTeamMVP@3")>
    Public Function GetTeamMVP(top As Integer, iParticipantDisplay As Integer, Optional includePointsLessThanOne As Boolean = False) As TTResults
        ' Unlike GetTeamLeaderboard, the second slot here is an Integer and the Boolean comes
        ' last. GetTeamMVP(3, 1) sends {3, 1, False}.
        Dim paramTypes As Type() = New Type(2) {}
        Dim args As Object() = New Object(2) {}
        paramTypes(0) = GetType(Integer)
        paramTypes(1) = GetType(Integer)
        paramTypes(2) = GetType(Boolean)
        args(0) = top
        args(1) = iParticipantDisplay
        args(2) = includePointsLessThanOne
        Return DirectCast(m_privateObject.Invoke("GetTeamMVP", paramTypes, args), TTResults)
    End Function

    <Shadowing("LoadChild@1")>
    Public Overridable Function LoadChild(srData As XmlReader) As Boolean
        ' The reader is a reference passed by value. Whatever the target reads moves the caller's
        ' reader, so the caller continues from wherever the target stopped.
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(XmlReader)
        args(0) = srData
        Return DirectCast(m_privateObject.Invoke("LoadChild", paramTypes, args), Boolean)
    End Function

    <Shadowing("LoadMetaDataAndStandards@1")>
    Public Sub LoadMetaDataAndStandards(srData As XmlReader)
        ' The reader is shared in the same way as in LoadChild, so reading position carries over
        ' to the caller.
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(XmlReader)
        args(0) = srData
        m_privateObject.Invoke("LoadMetaDataAndStandards", paramTypes, args)
    End Sub

    <Shadowing("SaveChildren@2")>
    Public Sub SaveChildren(ByRef xWriter As XmlWriter, Optional bQuestionList As Boolean = False)
        Dim paramTypes As Type() = New Type(1) {}
        Dim args As Object() = New Object(1) {}
        ' The slot type comes from BaseShadow.MakeByRefType rather than plain GetType, so it
        ' describes the by-reference parameter that the target's ByRef signature needs for a
        ' match.
        paramTypes(0) = BaseShadow.MakeByRefType(GetType(XmlWriter))
        paramTypes(1) = GetType(Boolean)
        args(0) = xWriter
        args(1) = bQuestionList
        m_privateObject.Invoke("SaveChildren", paramTypes, args)
        ' Reflection writes a ByRef parameter's final value back into the args array. Reading
        ' args(0) here hands any writer the target substituted back to the caller, whose variable
        ' would otherwise keep the old one.
        xWriter = DirectCast(args(0), XmlWriter)
    End Sub

    <Shadowing("LoadStandards@1")>
    Public Sub LoadStandards(srData As XmlReader)
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(XmlReader)
        args(0) = srData
        ' This is a single by-value reader slot, with the same shared-position behavior as the
        ' other loaders.
        m_privateObject.Invoke("LoadStandards", paramTypes, args)
    End Sub

    <Shadowing("SaveStandards@1")>
    Public Sub SaveStandards(xWriter As XmlWriter)
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(XmlWriter)
        args(0) = xWriter
        ' SaveStandards takes the writer by value, so nothing is copied back. Only output written
        ' through the shared writer object reaches the caller.
        m_privateObject.Invoke("SaveStandards", paramTypes, args)
    End Sub

    <Shadowing("LoadFiles@1")>
    Public Sub LoadFiles(srData As XmlReader)
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(XmlReader)
        args(0) = srData
        m_privateObject.Invoke("LoadFiles", paramTypes, args)
    End Sub

    <Shadowing("SaveFiles@2")>
    Public Sub SaveFiles(xWriter As XmlWriter, oRelatedFiles As List(Of String))
        ' Both parameters are by value. The list's slot type is the concrete List(Of String)
        ' because the target declares that type.
        Dim paramTypes As Type() = New Type(1) {}
        Dim args As Object() = New Object(1) {}
        paramTypes(0) = GetType(XmlWriter)
        paramTypes(1) = GetType(List(Of String))
        args(0) = xWriter
        args(1) = oRelatedFiles
        m_privateObject.Invoke("SaveFiles", paramTypes, args)
    End Sub

    <Shadowing("LoadResponses@1")>
    Public Sub LoadResponses(srData As XmlReader)
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(XmlReader)
        args(0) = srData
        ' This is one reader slot forwarded to LoadResponses. The paired SaveResponses below
        ' copies its writer back.
        m_privateObject.Invoke("LoadResponses", paramTypes, args)
    End Sub

    <Shadowing("SaveResponses@1")>
    Public Sub SaveResponses(ByRef xWriter As XmlWriter)
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        ' The writer slot is by-reference, as in SaveChildren, so the Invoke must be followed by
        ' the copy-back.
        paramTypes(0) = BaseShadow.MakeByRefType(GetType(XmlWriter))
        args(0) = xWriter
        m_privateObject.Invoke("SaveResponses", paramTypes, args)
        xWriter = DirectCast(args(0), XmlWriter)
    End Sub

    <Shadowing("LoadMetaData@1")>
    Public Sub LoadMetaData(srData As XmlReader)
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(XmlReader)
        args(0) = srData
        ' The member names are matched as written, so these strings must keep the target's exact
        ' spelling, including LoadMetaData here and SaveMetadata below.
        m_privateObject.Invoke("LoadMetaData", paramTypes, args)
    End Sub

    <Shadowing("LoadResponseHistory@1")>
    Public Sub LoadResponseHistory(srData As XmlReader)
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(XmlReader)
        args(0) = srData
        ' A single by-value reader slot. The matching writer is SaveResponseHistory.
        m_privateObject.Invoke("LoadResponseHistory", paramTypes, args)
    End Sub

    <Shadowing("SaveMetadata@1")>
    Public Overridable Sub SaveMetadata(ByRef xWriter As XmlWriter)
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        ' The writer slot is by-reference, and the copy-back follows the call. The method is
        ' Overridable, so a derived accessor replacing it must keep that copy-back.
        paramTypes(0) = BaseShadow.MakeByRefType(GetType(XmlWriter))
        args(0) = xWriter
        m_privateObject.Invoke("SaveMetadata", paramTypes, args)
        xWriter = DirectCast(args(0), XmlWriter)
    End Sub

    <Shadowing("SaveResponseHistory@1")>
    Public Overridable Sub SaveResponseHistory(ByRef xWriter As XmlWriter)
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        ' The by-reference slot and the copy-back follow the same pattern as SaveMetadata.
        paramTypes(0) = BaseShadow.MakeByRefType(GetType(XmlWriter))
        args(0) = xWriter
        m_privateObject.Invoke("SaveResponseHistory", paramTypes, args)
        xWriter = DirectCast(args(0), XmlWriter)
    End Sub

    <Shadowing("LoadRationale@1")>
    Public Sub LoadRationale(srData As XmlReader)
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(XmlReader)
        args(0) = srData
        ' A single by-value reader slot, forwarded to LoadRationale.
        m_privateObject.Invoke("LoadRationale", paramTypes, args)
    End Sub

    <Shadowing("SaveWager@1")>
    Public Overridable Sub SaveWager(ByRef xWriter As XmlWriter)
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        ' The writer slot is by-reference, so the writer the target leaves in args(0) is written
        ' back to the caller.
        paramTypes(0) = BaseShadow.MakeByRefType(GetType(XmlWriter))
        args(0) = xWriter
        m_privateObject.Invoke("SaveWager", paramTypes, args)
        xWriter = DirectCast(args(0), XmlWriter)
    End Sub

    <Shadowing("Load@1")>
    Public Overridable Sub Load(srData As XmlReader)
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(XmlReader)
        args(0) = srData
        ' Load takes the reader by value. The target's reading moves the caller's reader through
        ' the shared object.
        m_privateObject.Invoke("Load", paramTypes, args)
    End Sub

    <Shadowing("Save@2")>
    Public Overridable Sub Save(ByRef xWriter As XmlWriter, Optional bQuestionList As Boolean = False)
        Dim paramTypes As Type() = New Type(1) {}
        Dim args As Object() = New Object(1) {}
        ' For example, Save(w) sends {w, False}. If the target replaces w, the caller's w holds
        ' the new writer once the call returns.
        paramTypes(0) = BaseShadow.MakeByRefType(GetType(XmlWriter))
        paramTypes(1) = GetType(Boolean)
        args(0) = xWriter
        args(1) = bQuestionList
        m_privateObject.Invoke("Save", paramTypes, args)
        xWriter = DirectCast(args(0), XmlWriter)
    End Sub

    <Shadowing("GetQuestionHTML@1")>
    Public Overridable Function GetQuestionHTML(Optional showCorrectAnswer As Boolean = False) As String Implements ITTQuestion_Accessor.GetQuestionHTML
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(Boolean)
        args(0) = showCorrectAnswer
        ' Like the next two HTML getters, this one forwards its Optional flag explicitly, so the
        ' target sees False when the caller omits it.
        Return DirectCast(m_privateObject.Invoke("GetQuestionHTML", paramTypes, args), String)
    End Function

    <Shadowing("GetPresentationHTML@1")>
    Public Overridable Function GetPresentationHTML(Optional showCorrectAnswer As Boolean = False) As String Implements ITTQuestion_Accessor.GetPresentationHTML
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(Boolean)
        args(0) = showCorrectAnswer
        ' The Boolean slot selects the one-argument get method on the target, and the String
        ' result is returned uncast beyond DirectCast.
        Return DirectCast(m_privateObject.Invoke("GetPresentationHTML", paramTypes, args), String)
    End Function

    <Shadowing("GetResponseWareQuestionHTML@1")>
    Public Overridable Function GetResponseWareQuestionHTML(Optional showCorrectAnswer As Boolean = False) As String Implements ITTQuestion_Accessor.GetResponseWareQuestionHTML
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(Boolean)
        args(0) = showCorrectAnswer
        ' This is the third HTML variant, with the same single Boolean shape as GetQuestionHTML
        ' and GetPresentationHTML.
        Return DirectCast(m_privateObject.Invoke("GetResponseWareQuestionHTML", paramTypes, args), String)
    End Function

    <Shadowing("BuildHTMLQuestion@1")>
    Public Sub BuildHTMLQuestion(htmlText As StringBuilder)
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(StringBuilder)
        ' The StringBuilder is a mutable reference passed by value. Whatever the target appends
        ' lands in the caller's builder without any copy-back.
        args(0) = htmlText
        m_privateObject.Invoke("BuildHTMLQuestion", paramTypes, args)
    End Sub

    <Shadowing("AddToParticipantList@0")>
    Public Overridable Sub AddToParticipantList()
        Dim paramTypes As Type() = New Type() {}
        Dim args As Object() = New Object() {}
        ' Forwards with no arguments. The IncludeinParticipantList property below exposes a
        ' related setting by its own getter and setter.
        m_privateObject.Invoke("AddToParticipantList", paramTypes, args)
    End Sub

    <Shadowing("FirstResponseOnly")>
    Public Overridable Property FirstResponseOnly As Boolean
        <Shadowing("get_FirstResponseOnly@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' Overridable, so a derived accessor may change how the flag is read, while the base
            ' version always goes through get_FirstResponseOnly.
            Return DirectCast(m_privateObject.Invoke("get_FirstResponseOnly", paramTypes, args), Boolean)
        End Get
        <Shadowing("set_FirstResponseOnly@1")>
        Set(value As Boolean)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(Boolean)
            args(0) = value
            m_privateObject.Invoke("set_FirstResponseOnly", paramTypes, args)
        End Set
    End Property

    <Shadowing("ShowResults")>
    Public Property ShowResults As Boolean
        <Shadowing("get_ShowResults@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' The _showResults accessor further down reads the field directly, bypassing
            ' get_ShowResults.
            Return DirectCast(m_privateObject.Invoke("get_ShowResults", paramTypes, args), Boolean)
        End Get
        <Shadowing("set_ShowResults@1")>
        Set(value As Boolean)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(Boolean)
            args(0) = value
            m_privateObject.Invoke("set_ShowResults", paramTypes, args)
        End Set
    End Property

    <Shadowing("ResponseGrid")>
    Public Property ResponseGrid As TTQuestion.TTResponseGrid
        <Shadowing("get_ResponseGrid@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' The type is the real TTQuestion.TTResponseGrid enum, not the nested TTResponseGrid
            ' shadow class below. That shadow is only needed to inspect the enum through
            ' reflection.
            Return DirectCast(m_privateObject.Invoke("get_ResponseGrid", paramTypes, args), TTQuestion.TTResponseGrid)
        End Get
        <Shadowing("set_ResponseGrid@1")>
        Set(value As TTQuestion.TTResponseGrid)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            ' The slot type must be the enum type itself. An Integer slot would not match
            ' set_ResponseGrid's signature.
            paramTypes(0) = GetType(TTQuestion.TTResponseGrid)
            args(0) = value
            m_privateObject.Invoke("set_ResponseGrid", paramTypes, args)
        End Set
    End Property

    <Shadowing("HTML")>
    Public Property HTML As String Implements ITTQuestion_Accessor.HTML
        <Shadowing("get_HTML@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' Part of ITTQuestion_Accessor. The _html accessor further down reads the field
            ' directly instead of going through get_HTML.
            Return DirectCast(m_privateObject.Invoke("get_HTML", paramTypes, args), String)
        End Get
        <Shadowing("set_HTML@1")>
        Set(value As String)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(String)
            args(0) = value
            m_privateObject.Invoke("set_HTML", paramTypes, args)
        End Set
    End Property

    <Shadowing("HTMLRationale")>
    Public Property HTMLRationale As String Implements ITTQuestion_Accessor.HTMLRationale
        <Shadowing("get_HTMLRationale@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' Paired with the _htmlRationale field accessor, in the same way that HTML pairs with
            ' _html.
            Return DirectCast(m_privateObject.Invoke("get_HTMLRationale", paramTypes, args), String)
        End Get
        <Shadowing("set_HTMLRationale@1")>
        Set(value As String)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(String)
            args(0) = value
            m_privateObject.Invoke("set_HTMLRationale", paramTypes, args)
        End Set
    End Property

    <Shadowing("HTMLWithFullImagePaths")>
    Public ReadOnly Property HTMLWithFullImagePaths As String Implements ITTQuestion_Accessor.HTMLWithFullImagePaths
        <Shadowing("get_HTMLWithFullImagePaths@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' Read-only and exposed through the interface. The String is produced by the target's
            ' getter.
            Return DirectCast(m_privateObject.Invoke("get_HTMLWithFullImagePaths", paramTypes, args), String)
        End Get
    End Property

    <Shadowing("HTMLRationaleWithFullImagePaths")>
    Public ReadOnly Property HTMLRationaleWithFullImagePaths As String Implements ITTQuestion_Accessor.HTMLRationaleWithFullImagePaths
        <Shadowing("get_HTMLRationaleWithFullImagePaths@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' Read-only, with the same shape as HTMLWithFullImagePaths.
            Return DirectCast(m_privateObject.Invoke("get_HTMLRationaleWithFullImagePaths", paramTypes, args), String)
        End Get
    End Property

    <Shadowing("StartTime")>
    Public Property StartTime As DateTime
        <Shadowing("get_StartTime@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' The DateTime is unboxed exactly. The _startTime field accessor bypasses this getter.
            Return DirectCast(m_privateObject.Invoke("get_StartTime", paramTypes, args), DateTime)
        End Get
        <Shadowing("set_StartTime@1")>
        Set(value As DateTime)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(DateTime)
            args(0) = value
            m_privateObject.Invoke("set_StartTime", paramTypes, args)
        End Set
    End Property

    <Shadowing("EndTime")>
    Public Property EndTime As DateTime
        <Shadowing("get_EndTime@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' The same DateTime pattern as StartTime, paired with the _endTime field accessor.
            Return DirectCast(m_privateObject.Invoke("get_EndTime", paramTypes, args), DateTime)
        End Get
        <Shadowing("set_EndTime@1")>
        Set(value As DateTime)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(DateTime)
            args(0) = value
            m_privateObject.Invoke("set_EndTime", paramTypes, args)
        End Set
    End Property

    <Shadowing("UseCorrectAnswerIndicator")>
    Public Property UseCorrectAnswerIndicator As Boolean
        <Shadowing("get_UseCorrectAnswerIndicator@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' Paired with the _useCorrectAnswerIndicator field accessor lower down.
            Return DirectCast(m_privateObject.Invoke("get_UseCorrectAnswerIndicator", paramTypes, args), Boolean)
        End Get
        <Shadowing("set_UseCorrectAnswerIndicator@1")>
        Set(value As Boolean)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(Boolean)
            args(0) = value
            m_privateObject.Invoke("set_UseCorrectAnswerIndicator", paramTypes, args)
        End Set
    End Property

    <Shadowing("Anonymous")>
    Public Property Anonymous As Boolean
        <Shadowing("get_Anonymous@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' MakeAnonymous and AddAnonymousResponse above also relate to the question's anonymous
            ' state. This property reads and writes it only through get_Anonymous and
            ' set_Anonymous.
            Return DirectCast(m_privateObject.Invoke("get_Anonymous", paramTypes, args), Boolean)
        End Get
        <Shadowing("set_Anonymous@1")>
        Set(value As Boolean)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(Boolean)
            args(0) = value
            m_privateObject.Invoke("set_Anonymous", paramTypes, args)
        End Set
    End Property

    <Shadowing("CountdownTime")>
    Public Property CountdownTime As Integer
        <Shadowing("get_CountdownTime@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' CountdownTime is an Integer and is distinct from the Boolean CountdownTimer further
            ' down. Each forwards to its own target accessor.
            Return DirectCast(m_privateObject.Invoke("get_CountdownTime", paramTypes, args), Integer)
        End Get
        <Shadowing("set_CountdownTime@1")>
        Set(value As Integer)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(Integer)
            args(0) = value
            m_privateObject.Invoke("set_CountdownTime", paramTypes, args)
        End Set
    End Property

    <Shadowing("Picture")>
    Public Property Picture As Boolean
        <Shadowing("get_Picture@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' Picture and IsPictureQuestion further down are separate target properties with
            ' separate accessor names.
            Return DirectCast(m_privateObject.Invoke("get_Picture", paramTypes, args), Boolean)
        End Get
        <Shadowing("set_Picture@1")>
        Set(value As Boolean)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(Boolean)
            args(0) = value
            m_privateObject.Invoke("set_Picture", paramTypes, args)
        End Set
    End Property

    <Shadowing("Group")>
    Public Property Group As TTQuestionGroup
        <Shadowing("get_Group@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' The TTQuestionGroup is returned as the real type, not as an accessor.
            Return DirectCast(m_privateObject.Invoke("get_Group", paramTypes, args), TTQuestionGroup)
        End Get
        <Shadowing("set_Group@1")>
        Set(value As TTQuestionGroup)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(TTQuestionGroup)
            args(0) = value
            m_privateObject.Invoke("set_Group", paramTypes, args)
        End Set
    End Property

    <Shadowing("EmptyQuestionText")>
    Public ReadOnly Property EmptyQuestionText As String
        <Shadowing("get_EmptyQuestionText@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' This instance property goes through get_EmptyQuestionText. The static field
            ' _emptyQuestionText near the end is read through m_privateType instead.
            Return DirectCast(m_privateObject.Invoke("get_EmptyQuestionText", paramTypes, args), String)
        End Get
    End Property

    <Shadowing("HasScreenshot")>
    Public ReadOnly Property HasScreenshot As Boolean
        <Shadowing("get_HasScreenshot@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' Read-only. Its value is computed wherever get_HasScreenshot computes it.
            Return DirectCast(m_privateObject.Invoke("get_HasScreenshot", paramTypes, args), Boolean)
        End Get
    End Property

    <Shadowing("TPQuestionType")>
    Public Overridable ReadOnly Property TPQuestionType As TTQuestionType Implements ITTQuestion_Accessor.TPQuestionType
        <Shadowing("get_TPQuestionType@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' Exposed through ITTQuestion_Accessor and Overridable. BaseQuestionType below has the
            ' same shape but is not part of the interface.
            Return DirectCast(m_privateObject.Invoke("get_TPQuestionType", paramTypes, args), TTQuestionType)
        End Get
    End Property

    <Shadowing("BaseQuestionType")>
    Public Overridable ReadOnly Property BaseQuestionType As TTQuestionType
        <Shadowing("get_BaseQuestionType@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            Return DirectCast(m_privateObject.Invoke("get_BaseQuestionType", paramTypes, args), TTQuestionType)
        End Get
    End Property

    <Shadowing("GetResults@0")>
    Public Overridable Function GetResults() As TTResults Implements ITTQuestion_Accessor.GetResults
        Dim paramTypes As Type() = New Type() {}
        Dim args As Object() = New Object() {}
        ' GetResults has two overloads on the target, and this one is picked by its empty
        ' paramTypes.
        Return DirectCast(m_privateObject.Invoke("GetResults", paramTypes, args), TTResults)
    End Function

    <Shadowing("GetResults@1")>
    Public Overridable Function GetResults(oList As ICollection(Of TTParticipant)) As TTResults Implements ITTQuestion_Accessor.GetResults
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        ' The slot holds the declared interface type ICollection(Of TTParticipant). A List(Of
        ' TTParticipant) argument still matches, because lookup uses paramTypes and not the
        ' argument's runtime type.
        paramTypes(0) = GetType(ICollection(Of TTParticipant))
        args(0) = oList
        Return DirectCast(m_privateObject.Invoke("GetResults", paramTypes, args), TTResults)
    End Function

    <Shadowing("InternalScore@1")>
    Public Overridable Function InternalScore(response As TTResponse) As Double
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(TTResponse)
        args(0) = response
        ' This is Overridable and returns the target's Double unchanged.
        Return DirectCast(m_privateObject.Invoke("InternalScore", paramTypes, args), Double)
    End Function

    <Shadowing("ExceedsSeatCount")>
    Public ReadOnly Property ExceedsSeatCount(Optional ignoreMarketType As Boolean = False) As Integer
        <Shadowing("get_ExceedsSeatCount@1")>
        Get
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            ' An indexed property with an Optional parameter. The wrapper's default of False is
            ' forwarded explicitly, because reflection would not fill it in.
            paramTypes(0) = GetType(Boolean)
            args(0) = ignoreMarketType
            Return DirectCast(m_privateObject.Invoke("get_ExceedsSeatCount", paramTypes, args), Integer)
        End Get
    End Property

    <Shadowing("GetParticipantListCount@1")>
    Public Function GetParticipantListCount(olist As ICollection(Of TTParticipant)) As Integer
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        ' The same ICollection slot type as GetResults(oList), so concrete collections still match
        ' the target signature.
        paramTypes(0) = GetType(ICollection(Of TTParticipant))
        args(0) = olist
        Return DirectCast(m_privateObject.Invoke("GetParticipantListCount", paramTypes, args), Integer)
    End Function

    <Shadowing("GetRestrictedResponseSet@1")>
    Public Function GetRestrictedResponseSet(oList As ICollection(Of TTParticipant)) As List(Of TTResponse)
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(ICollection(Of TTParticipant))
        ' Returns the target's List(Of TTResponse) directly.
        args(0) = oList
        Return DirectCast(m_privateObject.Invoke("GetRestrictedResponseSet", paramTypes, args), List(Of TTResponse))
    End Function

    Public ReadOnly Property ResponseHistory(sDeviceID As String) As ResponseHistory
        <Shadowing("get_ResponseHistory@1")>
        Get
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(String)
            args(0) = sDeviceID
            ' An indexed getter keyed by device ID, with one String slot. The _responseHistory
            ' field accessor further down exposes the backing collection itself.
            Return DirectCast(m_privateObject.Invoke("get_ResponseHistory", paramTypes, args), ResponseHistory)
        End Get
    End Property

    Public ReadOnly Property ResponseHistoryEntries(sDeviceID As String) As IEnumerable(Of ResponseEntry) Implements ITTQuestion_Accessor.ResponseHistoryEntries
        <Shadowing("get_ResponseHistoryEntries@1")>
        Get
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(String)
            args(0) = sDeviceID
            ' The same device-ID key as ResponseHistory, but this getter returns the entries as an
            ' IEnumerable and is exposed through the interface.
            Return DirectCast(m_privateObject.Invoke("get_ResponseHistoryEntries", paramTypes, args), IEnumerable(Of ResponseEntry))
        End Get
    End Property

    <Shadowing("Asked")>
    Public Property Asked As Boolean
        <Shadowing("get_Asked@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' The _asked accessor lower down reads the field of that name without running
            ' get_Asked.
            Return DirectCast(m_privateObject.Invoke("get_Asked", paramTypes, args), Boolean)
        End Get
        <Shadowing("set_Asked@1")>
        Set(value As Boolean)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(Boolean)
            args(0) = value
            m_privateObject.Invoke("set_Asked", paramTypes, args)
        End Set
    End Property

    <Shadowing("IsReadOnly")>
    Public Property IsReadOnly As Boolean
        <Shadowing("get_IsReadOnly@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' This setter goes through set_IsReadOnly. Writing _isReadOnly lower down sets the
            ' field instead.
            Return DirectCast(m_privateObject.Invoke("get_IsReadOnly", paramTypes, args), Boolean)
        End Get
        <Shadowing("set_IsReadOnly@1")>
        Set(value As Boolean)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(Boolean)
            args(0) = value
            m_privateObject.Invoke("set_IsReadOnly", paramTypes, args)
        End Set
    End Property

    Public ReadOnly Property HasStandard(oStandard As TTStandard) As Boolean
        <Shadowing("get_HasStandard@1")>
        Get
            ' The slot is the real TTStandard type, so tests pass actual standard objects here.
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(TTStandard)
            args(0) = oStandard
            Return DirectCast(m_privateObject.Invoke("get_HasStandard", paramTypes, args), Boolean)
        End Get
    End Property

    <Shadowing("QuestionListParent")>
    Private ReadOnly Property QuestionListParent As ITTQuestionList Implements ITTQuestion_Accessor.Parent
        <Shadowing("get_QuestionListParent@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            Return DirectCast(m_privateObject.Invoke("get_QuestionListParent", paramTypes, args), ITTQuestionList)
        End Get
    End Property

    <Shadowing("IsVersion")>
    Public ReadOnly Property IsVersion As Boolean Implements ITTQuestion_Accessor.IsVersion
        <Shadowing("get_IsVersion@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' Read-only and exposed through the interface.
            Return DirectCast(m_privateObject.Invoke("get_IsVersion", paramTypes, args), Boolean)
        End Get
    End Property

    <Shadowing("Text")>
    Public Property Text As String Implements ITTQuestion_Accessor.Text
        <Shadowing("get_Text@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' The _text accessor further down reads the field directly and skips get_Text.
            Return DirectCast(m_privateObject.Invoke("get_Text", paramTypes, args), String)
        End Get
        <Shadowing("set_Text@1")>
        Set(value As String)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(String)
            args(0) = value
            m_privateObject.Invoke("set_Text", paramTypes, args)
        End Set
    End Property

    <Shadowing("Parent")>
    Public Property Parent As TTSession
        <Shadowing("get_Parent@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' This Parent is the class's own and is not the interface's Parent. See
            ' QuestionListParent above.
            Return DirectCast(m_privateObject.Invoke("get_Parent", paramTypes, args), TTSession)
        End Get
        <Shadowing("set_Parent@1")>
        Set(value As TTSession)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(TTSession)
            args(0) = value
            m_privateObject.Invoke("set_Parent", paramTypes, args)
        End Set
    End Property

    <Shadowing("Key")>
    Public Property Key As String Implements ITTQuestion_Accessor.Key
        <Shadowing("get_Key@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' Exposed through the interface. The string must match the target's get_Key and
            ' set_Key names.
            Return DirectCast(m_privateObject.Invoke("get_Key", paramTypes, args), String)
        End Get
        <Shadowing("set_Key@1")>
        Set(value As String)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(String)
            args(0) = value
            m_privateObject.Invoke("set_Key", paramTypes, args)
        End Set
    End Property

    <Shadowing("GUID")>
    Public Property GUID As System.Guid
        <Shadowing("get_GUID@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' GUID, RepollGUID and NarrativeGUID each forward to their own target accessors, using
            ' the same boxed Guid slot.
            Return DirectCast(m_privateObject.Invoke("get_GUID", paramTypes, args), System.Guid)
        End Get
        <Shadowing("set_GUID@1")>
        Set(value As System.Guid)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(System.Guid)
            args(0) = value
            m_privateObject.Invoke("set_GUID", paramTypes, args)
        End Set
    End Property

    <Shadowing("RepollGUID")>
    Public Property RepollGUID As System.Guid
        <Shadowing("get_RepollGUID@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' Same Guid forwarding as GUID.
            Return DirectCast(m_privateObject.Invoke("get_RepollGUID", paramTypes, args), System.Guid)
        End Get
        <Shadowing("set_RepollGUID@1")>
        Set(value As System.Guid)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(System.Guid)
            args(0) = value
            m_privateObject.Invoke("set_RepollGUID", paramTypes, args)
        End Set
    End Property

    <Shadowing("SourceID")>
    Public Property SourceID As String
        <Shadowing("get_SourceID@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' A plain String pair of get and set accessors.
            Return DirectCast(m_privateObject.Invoke("get_SourceID", paramTypes, args), String)
        End Get
        <Shadowing("set_SourceID@1")>
        Set(value As String)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(String)
            args(0) = value
            m_privateObject.Invoke("set_SourceID", paramTypes, args)
        End Set
    End Property

    <Shadowing("CountdownTimer")>
    Public Property CountdownTimer As Boolean
        <Shadowing("get_CountdownTimer@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' A Boolean and distinct from the Integer CountdownTime above.
            Return DirectCast(m_privateObject.Invoke("get_CountdownTimer", paramTypes, args), Boolean)
        End Get
        <Shadowing("set_CountdownTimer@1")>
        Set(value As Boolean)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(Boolean)
            args(0) = value
            m_privateObject.Invoke("set_CountdownTimer", paramTypes, args)
        End Set
    End Property

    <Shadowing("IncludeinParticipantList")>
    Public Property IncludeinParticipantList As Boolean
        <Shadowing("get_IncludeinParticipantList@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' The member name keeps its lower-case "in", as the target spells it, because lookup
            ' matches the written string.
            Return DirectCast(m_privateObject.Invoke("get_IncludeinParticipantList", paramTypes, args), Boolean)
        End Get
        <Shadowing("set_IncludeinParticipantList@1")>
        Set(value As Boolean)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(Boolean)
            args(0) = value
            m_privateObject.Invoke("set_IncludeinParticipantList", paramTypes, args)
        End Set
    End Property

    <Shadowing("IsPictureQuestion")>
    Public Property IsPictureQuestion As Boolean Implements ITTQuestion_Accessor.IsPictureQuestion
        <Shadowing("get_IsPictureQuestion@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' Exposed through the interface, and separate from the Picture property above.
            Return DirectCast(m_privateObject.Invoke("get_IsPictureQuestion", paramTypes, args), Boolean)
        End Get
        <Shadowing("set_IsPictureQuestion@1")>
        Set(value As Boolean)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(Boolean)
            args(0) = value
            m_privateObject.Invoke("set_IsPictureQuestion", paramTypes, args)
        End Set
    End Property

    <Shadowing("Wager")>
    Public Property Wager As TTWager
        <Shadowing("get_Wager@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' The same target state that SetWager above touches, reached here through get_Wager
            ' and set_Wager.
            Return DirectCast(m_privateObject.Invoke("get_Wager", paramTypes, args), TTWager)
        End Get
        <Shadowing("set_Wager@1")>
        Set(value As TTWager)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(TTWager)
            args(0) = value
            m_privateObject.Invoke("set_Wager", paramTypes, args)
        End Set
    End Property

    <Shadowing("Standards")>
    Public Property Standards As List(Of TTStandard)
        <Shadowing("get_Standards@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' Returns the target's own list object, so changes made to it act on the question.
            Return DirectCast(m_privateObject.Invoke("get_Standards", paramTypes, args), List(Of TTStandard))
        End Get
        <Shadowing("set_Standards@1")>
        Set(value As List(Of TTStandard))
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(List(Of TTStandard))
            args(0) = value
            m_privateObject.Invoke("set_Standards", paramTypes, args)
        End Set
    End Property

    ''' <summary>
    ''' From here on, the accessors read and write target fields with GetField and SetField. No
    ''' property getter or setter runs, so any work those accessors do is skipped.
    ''' </summary>
    <Shadowing("_text")>
    Public Property _text As String
        Get
            ' A Nothing field value comes back as Nothing. Any other non-String value makes the
            ' DirectCast throw.
            Return DirectCast(m_privateObject.GetField("_text"), String)
        End Get
        Set(value As String)
            m_privateObject.SetField("_text", value)
        End Set
    End Property

    <Shadowing("_textRationale")>
    Public Property _textRationale As String
        Get
            ' Direct field access, as with _text.
            Return DirectCast(m_privateObject.GetField("_textRationale"), String)
        End Get
        Set(value As String)
            m_privateObject.SetField("_textRationale", value)
        End Set
    End Property

    <Shadowing("_scored")>
    Public Property _scored As Boolean
        Get
            ' A Boolean field read by unboxing, with no getter involved.
            Return DirectCast(m_privateObject.GetField("_scored"), Boolean)
        End Get
        Set(value As Boolean)
            m_privateObject.SetField("_scored", value)
        End Set
    End Property

    <Shadowing("_asked")>
    Public Property _asked As Boolean
        Get
            ' This reads the field directly. Compare the Asked property, which runs get_Asked.
            Return DirectCast(m_privateObject.GetField("_asked"), Boolean)
        End Get
        Set(value As Boolean)
            m_privateObject.SetField("_asked", value)
        End Set
    End Property

    <Shadowing("_team")>
    Public Property _team As Boolean
        Get
            ' Direct field access, as with _asked.
            Return DirectCast(m_privateObject.GetField("_team"), Boolean)
        End Get
        Set(value As Boolean)
            m_privateObject.SetField("_team", value)
        End Set
    End Property

    <Shadowing("_demographicAssignment")>
    Public Property _demographicAssignment As Boolean
        Get
            ' There is no property counterpart in this accessor, so this is the only way to reach
            ' this field here.
            Return DirectCast(m_privateObject.GetField("_demographicAssignment"), Boolean)
        End Get
        Set(value As Boolean)
            m_privateObject.SetField("_demographicAssignment", value)
        End Set
    End Property

    <Shadowing("_files")>
    Public Property _files As List(Of String)
        Get
            ' The framework collection field is read as an Object first, so it can be wrapped if
            ' its declared type is a shadow.
            Dim fieldValue As Object = m_privateObject.GetField("_files")
            Dim fieldType As Type = GetType(List(Of String))
            ' For List(Of String) IsSubclassOf(BaseShadow) is False, so the branch is skipped and
            ' the target's list is returned as is. If the type were a shadow class, its static
            ' AttachShadow would be found by name and invoked with Nothing as the instance to wrap
            ' the raw value.
            If fieldType.IsSubclassOf(GetType(BaseShadow)) Then
                Dim attachMethod As MethodInfo = fieldType.GetMethod("AttachShadow")
                Dim attachArgs As Object() = New Object(0) {}
                attachArgs(0) = fieldValue
                fieldValue = attachMethod.Invoke(Nothing, attachArgs)
            End If
            Return DirectCast(fieldValue, List(Of String))
        End Get
        Set(value As List(Of String))
            ' Replacing the field swaps the list object itself. Code that still holds the old list
            ' no longer sees the question's files.
            m_privateObject.SetField("_files", value)
        End Set
    End Property

    <Shadowing("_filesRationale")>
    Public Property _filesRationale As List(Of String)
        Get
            ' The same wrap check as _files. It is skipped for List(Of String).
            Dim fieldValue As Object = m_privateObject.GetField("_filesRationale")
            Dim fieldType As Type = GetType(List(Of String))
            If fieldType.IsSubclassOf(GetType(BaseShadow)) Then
                Dim attachMethod As MethodInfo = fieldType.GetMethod("AttachShadow")
                Dim attachArgs As Object() = New Object(0) {}
                attachArgs(0) = fieldValue
                fieldValue = attachMethod.Invoke(Nothing, attachArgs)
            End If
            Return DirectCast(fieldValue, List(Of String))
        End Get
        Set(value As List(Of String))
            m_privateObject.SetField("_filesRationale", value)
        End Set
    End Property

    <Shadowing("_properties")>
    Public Property _properties As SortedList(Of String, String)
        Get
            ' SortedList(Of String, String) is not a shadow type, so the check falls through and
            ' the target's own collection is returned.
            Dim fieldValue As Object = m_privateObject.GetField("_properties")
            Dim fieldType As Type = GetType(SortedList(Of String, String))
            If fieldType.IsSubclassOf(GetType(BaseShadow)) Then
                Dim attachMethod As MethodInfo = fieldType.GetMethod("AttachShadow")
                Dim attachArgs As Object() = New Object(0) {}
                attachArgs(0) = fieldValue
                fieldValue = attachMethod.Invoke(Nothing, attachArgs)
            End If
            Return DirectCast(fieldValue, SortedList(Of String, String))
        End Get
        Set(value As SortedList(Of String, String))
            m_privateObject.SetField("_properties", value)
        End Set
    End Property

    <Shadowing("_scoringInfo")>
    Public Property _scoringInfo As TTScoringInfo
        Get
            ' A plain cast with no wrap check, because TTScoringInfo is used as the real type.
            Return DirectCast(m_privateObject.GetField("_scoringInfo"), TTScoringInfo)
        End Get
        Set(value As TTScoringInfo)
            m_privateObject.SetField("_scoringInfo", value)
        End Set
    End Property

    <Shadowing("UnknownAttributes")>
    Public Property UnknownAttributes As Dictionary(Of String, String)
        Get
            ' The same pattern again: the Dictionary type fails the BaseShadow test and is
            ' returned directly.
            Dim fieldValue As Object = m_privateObject.GetField("UnknownAttributes")
            Dim fieldType As Type = GetType(Dictionary(Of String, String))
            If fieldType.IsSubclassOf(GetType(BaseShadow)) Then
                Dim attachMethod As MethodInfo = fieldType.GetMethod("AttachShadow")
                Dim attachArgs As Object() = New Object(0) {}
                attachArgs(0) = fieldValue
                fieldValue = attachMethod.Invoke(Nothing, attachArgs)
            End If
            Return DirectCast(fieldValue, Dictionary(Of String, String))
        End Get
        Set(value As Dictionary(Of String, String))
            m_privateObject.SetField("UnknownAttributes", value)
        End Set
    End Property

    <Shadowing("UnknownChildren")>
    Public Property UnknownChildren As Dictionary(Of String, XmlNode)
        Get
            ' The values are real XmlNode objects. The wrap check fails for the dictionary type,
            ' as above.
            Dim fieldValue As Object = m_privateObject.GetField("UnknownChildren")
            Dim fieldType As Type = GetType(Dictionary(Of String, XmlNode))
            If fieldType.IsSubclassOf(GetType(BaseShadow)) Then
                Dim attachMethod As MethodInfo = fieldType.GetMethod("AttachShadow")
                Dim attachArgs As Object() = New Object(0) {}
                attachArgs(0) = fieldValue
                fieldValue = attachMethod.Invoke(Nothing, attachArgs)
            End If
            Return DirectCast(fieldValue, Dictionary(Of String, XmlNode))
        End Get
        Set(value As Dictionary(Of String, XmlNode))
            m_privateObject.SetField("UnknownChildren", value)
        End Set
    End Property

    <Shadowing("_responses")>
    Public Property _responses As SortedList(Of String, TTResponse)
        Get
            ' The SortedList is not a shadow type, so the branch is skipped and the raw collection
            ' is returned.
            Dim fieldValue As Object = m_privateObject.GetField("_responses")
            Dim fieldType As Type = GetType(SortedList(Of String, TTResponse))
            If fieldType.IsSubclassOf(GetType(BaseShadow)) Then
                Dim attachMethod As MethodInfo = fieldType.GetMethod("AttachShadow")
                Dim attachArgs As Object() = New Object(0) {}
                attachArgs(0) = fieldValue
                fieldValue = attachMethod.Invoke(Nothing, attachArgs)
            End If
            Return DirectCast(fieldValue, SortedList(Of String, TTResponse))
        End Get
        Set(value As SortedList(Of String, TTResponse))
            m_privateObject.SetField("_responses", value)
        End Set
    End Property

    <Shadowing("_responseHistory")>
    Public Property _responseHistory As SortedList(Of String, ResponseHistory)
        Get
            ' The same pattern as _responses. The values are real ResponseHistory objects.
            Dim fieldValue As Object = m_privateObject.GetField("_responseHistory")
            Dim fieldType As Type = GetType(SortedList(Of String, ResponseHistory))
            If fieldType.IsSubclassOf(GetType(BaseShadow)) Then
                Dim attachMethod As MethodInfo = fieldType.GetMethod("AttachShadow")
                Dim attachArgs As Object() = New Object(0) {}
                attachArgs(0) = fieldValue
                fieldValue = attachMethod.Invoke(Nothing, attachArgs)
            End If
            Return DirectCast(fieldValue, SortedList(Of String, ResponseHistory))
        End Get
        Set(value As SortedList(Of String, ResponseHistory))
            m_privateObject.SetField("_responseHistory", value)
        End Set
    End Property

    <Shadowing("IsValid")>
    Public Property IsValid As Boolean
        Get
            ' IsValid is reached as a field through GetField, not as a property, even though it
            ' carries no underscore prefix.
            Return DirectCast(m_privateObject.GetField("IsValid"), Boolean)
        End Get
        Set(value As Boolean)
            m_privateObject.SetField("IsValid", value)
        End Set
    End Property

    <Shadowing("_html")>
    Public Property _html As String
        Get
            ' The HTML property earlier goes through get_HTML. This accessor reads the field
            ' itself.
            Return DirectCast(m_privateObject.GetField("_html"), String)
        End Get
        Set(value As String)
            m_privateObject.SetField("_html", value)
        End Set
    End Property

    <Shadowing("_htmlRationale")>
    Public Property _htmlRationale As String
        Get
            ' The field behind HTMLRationale, read directly.
            Return DirectCast(m_privateObject.GetField("_htmlRationale"), String)
        End Get
        Set(value As String)
            m_privateObject.SetField("_htmlRationale", value)
        End Set
    End Property

    <Shadowing("_startTime")>
    Public Property _startTime As DateTime
        Get
            ' The DateTime field is unboxed exactly.
            Return DirectCast(m_privateObject.GetField("_startTime"), DateTime)
        End Get
        Set(value As DateTime)
            m_privateObject.SetField("_startTime", value)
        End Set
    End Property

    <Shadowing("_endTime")>
    Public Property _endTime As DateTime
        Get
            ' Direct field access, as with _startTime.
            Return DirectCast(m_privateObject.GetField("_endTime"), DateTime)
        End Get
        Set(value As DateTime)
            m_privateObject.SetField("_endTime", value)
        End Set
    End Property

    <Shadowing("_useCorrectAnswerIndicator")>
    Public Property _useCorrectAnswerIndicator As Boolean
        Get
            ' The field behind UseCorrectAnswerIndicator, reached without its getter.
            Return DirectCast(m_privateObject.GetField("_useCorrectAnswerIndicator"), Boolean)
        End Get
        Set(value As Boolean)
            m_privateObject.SetField("_useCorrectAnswerIndicator", value)
        End Set
    End Property

    <Shadowing("_anonymous")>
    Public Property _anonymous As Boolean
        Get
            ' Direct field access. Compare the Anonymous property and MakeAnonymous.
            Return DirectCast(m_privateObject.GetField("_anonymous"), Boolean)
        End Get
        Set(value As Boolean)
            m_privateObject.SetField("_anonymous", value)
        End Set
    End Property

    <Shadowing("_countdownTime")>
    Public Property _countdownTime As Integer
        Get
            ' An Integer field, unboxed exactly.
            Return DirectCast(m_privateObject.GetField("_countdownTime"), Integer)
        End Get
        Set(value As Integer)
            m_privateObject.SetField("_countdownTime", value)
        End Set
    End Property

    <Shadowing("_picture")>
    Public Property _picture As Boolean
        Get
            ' A Boolean field read directly.
            Return DirectCast(m_privateObject.GetField("_picture"), Boolean)
        End Get
        Set(value As Boolean)
            m_privateObject.SetField("_picture", value)
        End Set
    End Property

    <Shadowing("_showResults")>
    Public Property _showResults As Boolean
        Get
            ' A Boolean field read directly.
            Return DirectCast(m_privateObject.GetField("_showResults"), Boolean)
        End Get
        Set(value As Boolean)
            m_privateObject.SetField("_showResults", value)
        End Set
    End Property

    <Shadowing("_firstResponseOnly")>
    Public Property _firstResponseOnly As Boolean
        Get
            ' A Boolean field read directly.
            Return DirectCast(m_privateObject.GetField("_firstResponseOnly"), Boolean)
        End Get
        Set(value As Boolean)
            m_privateObject.SetField("_firstResponseOnly", value)
        End Set
    End Property

    <Shadowing("_responseGrid")>
    Public Property _responseGrid As TTQuestion.TTResponseGrid
        Get
            ' The enum field is cast to the real TTQuestion.TTResponseGrid type.
            Return DirectCast(m_privateObject.GetField("_responseGrid"), TTQuestion.TTResponseGrid)
        End Get
        Set(value As TTQuestion.TTResponseGrid)
            m_privateObject.SetField("_responseGrid", value)
        End Set
    End Property

    <Shadowing("_group")>
    Public Property _group As TTQuestionGroup
        Get
            ' A direct read of the group field.
            Return DirectCast(m_privateObject.GetField("_group"), TTQuestionGroup)
        End Get
        Set(value As TTQuestionGroup)
            m_privateObject.SetField("_group", value)
        End Set
    End Property

    <Shadowing("_isReadOnly")>
    Public Property _isReadOnly As Boolean
        Get
            ' Writing this field sets read-only state without running set_IsReadOnly.
            Return DirectCast(m_privateObject.GetField("_isReadOnly"), Boolean)
        End Get
        Set(value As Boolean)
            m_privateObject.SetField("_isReadOnly", value)
        End Set
    End Property

    <Shadowing("_narrativeGUID")>
    Public Property _narrativeGUID As System.Guid
        Get
            ' The Guid field is unboxed exactly.
            Return DirectCast(m_privateObject.GetField("_narrativeGUID"), System.Guid)
        End Get
        Set(value As System.Guid)
            m_privateObject.SetField("_narrativeGUID", value)
        End Set
    End Property

    <Shadowing("categoryList")>
    Public Property categoryList As List(Of String)
        Get
            ' Another List(Of String) field, returned unwrapped because it fails the BaseShadow
            ' test.
            Dim fieldValue As Object = m_privateObject.GetField("categoryList")
            Dim fieldType As Type = GetType(List(Of String))
            If fieldType.IsSubclassOf(GetType(BaseShadow)) Then
                Dim attachMethod As MethodInfo = fieldType.GetMethod("AttachShadow")
                Dim attachArgs As Object() = New Object(0) {}
                attachArgs(0) = fieldValue
                fieldValue = attachMethod.Invoke(Nothing, attachArgs)
            End If
            Return DirectCast(fieldValue, List(Of String))
        End Get
        Set(value As List(Of String))
            m_privateObject.SetField("categoryList", value)
        End Set
    End Property

    ''' <summary>
    ''' A Shared field, so it goes through m_privateType's static-field calls rather than
    ''' m_privateObject. Changing it affects all TTQuestion instances in the process.
    ''' </summary>
    <Shadowing("_emptyQuestionText")>
    Public Shared Property _emptyQuestionText As String
        Get
            Return DirectCast(m_privateType.GetStaticField("_emptyQuestionText"), String)
        End Get
        Set(value As String)
            m_privateType.SetStaticField("_emptyQuestionText", value)
        End Set
    End Property

    ''' <summary>
    ''' AddHandler and RemoveHandler forward to the target's add_PropertyChanged and
    ''' remove_PropertyChanged. Subscribing through this accessor therefore attaches the handler to
    ''' the wrapped question's own event.
    ''' </summary>
    Public Custom Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        <Shadowing("add_PropertyChanged@1")>
        AddHandler(obj As PropertyChangedEventHandler)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(PropertyChangedEventHandler)
            args(0) = obj
            m_privateObject.Invoke("add_PropertyChanged", paramTypes, args)
        End AddHandler
        <Shadowing("remove_PropertyChanged@1")>
        RemoveHandler(obj As PropertyChangedEventHandler)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(PropertyChangedEventHandler)
            args(0) = obj
            m_privateObject.Invoke("remove_PropertyChanged", paramTypes, args)
        End RemoveHandler
        RaiseEvent(sender As Object, e As PropertyChangedEventArgs)
        End RaiseEvent
    End Event

    ''' <summary>
    ''' This is a shadow for the nested response-grid enum. The properties of the outer class use
    ''' the real enum, and this class reads its members by reflection.
    ''' </summary>
    <Shadowing("Lorvonia.TTSessionLibrary.TTQuestion+TTResponseGrid")>
    Public Class TTResponseGrid
        Inherits BaseShadow

        Protected Shared m_privateType As PrivateType

        Shared Sub New()
            ' Resolves the nested type by its '+'-separated full name in the same assembly.
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTQuestion+TTResponseGrid")
        End Sub

        Public Sub New(o As PrivateObject)
            MyBase.New(o)
        End Sub

        Public Sub New()
            ' Creates a new instance of the referenced type with no constructor arguments. For an
            ' enum type, this instance is its zero value.
            MyBase.New(New PrivateObject(m_privateType.ReferencedType, DirectCast(Nothing, Object())))
        End Sub

        Public Shared ReadOnly Property ShadowedType As PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        Public Shared Function AttachShadow(o As Object) As TTQuestion_Accessor.TTResponseGrid
            ' Pairs an existing boxed enum value with this nested PrivateType.
            Return New TTQuestion_Accessor.TTResponseGrid(New PrivateObject(o, m_privateType))
        End Function

        <Shadowing("value__")>
        Public Property value__ As Integer
            Get
                Return DirectCast(m_privateObject.GetField("value__"), Integer)
            End Get
            Set(value As Integer)
                m_privateObject.SetField("value__", value)
            End Set
        End Property

        <Shadowing("NONE")>
        Public Shared ReadOnly Property NONE As TTQuestion.TTResponseGrid
            Get
                Return DirectCast(m_privateType.GetStaticField("NONE"), TTQuestion.TTResponseGrid)
            End Get
        End Property

        <Shadowing("TABLE")>
        Public Shared ReadOnly Property TABLE As TTQuestion.TTResponseGrid
            Get
                ' Same static-field read as NONE.
                Return DirectCast(m_privateType.GetStaticField("TABLE"), TTQuestion.TTResponseGrid)
            End Get
        End Property

        <Shadowing("RESPONSE")>
        Public Shared ReadOnly Property RESPONSE As TTQuestion.TTResponseGrid
            Get
                ' Same static-field read as NONE.
                Return DirectCast(m_privateType.GetStaticField("RESPONSE"), TTQuestion.TTResponseGrid)
            End Get
        End Property

        <Shadowing("NONRESPONSE")>
        Public Shared ReadOnly Property NONRESPONSE As TTQuestion.TTResponseGrid
            Get
                ' Same static-field read as NONE.
                Return DirectCast(m_privateType.GetStaticField("NONRESPONSE"), TTQuestion.TTResponseGrid)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' This is a shadow for the question's nested delegate type. Its members mirror the Invoke,
    ''' BeginInvoke and EndInvoke methods that .NET delegates expose.
    ''' </summary>
    <Shadowing("Lorvonia.TTSessionLibrary.TTQuestion+TTPropertyChangedEventHandler")>
    Public Class TTPropertyChangedEventHandler
        Inherits BaseShadow

        Protected Shared m_privateType As PrivateType

        Shared Sub New()
            ' Resolves the nested delegate type by its '+'-separated full name.
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTQuestion+TTPropertyChangedEventHandler")
        End Sub

        Public Sub New(o As PrivateObject)
            MyBase.New(o)
        End Sub

        Public Shared ReadOnly Property ShadowedType As PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        Public Shared Function AttachShadow(o As Object) As TTQuestion_Accessor.TTPropertyChangedEventHandler
            ' Wraps an existing delegate instance so that its invoke methods can be called by
            ' reflection.
            Return New TTQuestion_Accessor.TTPropertyChangedEventHandler(New PrivateObject(o, m_privateType))
        End Function

        <Shadowing("BeginInvoke@3")>
        Public Overridable Function BeginInvoke(name As String, DelegateCallback As AsyncCallback, DelegateAsyncState As Object) As IAsyncResult
            Dim paramTypes As Type() = New Type(2) {}
            Dim args As Object() = New Object(2) {}
            paramTypes(0) = GetType(String)
            paramTypes(1) = GetType(AsyncCallback)
            paramTypes(2) = GetType(Object)
            args(0) = name
            args(1) = DelegateCallback
            Dim stateArg As Object = DelegateAsyncState
            ' A Nothing state is passed through unchanged. A state that is a BaseShadow accessor
            ' is replaced by its Target, so the delegate's callback later receives the real object
            ' and not the accessor. Any other state is passed as is.
            If DelegateAsyncState IsNot Nothing Then
                Dim shadow As BaseShadow = TryCast(DelegateAsyncState, BaseShadow)
                If TypeOf DelegateAsyncState Is BaseShadow Then
                    stateArg = shadow.Target
                Else
                    stateArg = DelegateAsyncState
                End If
            End If
            args(2) = stateArg
            Return DirectCast(m_privateObject.Invoke("BeginInvoke", paramTypes, args), IAsyncResult)
        End Function

        <Shadowing("EndInvoke@1")>
        Public Overridable Sub EndInvoke(DelegateAsyncResult As IAsyncResult)
            ' The IAsyncResult must be the one BeginInvoke returned, handed back unchanged.
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(IAsyncResult)
            args(0) = DelegateAsyncResult
            m_privateObject.Invoke("EndInvoke", paramTypes, args)
        End Sub

        <Shadowing("Invoke@1")>
        Public Overridable Sub Invoke(name As String)
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(String)
            args(0) = name
            m_privateObject.Invoke("Invoke", paramTypes, args)
        End Sub
    End Class

End Class
