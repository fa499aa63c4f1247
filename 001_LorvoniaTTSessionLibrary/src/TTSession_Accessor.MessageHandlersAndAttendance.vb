' Lets tests reach non-public members of the session library's event-handler delegates and its
' attendance type through reflection. Each wrapper class inherits a PrivateObject from BaseShadow
' and passes every call to it by name. Each call builds two index-aligned arrays, one of declared
' parameter types and one of argument values; Invoke uses the types to pick the overload, and the
' caller casts the returned Object back. A shared PrivateType per class is resolved once in the
' static constructor, and AttachShadow uses it to wrap an existing instance. For the delegates,
' the IAsyncResult from BeginInvoke is what EndInvoke on the same wrapper expects.
Option Strict Off
Imports Lorvonia.Analysis


   
Partial Public Class TTSession_Accessor
    Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
    
    Implements ITTQuestionList_Accessor
    
    Partial Public Class FeedbackAddedEventHandler
        Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
        
        ''' <summary>
        ''' The text after "@" matches this method's parameter count: three here, which are the
        ''' feedback, the callback and the state. The name before it is the member invoked by
        ''' reflection.
        ''' </summary>
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BeginInvoke@3")>  _
        Public Overridable Function BeginInvoke(ByVal oFeedback As TTMessage, ByVal DelegateCallback As AsyncCallback, ByVal DelegateAsyncState As Object) As System.IAsyncResult
            ' p is sized to the argument count, and slot i of p describes slot i of a. Invoke
            ' resolves the overload from these declared types, not from the runtime types of the
            ' values, so a Nothing argument still finds its method.
            Dim p(2) As System.Type
            Dim a(2) As Object
            p(0) = GetType(TTMessage)
            p(1) = GetType(AsyncCallback)
            p(2) = GetType(Object)
            a(0) = oFeedback
            a(1) = DelegateCallback
            ' If the caller passes another accessor as the async state, its Target, the real
            ' wrapped object, is handed on instead. The delegate's callback then receives the
            ' object it expects rather than the test-side wrapper.
            a(2) = If(TypeOf DelegateAsyncState Is Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow,DirectCast(DelegateAsyncState,Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow).Target,DelegateAsyncState)
            ' The returned handle identifies this call; pass it to EndInvoke on the same wrapper
            ' to collect completion.
            Return DirectCast(Me.m_privateObject.Invoke("BeginInvoke", p, a),IAsyncResult)
        End Function
        
        ''' <summary>
        ''' EndInvoke is the counterpart of BeginInvoke above. Its single argument must be the
        ''' IAsyncResult that BeginInvoke returned on this wrapped delegate.
        ''' </summary>
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EndInvoke@1")>  _
        Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As IAsyncResult)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(IAsyncResult)
            a(0) = DelegateAsyncResult
            Me.m_privateObject.Invoke("EndInvoke", p, a)
        End Sub
        
        ''' <summary>
        ''' Invoke calls the wrapped delegate directly on the calling thread, without the begin/end
        ''' pair.
        ''' </summary>
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Invoke@1")>  _
        Public Overridable Sub Invoke(ByVal oFeedback As TTMessage)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(TTMessage)
            a(0) = oFeedback
            Me.m_privateObject.Invoke("Invoke", p, a)
        End Sub
    End Class
    
    ''' <summary>
    ''' The '+' in the type name is reflection's separator for a type nested inside TTSession, so
    ''' the name refers to the nested delegate type and not to a top-level one.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSession+ParticipantInfoChangedEventHandler")>  _
    Public Class ParticipantInfoChangedEventHandler
        Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
        
        ''' <summary>
        ''' Each wrapper class declares its own shared PrivateType, so the resolved type is not
        ''' shared with the sibling wrapper classes. One value serves all instances of this class.
        ''' </summary>
        Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        
        Shared Sub New()
            ' This runs once, before the class is first used, and resolves the type from an
            ' assembly display name plus a full type name. Any exception thrown here surfaces as a
            ' TypeInitializationException when the class is first touched.
            m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSession+ParticipantInfoChangedEventHandler")
        End Sub
        
        ''' <summary>
        ''' The PrivateObject passed in must already be bound to an instance of the shadowed type,
        ''' because every member call is forwarded to it unchecked.
        ''' </summary>
        Public Sub New(ByVal o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
            MyBase.New(o)
        End Sub
        
        ''' <summary>
        ''' This exposes the same PrivateType that the static constructor built, so tests can invoke
        ''' static members or construct instances without a wrapper.
        ''' </summary>
        Public Shared ReadOnly Property ShadowedType() As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
            Get
                Return m_privateType
            End Get
        End Property
        
        ''' <summary>
        ''' Shadows hides BaseShadow's member of the same name so the result is typed as this
        ''' wrapper. The given object is bound together with the cached PrivateType.
        ''' </summary>
        Public Shared Shadows Function AttachShadow(ByVal o As Object) As ParticipantInfoChangedEventHandler
            Return New ParticipantInfoChangedEventHandler(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
        End Function
        
        ''' <summary>
        ''' The count is three again: the participant, the callback and the state, in the same order
        ''' as the delegate's own BeginInvoke.
        ''' </summary>
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BeginInvoke@3")>  _
        Public Overridable Function BeginInvoke(ByVal oParticipant As TTParticipant, ByVal DelegateCallback As AsyncCallback, ByVal DelegateAsyncState As Object) As System.IAsyncResult
            Dim p(2) As System.Type
            Dim a(2) As Object
            p(0) = GetType(TTParticipant)
            p(1) = GetType(AsyncCallback)
            p(2) = GetType(Object)
            a(0) = oParticipant
            a(1) = DelegateCallback
            ' The state is unwrapped exactly as in the feedback handler, so an accessor passed as
            ' state reaches the callback as its underlying object.
            a(2) = If(TypeOf DelegateAsyncState Is Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow,DirectCast(DelegateAsyncState,Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow).Target,DelegateAsyncState)
            Return DirectCast(Me.m_privateObject.Invoke("BeginInvoke", p, a),IAsyncResult)
        End Function
        
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EndInvoke@1")>  _
        Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As IAsyncResult)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(IAsyncResult)
            a(0) = DelegateAsyncResult
            Me.m_privateObject.Invoke("EndInvoke", p, a)
        End Sub
        
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Invoke@1")>  _
        Public Overridable Sub Invoke(ByVal oParticipant As TTParticipant)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(TTParticipant)
            a(0) = oParticipant
            ' The participant is passed through as is; it is not unwrapped like the async state.
            Me.m_privateObject.Invoke("Invoke", p, a)
        End Sub
    End Class
    
    ''' <summary>
    ''' This wraps the nested list-changed delegate. Unlike the others in this file, that delegate
    ''' takes no event arguments of its own.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSession+ParticipantListChangedEventHandler")>  _
    Public Class ParticipantListChangedEventHandler
        Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
        
        Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        
        Shared Sub New()
            m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSession+ParticipantListChangedEventHandler")
        End Sub
        
        Public Sub New(ByVal o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
            MyBase.New(o)
        End Sub
        
        Public Shared ReadOnly Property ShadowedType() As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
            Get
                Return m_privateType
            End Get
        End Property
        
        Public Shared Shadows Function AttachShadow(ByVal o As Object) As ParticipantListChangedEventHandler
            Return New ParticipantListChangedEventHandler(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
        End Function
        
        ''' <summary>
        ''' Only the callback and the state remain, so the count is 2, and the p and a arrays below
        ''' are two slots long.
        ''' </summary>
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BeginInvoke@2")>  _
        Public Overridable Function BeginInvoke(ByVal DelegateCallback As AsyncCallback, ByVal DelegateAsyncState As Object) As System.IAsyncResult
            Dim p(1) As System.Type
            Dim a(1) As Object
            p(0) = GetType(AsyncCallback)
            p(1) = GetType(Object)
            a(0) = DelegateCallback
            ' Only the last argument, the async state, gets the shadow-to-Target unwrapping.
            a(1) = If(TypeOf DelegateAsyncState Is Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow,DirectCast(DelegateAsyncState,Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow).Target,DelegateAsyncState)
            Return DirectCast(Me.m_privateObject.Invoke("BeginInvoke", p, a),IAsyncResult)
        End Function
        
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EndInvoke@1")>  _
        Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As IAsyncResult)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(IAsyncResult)
            a(0) = DelegateAsyncResult
            Me.m_privateObject.Invoke("EndInvoke", p, a)
        End Sub
        
        ''' <summary>
        ''' The suffix 0 matches a parameterless Invoke.
        ''' </summary>
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Invoke@0")>  _
        Public Overridable Sub Invoke()
            ' Dim x(-1) creates a zero-length array in Visual Basic, so these describe an empty
            ' argument list and select the overload with no parameters.
            Dim p(-1) As System.Type
            Dim a(-1) As Object
            Me.m_privateObject.Invoke("Invoke", p, a)
        End Sub
    End Class
    
    ''' <summary>
    ''' Wraps the nested delegate that carries a session code and a string.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSession+WarningMessageEventHandler")>  _
    Public Class WarningMessageEventHandler
        Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
        
        Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        
        Shared Sub New()
            m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSession+WarningMessageEventHandler")
        End Sub
        
        Public Sub New(ByVal o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
            MyBase.New(o)
        End Sub
        
        Public Shared ReadOnly Property ShadowedType() As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
            Get
                Return m_privateType
            End Get
        End Property
        
        Public Shared Shadows Function AttachShadow(ByVal o As Object) As WarningMessageEventHandler
            Return New WarningMessageEventHandler(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
        End Function
        
        ''' <summary>
        ''' The four parameters are the code, the data string, the callback and the state.
        ''' </summary>
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BeginInvoke@4")>  _
        Public Overridable Function BeginInvoke(ByVal iMessage As TTSessionCode, ByVal data As String, ByVal DelegateCallback As AsyncCallback, ByVal DelegateAsyncState As Object) As System.IAsyncResult
            Dim p(3) As System.Type
            Dim a(3) As Object
            ' TTSessionCode is given as the declared type so the enum-typed overload is chosen;
            ' the value in a(0) is stored boxed.
            p(0) = GetType(TTSessionCode)
            p(1) = GetType(String)
            p(2) = GetType(AsyncCallback)
            p(3) = GetType(Object)
            a(0) = iMessage
            ' data may be Nothing; resolution still works because p(1) fixes the type as String.
            a(1) = data
            a(2) = DelegateCallback
            ' The state slot moves to index 3 here because two event arguments come first.
            a(3) = If(TypeOf DelegateAsyncState Is Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow,DirectCast(DelegateAsyncState,Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow).Target,DelegateAsyncState)
            Return DirectCast(Me.m_privateObject.Invoke("BeginInvoke", p, a),IAsyncResult)
        End Function
        
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EndInvoke@1")>  _
        Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As IAsyncResult)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(IAsyncResult)
            a(0) = DelegateAsyncResult
            Me.m_privateObject.Invoke("EndInvoke", p, a)
        End Sub
        
        ''' <summary>
        ''' The synchronous form takes only the two event arguments, so the arrays hold two slots.
        ''' </summary>
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Invoke@2")>  _
        Public Overridable Sub Invoke(ByVal iMessage As TTSessionCode, ByVal data As String)
            Dim p(1) As System.Type
            Dim a(1) As Object
            p(0) = GetType(TTSessionCode)
            p(1) = GetType(String)
            a(0) = iMessage
            a(1) = data
            Me.m_privateObject.Invoke("Invoke", p, a)
        End Sub
    End Class
    
    ''' <summary>
    ''' Wraps the nested error delegate. Its calls follow the warning handler's shape, so the same
    ''' argument order applies.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSession+ErrorMessageEventHandler")>  _
    Public Class ErrorMessageEventHandler
        Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
        
        Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        
        Shared Sub New()
            m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSession+ErrorMessageEventHandler")
        End Sub
        
        Public Sub New(ByVal o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
            MyBase.New(o)
        End Sub
        
        Public Shared ReadOnly Property ShadowedType() As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
            Get
                Return m_privateType
            End Get
        End Property
        
        Public Shared Shadows Function AttachShadow(ByVal o As Object) As ErrorMessageEventHandler
            Return New ErrorMessageEventHandler(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
        End Function
        
        ''' <summary>
        ''' The order is the code, the data string, the callback and the state; a different order in
        ''' p would select no matching method.
        ''' </summary>
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BeginInvoke@4")>  _
        Public Overridable Function BeginInvoke(ByVal iMessage As TTSessionCode, ByVal data As String, ByVal DelegateCallback As AsyncCallback, ByVal DelegateAsyncState As Object) As System.IAsyncResult
            Dim p(3) As System.Type
            Dim a(3) As Object
            p(0) = GetType(TTSessionCode)
            p(1) = GetType(String)
            p(2) = GetType(AsyncCallback)
            p(3) = GetType(Object)
            a(0) = iMessage
            a(1) = data
            a(2) = DelegateCallback
            ' As in the other wrappers, an accessor state is replaced by its Target before the
            ' call.
            a(3) = If(TypeOf DelegateAsyncState Is Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow,DirectCast(DelegateAsyncState,Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow).Target,DelegateAsyncState)
            Return DirectCast(Me.m_privateObject.Invoke("BeginInvoke", p, a),IAsyncResult)
        End Function
        
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EndInvoke@1")>  _
        Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As IAsyncResult)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(IAsyncResult)
            a(0) = DelegateAsyncResult
            Me.m_privateObject.Invoke("EndInvoke", p, a)
        End Sub
        
        ''' <summary>
        ''' The call is forwarded synchronously with the code and string in declaration order.
        ''' </summary>
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Invoke@2")>  _
        Public Overridable Sub Invoke(ByVal iMessage As TTSessionCode, ByVal data As String)
            Dim p(1) As System.Type
            Dim a(1) As Object
            p(0) = GetType(TTSessionCode)
            p(1) = GetType(String)
            a(0) = iMessage
            a(1) = data
            Me.m_privateObject.Invoke("Invoke", p, a)
        End Sub
    End Class
    
    ''' <summary>
    ''' Wraps the nested progress delegate, which has the same code-plus-string parameter list as
    ''' the warning and error handlers.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSession+ProgressMessageEventHandler")>  _
    Public Class ProgressMessageEventHandler
        Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
        
        Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        
        Shared Sub New()
            m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSession+ProgressMessageEventHandler")
        End Sub
        
        Public Sub New(ByVal o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
            MyBase.New(o)
        End Sub
        
        Public Shared ReadOnly Property ShadowedType() As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
            Get
                Return m_privateType
            End Get
        End Property
        
        Public Shared Shadows Function AttachShadow(ByVal o As Object) As ProgressMessageEventHandler
            Return New ProgressMessageEventHandler(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
        End Function
        
        ''' <summary>
        ''' The four arguments are laid out as in the warning handler: event arguments first, then
        ''' the callback and the state.
        ''' </summary>
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BeginInvoke@4")>  _
        Public Overridable Function BeginInvoke(ByVal iMessage As TTSessionCode, ByVal data As String, ByVal DelegateCallback As AsyncCallback, ByVal DelegateAsyncState As Object) As System.IAsyncResult
            Dim p(3) As System.Type
            Dim a(3) As Object
            p(0) = GetType(TTSessionCode)
            p(1) = GetType(String)
            p(2) = GetType(AsyncCallback)
            p(3) = GetType(Object)
            a(0) = iMessage
            a(1) = data
            a(2) = DelegateCallback
            a(3) = If(TypeOf DelegateAsyncState Is Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow,DirectCast(DelegateAsyncState,Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow).Target,DelegateAsyncState)
            ' The result is cast with DirectCast, so a returned object that is not an IAsyncResult
            ' raises InvalidCastException here.
            Return DirectCast(Me.m_privateObject.Invoke("BeginInvoke", p, a),IAsyncResult)
        End Function
        
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EndInvoke@1")>  _
        Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As IAsyncResult)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(IAsyncResult)
            a(0) = DelegateAsyncResult
            Me.m_privateObject.Invoke("EndInvoke", p, a)
        End Sub
        
        ''' <summary>
        ''' A synchronous call passes the code and the data straight to the wrapped delegate.
        ''' </summary>
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Invoke@2")>  _
        Public Overridable Sub Invoke(ByVal iMessage As TTSessionCode, ByVal data As String)
            Dim p(1) As System.Type
            Dim a(1) As Object
            p(0) = GetType(TTSessionCode)
            p(1) = GetType(String)
            a(0) = iMessage
            a(1) = data
            Me.m_privateObject.Invoke("Invoke", p, a)
        End Sub
    End Class
    
    ''' <summary>
    ''' Wraps the nested save-state delegate, whose only event argument is a Boolean.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSession+SaveStateEventHandler")>  _
    Public Class SaveStateEventHandler
        Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
        
        Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        
        Shared Sub New()
            m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSession+SaveStateEventHandler")
        End Sub
        
        Public Sub New(ByVal o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
            MyBase.New(o)
        End Sub
        
        Public Shared ReadOnly Property ShadowedType() As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
            Get
                Return m_privateType
            End Get
        End Property
        
        Public Shared Shadows Function AttachShadow(ByVal o As Object) As SaveStateEventHandler
            Return New SaveStateEventHandler(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
        End Function
        
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BeginInvoke@3")>  _
        Public Overridable Function BeginInvoke(ByVal needSaved As Boolean, ByVal DelegateCallback As AsyncCallback, ByVal DelegateAsyncState As Object) As System.IAsyncResult
            Dim p(2) As System.Type
            Dim a(2) As Object
            ' GetType(Boolean) pins the declared type, and the value in a(0) is boxed, so the flag
            ' itself cannot be Nothing.
            p(0) = GetType(Boolean)
            p(1) = GetType(AsyncCallback)
            p(2) = GetType(Object)
            a(0) = needSaved
            a(1) = DelegateCallback
            ' As in the other wrappers, an accessor state is replaced by its Target before the
            ' call.
            a(2) = If(TypeOf DelegateAsyncState Is Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow,DirectCast(DelegateAsyncState,Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow).Target,DelegateAsyncState)
            Return DirectCast(Me.m_privateObject.Invoke("BeginInvoke", p, a),IAsyncResult)
        End Function
        
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EndInvoke@1")>  _
        Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As IAsyncResult)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(IAsyncResult)
            a(0) = DelegateAsyncResult
            Me.m_privateObject.Invoke("EndInvoke", p, a)
        End Sub
        
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Invoke@1")>  _
        Public Overridable Sub Invoke(ByVal needSaved As Boolean)
            Dim p(0) As System.Type
            Dim a(0) As Object
            p(0) = GetType(Boolean)
            a(0) = needSaved
            Me.m_privateObject.Invoke("Invoke", p, a)
        End Sub
    End Class
End Class

''' <summary>
''' Wraps an attendance record of the session library. Properties and methods go through their
''' accessor methods by name, while the fields at the end are read and written directly.
''' </summary>
<Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTAttendance")>  _
Public Class TTAttendance_Accessor
    Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
    
    ''' <summary>
    ''' This wrapper's own shared PrivateType is used by AttachShadow and exposed through
    ''' ShadowedType.
    ''' </summary>
    Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
    
    Shared Sub New()
        ' Resolved once, like the nested delegate types, but this is a top-level type, so there is
        ' no '+' in the name.
        m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTAttendance")
    End Sub
    
    Public Sub New(ByVal o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
        MyBase.New(o)
    End Sub
    
    Public Shared ReadOnly Property ShadowedType() As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    ''' <summary>
    ''' Wraps an existing attendance instance so tests can reach its hidden members without
    ''' constructing a new one.
    ''' </summary>
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As TTAttendance_Accessor
        Return New TTAttendance_Accessor(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
    End Function
    
    ''' <summary>
    ''' Id reads through the get_Id accessor method, so any logic in that getter runs. The _Id
    ''' member further down reads the field directly and bypasses it.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Id")>  _
    Public ReadOnly Property Id() As String
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Id@0")>  _
        Get
            Dim p(-1) As System.Type
            Dim a(-1) As Object
            ' DirectCast to String passes a Nothing result through unchanged.
            Return DirectCast(Me.m_privateObject.Invoke("get_Id", p, a),String)
        End Get
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Cancel@0")>  _
    Public Sub Cancel()
        Dim p(-1) As System.Type
        Dim a(-1) As Object
        ' Cancel is forwarded with an empty argument list; any effect on the record is decided
        ' inside the wrapped object.
        Me.m_privateObject.Invoke("Cancel", p, a)
    End Sub
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ClosePolling@0")>  _
    Public Function ClosePolling() As Boolean
        Dim p(-1) As System.Type
        Dim a(-1) As Object
        Return DirectCast(Me.m_privateObject.Invoke("ClosePolling", p, a),Boolean)
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Attendees")>  _
    Public ReadOnly Property Attendees() As Global.System.Collections.Generic.List(Of TTParticipant)
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Attendees@0")>  _
        Get
            Dim p(-1) As System.Type
            Dim a(-1) As Object
            ' The list object returned by the getter is handed back as it comes, cast to List(Of
            ' TTParticipant) with no wrapping.
            Return DirectCast(Me.m_privateObject.Invoke("get_Attendees", p, a),Global.System.Collections.Generic.List(Of TTParticipant))
        End Get
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Absentees")>  _
    Public ReadOnly Property Absentees() As Global.System.Collections.Generic.List(Of TTParticipant)
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Absentees@0")>  _
        Get
            Dim p(-1) As System.Type
            Dim a(-1) As Object
            ' Absentees is read the same way as Attendees, through its own getter, so the two
            ' lists come from separate calls.
            Return DirectCast(Me.m_privateObject.Invoke("get_Absentees", p, a),Global.System.Collections.Generic.List(Of TTParticipant))
        End Get
    End Property
    
    ''' <summary>
    ''' Default makes this the indexer, so a test can write accessor(deviceId) to read or set the
    ''' flag for one device id.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DidAttend")>  _
    Default Public Property DidAttend(ByVal deviceId As String) As Boolean
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_DidAttend@1")>  _
        Get
            Dim p(0) As System.Type
            Dim a(0) As Object
            ' The getter of an indexed property takes the index as its only parameter, hence
            ' get_DidAttend@1 with a single String.
            p(0) = GetType(String)
            a(0) = deviceId
            Return DirectCast(Me.m_privateObject.Invoke("get_DidAttend", p, a),Boolean)
        End Get
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_DidAttend@2")>  _
        Set
            ' In .NET, an indexed setter takes the index arguments first and the new value last.
            ' The order deviceId then value must match that, or Invoke finds no method.
            Dim p(1) As System.Type
            Dim a(1) As Object
            p(0) = GetType(String)
            p(1) = GetType(Boolean)
            a(0) = deviceId
            a(1) = value
            Me.m_privateObject.Invoke("set_DidAttend", p, a)
        End Set
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@1")>  _
    Public Sub Save(ByRef xWriter As Global.System.Xml.XmlWriter)
        Dim p(0) As System.Type
        Dim a(0) As Object
        ' MakeByRefType gives the by-reference form of XmlWriter, which is needed to match a Save
        ' that declares its parameter ByRef; the plain type would not resolve.
        p(0) = Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow.MakeByRefType(GetType(Global.System.Xml.XmlWriter))
        a(0) = xWriter
        Me.m_privateObject.Invoke("Save", p, a)
        ' Reflection writes a ByRef result back into the argument array, so a(0) is copied back to
        ' xWriter and the caller sees any writer the wrapped Save assigned.
        xWriter = DirectCast(a(0),Global.System.Xml.XmlWriter)
    End Sub
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Load@1")>  _
    Public Sub Load(ByVal srData As Global.System.Xml.XmlReader)
        Dim p(0) As System.Type
        Dim a(0) As Object
        ' Load takes its reader by value, so no by-reference type and no copy-back are needed
        ' here.
        p(0) = GetType(Global.System.Xml.XmlReader)
        a(0) = srData
        Me.m_privateObject.Invoke("Load", p, a)
    End Sub
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_parent")>  _
    Public Property _parent() As TTSession
        Get
            ' The field is read directly through GetField, bypassing any property. The value is
            ' the real TTSession and is not wrapped in an accessor.
            Return DirectCast(Me.m_privateObject.GetField("_parent"),TTSession)
        End Get
        Set
            ' SetField assigns the field directly, so no setter logic or validation on the wrapped
            ' type runs.
            Me.m_privateObject.SetField("_parent", value)
        End Set
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_Id")>  _
    Public Property _Id() As String
        Get
            ' This reads the backing field, unlike Id above, which goes through get_Id.
            Return DirectCast(Me.m_privateObject.GetField("_Id"),String)
        End Get
        Set
            Me.m_privateObject.SetField("_Id", value)
        End Set
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Name")>  _
    Public Property Name() As String
        Get
            ' Name is accessed as a field, not a property, on the wrapped type, hence GetField and
            ' SetField.
            Return DirectCast(Me.m_privateObject.GetField("Name"),String)
        End Get
        Set
            Me.m_privateObject.SetField("Name", value)
        End Set
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("StartTime")>  _
    Public Property StartTime() As Date
        Get
            ' DirectCast unboxes the stored Date; SetField below boxes the value again on
            ' assignment.
            Return DirectCast(Me.m_privateObject.GetField("StartTime"),Date)
        End Get
        Set
            Me.m_privateObject.SetField("StartTime", value)
        End Set
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EndTime")>  _
    Public Property EndTime() As Date
        Get
            ' EndTime is read and written like StartTime, directly on the field, so no check
            ' between the two times runs through this accessor.
            Return DirectCast(Me.m_privateObject.GetField("EndTime"),Date)
        End Get
        Set
            Me.m_privateObject.SetField("EndTime", value)
        End Set
    End Property
End Class
