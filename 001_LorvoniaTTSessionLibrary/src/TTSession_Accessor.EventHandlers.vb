' Exposes the session class's private nested delegate types to tests by wrapping them with
' MSTest's reflection helpers. Each wrapper class resolves its hidden type once, in a shared
' constructor, into a PrivateType. Each instance holds a PrivateObject bound to a real delegate,
' either passed to the constructor or attached through AttachShadow. Invoke, BeginInvoke and
' EndInvoke fill a parameter-type array and an argument array of equal length and forward both by
' member name to PrivateObject.Invoke, where the types choose the exact signature. BeginInvoke
' unwraps shadow objects passed as async state, and EndInvoke expects the result of a BeginInvoke
' on the same delegate.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualStudio.TestTools.UnitTesting

Partial Public Class TTSession_Accessor
    Inherits BaseShadow
    Implements ITTQuestionList_Accessor

    Partial Public Class QuestionRemovedEventHandler
        Inherits BaseShadow

        ''' <summary>
        ''' Under the standard delegate async pattern, EndInvoke waits for the call started by
        ''' BeginInvoke and rethrows any exception that call raised, so DelegateAsyncResult must
        ''' come from a BeginInvoke on this same underlying delegate.
        ''' </summary>
        <ShadowingAttribute("EndInvoke@1")> _
        Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As System.IAsyncResult)
            ' An upper bound of 0 gives one slot, so both arrays have length one, matching the
            ' single parameter that the "@1" suffix in the attribute records.
            Dim p(0) As System.Type
            Dim a(0) As Object
            ' The member is chosen by the declared types rather than by the runtime types of the
            ' arguments, so the lookup still succeeds when DelegateAsyncResult is Nothing and no
            ' type could be read from the value.
            p(0) = GetType(System.IAsyncResult)
            a(0) = DelegateAsyncResult
            Me.m_privateObject.Invoke("EndInvoke", CType(p, System.Type()), a)
        End Sub
        ''' <summary>
        ''' Invoke runs the wrapped delegate synchronously on the calling thread, so the method it
        ''' targets has finished before this Sub returns.
        ''' </summary>
        <ShadowingAttribute("Invoke@1")> _
        Public Overridable Sub Invoke(ByVal question As TTQuestion)
            Dim p(0) As System.Type
            Dim a(0) As Object
            ' The parameter is already typed TTQuestion, so the argument is passed through
            ' unchanged without the shadow unwrapping that BeginInvoke applies to its state
            ' argument.
            p(0) = GetType(TTQuestion)
            a(0) = question
            ' The string names the delegate's own Invoke method, and it is looked up by reflection
            ' on every call, with nothing cached between calls.
            Me.m_privateObject.Invoke("Invoke", CType(p, System.Type()), a)
        End Sub
    End Class
    ''' <summary>
    ''' The "+" in the attribute's type name is reflection notation for a nested type, here a
    ''' delegate declared inside the session class.
    ''' </summary>
    <ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSession+ResponseReceivedEventHandler")> _
    Public Class ResponseReceivedEventHandler
        Inherits BaseShadow

        ''' <summary>
        ''' Each wrapper class declares its own shared field, so every class keeps a separate
        ''' PrivateType, and resolving one type has no effect on another.
        ''' </summary>
        Protected Shared m_privateType As PrivateType
        ''' <summary>
        ''' The shared constructor runs once, before the first use of ShadowedType, AttachShadow or
        ''' an instance constructor. If resolving the type throws here, the CLR reports a
        ''' TypeInitializationException on that first use and on every later one.
        ''' </summary>
        Shared Sub New()
            ' The first string is the assembly's display name and the second is the nested type's
            ' full name. A rename of either the assembly or the delegate has to be carried into
            ' these strings for the lookup to keep working.
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSession+ResponseReceivedEventHandler")
        End Sub
        ''' <summary>
        ''' The PrivateObject handed to BaseShadow is what every forwarding method below reaches
        ''' through m_privateObject, so it must already be bound to an instance of this delegate
        ''' type.
        ''' </summary>
        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub
        ''' <summary>
        ''' Gives callers the cached PrivateType so they can reach the hidden delegate type's static
        ''' side without resolving it again.
        ''' </summary>
        Public Shared ReadOnly Property ShadowedType As PrivateType
            Get
                Return m_privateType
            End Get
        End Property
        ''' <summary>
        ''' Pairs an existing delegate object with the cached PrivateType, so reflection calls see
        ''' the nested delegate's members. Shadows hides any BaseShadow member of the same name,
        ''' which lets callers receive this strongly typed wrapper.
        ''' </summary>
        Public Shared Shadows Function AttachShadow(ByVal o As Object) As ResponseReceivedEventHandler
            Return New ResponseReceivedEventHandler(New PrivateObject(o, m_privateType))
        End Function

        <ShadowingAttribute("BeginInvoke@3")> _
        Public Overridable Function BeginInvoke(ByVal oResponse As TTResponse, ByVal DelegateCallback As System.AsyncCallback, ByVal DelegateAsyncState As Object) As System.IAsyncResult
            ' An upper bound of 2 yields three slots, indices 0 to 2, one for each BeginInvoke
            ' parameter. The two arrays must stay the same length and in the same order.
            Dim p(2) As System.Type
            Dim a(2) As Object
            p(0) = GetType(TTResponse)
            p(1) = GetType(System.AsyncCallback)
            ' The state slot is declared as Object, so any value, including Nothing, matches the
            ' delegate signature at lookup.
            p(2) = GetType(Object)
            a(0) = oResponse
            a(1) = DelegateCallback
            ' Nothing stays Nothing, a shadow is replaced by its Target, and any other object
            ' passes unchanged. For example, passing a ResponsesClearedEventHandler wrapper here
            ' hands its real delegate to the callee, and that delegate is what AsyncState later
            ' returns.
            a(2) = If((DelegateAsyncState Is Nothing), Nothing, If((TypeOf DelegateAsyncState Is BaseShadow),(CType(DelegateAsyncState,BaseShadow)).Target, DelegateAsyncState))
            ' The IAsyncResult returned here is the handle the caller must later pass to EndInvoke
            ' on this wrapper to collect completion or an exception.
            Return CType(Me.m_privateObject.Invoke("BeginInvoke", CType(p, System.Type()), a), System.IAsyncResult)
        End Function
        <ShadowingAttribute("EndInvoke@1")> _
        Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As System.IAsyncResult)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(System.IAsyncResult)
            a(0) = DelegateAsyncResult
            Me.m_privateObject.Invoke("EndInvoke", CType(p, System.Type()), a)
        End Sub
        <ShadowingAttribute("Invoke@1")> _
        Public Overridable Sub Invoke(ByVal oResponse As TTResponse)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(TTResponse)
            a(0) = oResponse
            Me.m_privateObject.Invoke("Invoke", CType(p, System.Type()), a)
        End Sub
    End Class
    ''' <summary>
    ''' Wraps the response-clearing delegate, which declares no parameters of its own, so its
    ''' BeginInvoke has only callback and state and its Invoke has none.
    ''' </summary>
    <ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSession+ResponsesClearedEventHandler")> _
    Public Class ResponsesClearedEventHandler
        Inherits BaseShadow

        Protected Shared m_privateType As PrivateType
        Shared Sub New()
            ' The type name differs from the other wrappers only in the nested delegate's name, so
            ' each class binds to a different member of the session class.
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSession+ResponsesClearedEventHandler")
        End Sub
        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub
        Public Shared ReadOnly Property ShadowedType As PrivateType
            Get
                Return m_privateType
            End Get
        End Property
        Public Shared Shadows Function AttachShadow(ByVal o As Object) As ResponsesClearedEventHandler
            Return New ResponsesClearedEventHandler(New PrivateObject(o, m_privateType))
        End Function

        <ShadowingAttribute("BeginInvoke@2")> _
        Public Overridable Function BeginInvoke(ByVal DelegateCallback As System.AsyncCallback, ByVal DelegateAsyncState As Object) As System.IAsyncResult
            ' An upper bound of 1 gives two slots, index 0 for the callback and index 1 for the
            ' state.
            Dim p(1) As System.Type
            Dim a(1) As Object
            p(0) = GetType(System.AsyncCallback)
            p(1) = GetType(Object)
            a(0) = DelegateCallback
            ' State is unwrapped by the same rule as the three-parameter BeginInvoke methods, but
            ' it sits at index 1 because no delegate argument comes first.
            a(1) = If((DelegateAsyncState Is Nothing), Nothing, If((TypeOf DelegateAsyncState Is BaseShadow),(CType(DelegateAsyncState,BaseShadow)).Target, DelegateAsyncState))
            Return CType(Me.m_privateObject.Invoke("BeginInvoke", CType(p, System.Type()), a), System.IAsyncResult)
        End Function
        <ShadowingAttribute("EndInvoke@1")> _
        Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As System.IAsyncResult)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(System.IAsyncResult)
            a(0) = DelegateAsyncResult
            ' Completes a call begun by this class's two-parameter BeginInvoke. Mixing results
            ' between different wrapper classes would hand a foreign IAsyncResult to the delegate.
            Me.m_privateObject.Invoke("EndInvoke", CType(p, System.Type()), a)
        End Sub
        <ShadowingAttribute("Invoke@0")> _
        Public Overridable Sub Invoke()
            ' An upper bound of -1 declares zero-length arrays, not Nothing. The empty type array
            ' makes reflection select the parameterless Invoke, which matches "@0".
            Dim p(-1) As System.Type
            Dim a(-1) As Object
            Me.m_privateObject.Invoke("Invoke", CType(p, System.Type()), a)
        End Sub
    End Class
    ''' <summary>
    ''' Wraps the participant-reset delegate, whose single argument is a TTParticipant.
    ''' </summary>
    <ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSession+ParticipantResetEventHandler")> _
    Public Class ParticipantResetEventHandler
        Inherits BaseShadow

        Protected Shared m_privateType As PrivateType
        Shared Sub New()
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSession+ParticipantResetEventHandler")
        End Sub
        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub
        Public Shared ReadOnly Property ShadowedType As PrivateType
            Get
                Return m_privateType
            End Get
        End Property
        Public Shared Shadows Function AttachShadow(ByVal o As Object) As ParticipantResetEventHandler
            Return New ParticipantResetEventHandler(New PrivateObject(o, m_privateType))
        End Function

        ''' <summary>
        ''' Follows the three-parameter shape, with oParticipant first and the callback and state
        ''' after it.
        ''' </summary>
        <ShadowingAttribute("BeginInvoke@3")> _
        Public Overridable Function BeginInvoke(ByVal oParticipant As TTParticipant, ByVal DelegateCallback As System.AsyncCallback, ByVal DelegateAsyncState As Object) As System.IAsyncResult
            Dim p(2) As System.Type
            Dim a(2) As Object
            ' TTParticipant must be the declared type of the delegate's parameter, or the lookup
            ' by this type array finds no method.
            p(0) = GetType(TTParticipant)
            p(1) = GetType(System.AsyncCallback)
            p(2) = GetType(Object)
            a(0) = oParticipant
            a(1) = DelegateCallback
            ' The state is unwrapped so the real object reaches the delegate rather than its
            ' test-side shadow.
            a(2) = If((DelegateAsyncState Is Nothing), Nothing, If((TypeOf DelegateAsyncState Is BaseShadow),(CType(DelegateAsyncState,BaseShadow)).Target, DelegateAsyncState))
            Return CType(Me.m_privateObject.Invoke("BeginInvoke", CType(p, System.Type()), a), System.IAsyncResult)
        End Function
        <ShadowingAttribute("EndInvoke@1")> _
        Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As System.IAsyncResult)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(System.IAsyncResult)
            a(0) = DelegateAsyncResult
            Me.m_privateObject.Invoke("EndInvoke", CType(p, System.Type()), a)
        End Sub
        <ShadowingAttribute("Invoke@1")> _
        Public Overridable Sub Invoke(ByVal oParticipant As TTParticipant)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(TTParticipant)
            a(0) = oParticipant
            Me.m_privateObject.Invoke("Invoke", CType(p, System.Type()), a)
        End Sub
    End Class
    ''' <summary>
    ''' Wraps the version-changed delegate, which carries one TTVersion argument.
    ''' </summary>
    <ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSession+VersionChangedEventHandler")> _
    Public Class VersionChangedEventHandler
        Inherits BaseShadow

        Protected Shared m_privateType As PrivateType
        Shared Sub New()
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSession+VersionChangedEventHandler")
        End Sub
        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub
        Public Shared ReadOnly Property ShadowedType As PrivateType
            Get
                Return m_privateType
            End Get
        End Property
        Public Shared Shadows Function AttachShadow(ByVal o As Object) As VersionChangedEventHandler
            Return New VersionChangedEventHandler(New PrivateObject(o, m_privateType))
        End Function

        <ShadowingAttribute("BeginInvoke@3")> _
        Public Overridable Function BeginInvoke(ByVal oVersion As TTVersion, ByVal DelegateCallback As System.AsyncCallback, ByVal DelegateAsyncState As Object) As System.IAsyncResult
            Dim p(2) As System.Type
            Dim a(2) As Object
            ' The version parameter is declared as TTVersion in p(0), and the two async parameters
            ' take slots 1 and 2.
            p(0) = GetType(TTVersion)
            p(1) = GetType(System.AsyncCallback)
            p(2) = GetType(Object)
            a(0) = oVersion
            a(1) = DelegateCallback
            ' Here too, a shadow passed as state is swapped for its Target, and Nothing is
            ' preserved as-is.
            a(2) = If((DelegateAsyncState Is Nothing), Nothing, If((TypeOf DelegateAsyncState Is BaseShadow),(CType(DelegateAsyncState,BaseShadow)).Target, DelegateAsyncState))
            Return CType(Me.m_privateObject.Invoke("BeginInvoke", CType(p, System.Type()), a), System.IAsyncResult)
        End Function
        <ShadowingAttribute("EndInvoke@1")> _
        Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As System.IAsyncResult)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(System.IAsyncResult)
            a(0) = DelegateAsyncResult
            Me.m_privateObject.Invoke("EndInvoke", CType(p, System.Type()), a)
        End Sub
        <ShadowingAttribute("Invoke@1")> _
        Public Overridable Sub Invoke(ByVal oVersion As TTVersion)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(TTVersion)
            a(0) = oVersion
            Me.m_privateObject.Invoke("Invoke", CType(p, System.Type()), a)
        End Sub
    End Class
    ''' <summary>
    ''' Wraps the version-added delegate, which has the same TTVersion-based signature as the
    ''' version-changed and version-removed wrappers but binds to a different nested type.
    ''' </summary>
    <ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSession+VersionAddedEventHandler")> _
    Public Class VersionAddedEventHandler
        Inherits BaseShadow

        Protected Shared m_privateType As PrivateType
        Shared Sub New()
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSession+VersionAddedEventHandler")
        End Sub
        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub
        Public Shared ReadOnly Property ShadowedType As PrivateType
            Get
                Return m_privateType
            End Get
        End Property
        Public Shared Shadows Function AttachShadow(ByVal o As Object) As VersionAddedEventHandler
            Return New VersionAddedEventHandler(New PrivateObject(o, m_privateType))
        End Function

        <ShadowingAttribute("BeginInvoke@3")> _
        Public Overridable Function BeginInvoke(ByVal oVersion As TTVersion, ByVal DelegateCallback As System.AsyncCallback, ByVal DelegateAsyncState As Object) As System.IAsyncResult
            Dim p(2) As System.Type
            Dim a(2) As Object
            p(0) = GetType(TTVersion)
            p(1) = GetType(System.AsyncCallback)
            p(2) = GetType(Object)
            a(0) = oVersion
            a(1) = DelegateCallback
            ' The state is unwrapped in slot 2 before forwarding.
            a(2) = If((DelegateAsyncState Is Nothing), Nothing, If((TypeOf DelegateAsyncState Is BaseShadow),(CType(DelegateAsyncState,BaseShadow)).Target, DelegateAsyncState))
            Return CType(Me.m_privateObject.Invoke("BeginInvoke", CType(p, System.Type()), a), System.IAsyncResult)
        End Function
        <ShadowingAttribute("EndInvoke@1")> _
        Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As System.IAsyncResult)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(System.IAsyncResult)
            a(0) = DelegateAsyncResult
            Me.m_privateObject.Invoke("EndInvoke", CType(p, System.Type()), a)
        End Sub
        <ShadowingAttribute("Invoke@1")> _
        Public Overridable Sub Invoke(ByVal oVersion As TTVersion)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(TTVersion)
            a(0) = oVersion
            Me.m_privateObject.Invoke("Invoke", CType(p, System.Type()), a)
        End Sub
    End Class
    ''' <summary>
    ''' Wraps the participant-added delegate, which takes one TTParticipant.
    ''' </summary>
    <ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSession+ParticipantAddedEventHandler")> _
    Public Class ParticipantAddedEventHandler
        Inherits BaseShadow

        Protected Shared m_privateType As PrivateType
        Shared Sub New()
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSession+ParticipantAddedEventHandler")
        End Sub
        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub
        Public Shared ReadOnly Property ShadowedType As PrivateType
            Get
                Return m_privateType
            End Get
        End Property
        Public Shared Shadows Function AttachShadow(ByVal o As Object) As ParticipantAddedEventHandler
            Return New ParticipantAddedEventHandler(New PrivateObject(o, m_privateType))
        End Function

        <ShadowingAttribute("BeginInvoke@3")> _
        Public Overridable Function BeginInvoke(ByVal oParticipant As TTParticipant, ByVal DelegateCallback As System.AsyncCallback, ByVal DelegateAsyncState As Object) As System.IAsyncResult
            Dim p(2) As System.Type
            Dim a(2) As Object
            p(0) = GetType(TTParticipant)
            p(1) = GetType(System.AsyncCallback)
            p(2) = GetType(Object)
            a(0) = oParticipant
            a(1) = DelegateCallback
            ' A BaseShadow passed as state is replaced by its Target before the call.
            a(2) = If((DelegateAsyncState Is Nothing), Nothing, If((TypeOf DelegateAsyncState Is BaseShadow),(CType(DelegateAsyncState,BaseShadow)).Target, DelegateAsyncState))
            Return CType(Me.m_privateObject.Invoke("BeginInvoke", CType(p, System.Type()), a), System.IAsyncResult)
        End Function
        <ShadowingAttribute("EndInvoke@1")> _
        Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As System.IAsyncResult)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(System.IAsyncResult)
            a(0) = DelegateAsyncResult
            Me.m_privateObject.Invoke("EndInvoke", CType(p, System.Type()), a)
        End Sub
        <ShadowingAttribute("Invoke@1")> _
        Public Overridable Sub Invoke(ByVal oParticipant As TTParticipant)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(TTParticipant)
            a(0) = oParticipant
            Me.m_privateObject.Invoke("Invoke", CType(p, System.Type()), a)
        End Sub
    End Class
    ''' <summary>
    ''' Wraps the participant-removed delegate, which, unlike participant-reset and
    ''' participant-added, takes no arguments, so its shape matches the response-clearing wrapper.
    ''' </summary>
    <ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSession+ParticipantRemovedEventHandler")> _
    Public Class ParticipantRemovedEventHandler
        Inherits BaseShadow

        Protected Shared m_privateType As PrivateType
        Shared Sub New()
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSession+ParticipantRemovedEventHandler")
        End Sub
        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub
        Public Shared ReadOnly Property ShadowedType As PrivateType
            Get
                Return m_privateType
            End Get
        End Property
        Public Shared Shadows Function AttachShadow(ByVal o As Object) As ParticipantRemovedEventHandler
            Return New ParticipantRemovedEventHandler(New PrivateObject(o, m_privateType))
        End Function

        ''' <summary>
        ''' Two-parameter BeginInvoke, because no participant argument precedes the callback and
        ''' state.
        ''' </summary>
        <ShadowingAttribute("BeginInvoke@2")> _
        Public Overridable Function BeginInvoke(ByVal DelegateCallback As System.AsyncCallback, ByVal DelegateAsyncState As Object) As System.IAsyncResult
            Dim p(1) As System.Type
            Dim a(1) As Object
            p(0) = GetType(System.AsyncCallback)
            p(1) = GetType(Object)
            a(0) = DelegateCallback
            ' The state is unwrapped in slot 1, since slot 0 holds the callback.
            a(1) = If((DelegateAsyncState Is Nothing), Nothing, If((TypeOf DelegateAsyncState Is BaseShadow),(CType(DelegateAsyncState,BaseShadow)).Target, DelegateAsyncState))
            Return CType(Me.m_privateObject.Invoke("BeginInvoke", CType(p, System.Type()), a), System.IAsyncResult)
        End Function
        <ShadowingAttribute("EndInvoke@1")> _
        Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As System.IAsyncResult)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(System.IAsyncResult)
            a(0) = DelegateAsyncResult
            Me.m_privateObject.Invoke("EndInvoke", CType(p, System.Type()), a)
        End Sub
        <ShadowingAttribute("Invoke@0")> _
        Public Overridable Sub Invoke()
            Dim p(-1) As System.Type
            Dim a(-1) As Object
            Me.m_privateObject.Invoke("Invoke", CType(p, System.Type()), a)
        End Sub
    End Class
    ''' <summary>
    ''' Wraps the version-removed delegate, which takes one TTVersion argument.
    ''' </summary>
    <ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSession+VersionRemovedEventHandler")> _
    Public Class VersionRemovedEventHandler
        Inherits BaseShadow

        Protected Shared m_privateType As PrivateType
        Shared Sub New()
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSession+VersionRemovedEventHandler")
        End Sub
        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub
        Public Shared ReadOnly Property ShadowedType As PrivateType
            Get
                Return m_privateType
            End Get
        End Property
        Public Shared Shadows Function AttachShadow(ByVal o As Object) As VersionRemovedEventHandler
            Return New VersionRemovedEventHandler(New PrivateObject(o, m_privateType))
        End Function

        <ShadowingAttribute("BeginInvoke@3")> _
        Public Overridable Function BeginInvoke(ByVal oVersion As TTVersion, ByVal DelegateCallback As System.AsyncCallback, ByVal DelegateAsyncState As Object) As System.IAsyncResult
            Dim p(2) As System.Type
            Dim a(2) As Object
            p(0) = GetType(TTVersion)
            p(1) = GetType(System.AsyncCallback)
            p(2) = GetType(Object)
            a(0) = oVersion
            a(1) = DelegateCallback
            ' Same state-unwrapping rule as the other three-parameter BeginInvoke methods.
            a(2) = If((DelegateAsyncState Is Nothing), Nothing, If((TypeOf DelegateAsyncState Is BaseShadow),(CType(DelegateAsyncState,BaseShadow)).Target, DelegateAsyncState))
            Return CType(Me.m_privateObject.Invoke("BeginInvoke", CType(p, System.Type()), a), System.IAsyncResult)
        End Function
        <ShadowingAttribute("EndInvoke@1")> _
        Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As System.IAsyncResult)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(System.IAsyncResult)
            a(0) = DelegateAsyncResult
            Me.m_privateObject.Invoke("EndInvoke", CType(p, System.Type()), a)
        End Sub
        <ShadowingAttribute("Invoke@1")> _
        Public Overridable Sub Invoke(ByVal oVersion As TTVersion)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(TTVersion)
            a(0) = oVersion
            Me.m_privateObject.Invoke("Invoke", CType(p, System.Type()), a)
        End Sub
    End Class
    ''' <summary>
    ''' Wraps the answers-changed delegate, whose single argument is a TTQuestion, the same argument
    ''' type the question-removed wrapper passes.
    ''' </summary>
    <ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSession+AnswersChangedEventHandler")> _
    Public Class AnswersChangedEventHandler
        Inherits BaseShadow

        Protected Shared m_privateType As PrivateType
        Shared Sub New()
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSession+AnswersChangedEventHandler")
        End Sub
        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub
        Public Shared ReadOnly Property ShadowedType As PrivateType
            Get
                Return m_privateType
            End Get
        End Property
        Public Shared Shadows Function AttachShadow(ByVal o As Object) As AnswersChangedEventHandler
            Return New AnswersChangedEventHandler(New PrivateObject(o, m_privateType))
        End Function

        <ShadowingAttribute("BeginInvoke@3")> _
        Public Overridable Function BeginInvoke(ByVal oQuestion As TTQuestion, ByVal DelegateCallback As System.AsyncCallback, ByVal DelegateAsyncState As Object) As System.IAsyncResult
            Dim p(2) As System.Type
            Dim a(2) As Object
            ' TTQuestion in p(0) must match the delegate's declared parameter type for the
            ' reflection lookup to succeed.
            p(0) = GetType(TTQuestion)
            p(1) = GetType(System.AsyncCallback)
            p(2) = GetType(Object)
            a(0) = oQuestion
            a(1) = DelegateCallback
            ' The state is unwrapped in slot 2 so the delegate and its callback see the real
            ' object.
            a(2) = If((DelegateAsyncState Is Nothing), Nothing, If((TypeOf DelegateAsyncState Is BaseShadow),(CType(DelegateAsyncState,BaseShadow)).Target, DelegateAsyncState))
            Return CType(Me.m_privateObject.Invoke("BeginInvoke", CType(p, System.Type()), a), System.IAsyncResult)
        End Function
        <ShadowingAttribute("EndInvoke@1")> _
        Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As System.IAsyncResult)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(System.IAsyncResult)
            a(0) = DelegateAsyncResult
            Me.m_privateObject.Invoke("EndInvoke", CType(p, System.Type()), a)
        End Sub
        <ShadowingAttribute("Invoke@1")> _
        Public Overridable Sub Invoke(ByVal oQuestion As TTQuestion)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(TTQuestion)
            a(0) = oQuestion
            Me.m_privateObject.Invoke("Invoke", CType(p, System.Type()), a)
        End Sub
    End Class
    <ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSession+FeedbackAddedEventHandler")> _
    Partial Public Class FeedbackAddedEventHandler
        Inherits BaseShadow

        ''' <summary>
        ''' A separate shared PrivateType for the feedback-added delegate, resolved independently of
        ''' every other wrapper in this file.
        ''' </summary>
        Protected Shared m_privateType As PrivateType
        Shared Sub New()
            ' Resolved once, when the class is first used, through the same assembly display name
            ' as the other wrappers.
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSession+FeedbackAddedEventHandler")
        End Sub
        ''' <summary>
        ''' Binds the wrapper to a PrivateObject that must already target a feedback-added delegate
        ''' instance.
        ''' </summary>
        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub
        ''' <summary>
        ''' Returns the cached feedback-added PrivateType so callers can reach the delegate type's
        ''' static side.
        ''' </summary>
        Public Shared ReadOnly Property ShadowedType As PrivateType
            Get
                Return m_privateType
            End Get
        End Property
        ''' <summary>
        ''' Wraps an existing feedback-added delegate object, using the type resolved in the shared
        ''' constructor.
        ''' </summary>
        Public Shared Shadows Function AttachShadow(ByVal o As Object) As FeedbackAddedEventHandler
            Return New FeedbackAddedEventHandler(New PrivateObject(o, m_privateType))
        End Function
    End Class
End Class
