' Exposes TTSessionEvent, its SessionEventType enum and its nested TTSessionEventComparer to tests
' through MSTest's PrivateObject and PrivateType reflection helpers. TTSessionEvent_Accessor wraps
' one existing event instance, which is bound by AttachShadow. Each instance member packs its
' arguments into an object array with a matching Type array and invokes the target member by name.
' Create and the enum values go through the shared PrivateType instead, so they need no instance.
' TTSessionEventComparer forwards Compare, so a wrapper can be handed to sorting code that expects
' an IComparer(Of TTSessionEvent).
Imports Microsoft.VisualStudio.TestTools.UnitTesting

Namespace TTEvents
''' <summary>
''' Derives from BaseShadow directly and implements ITTEvent_Accessor, so test code written against
''' that interface can drive a session event the same way as the participant-event wrappers.
''' </summary>
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTEvents.TTSessionEvent")>  _
Public Class TTSessionEvent_Accessor 
    Inherits BaseShadow
    Implements ITTEvent_Accessor
    
    
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub
    
    ''' <summary>
    ''' Names the target class by assembly-qualified string. The nested classes below each declare
    ''' their own m_privateType for their own target.
    ''' </summary>
    Protected Shared m_privateType As PrivateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.TTSessionEvent")
    
    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    ''' <summary>
    ''' Binds an existing TTSessionEvent instance. No new library object is created here.
    ''' </summary>
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As TTSessionEvent_Accessor
        Return New TTSessionEvent_Accessor(New PrivateObject(o, m_privateType))
    End Function
    
    ''' <summary>
    ''' Overridable, so a subclass wrapper can route the call against its own target type.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetDescription@0")>  _
    Public Overridable Function GetDescription() As String Implements ITTEvent_Accessor.GetDescription
        Dim args(-1) As Object
        Dim paramTypes(-1) As System.Type
        Return CType(Me.m_privateObject.Invoke("GetDescription", paramTypes, args),String)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@1")>  _
    Public Overridable Sub [Save](ByRef xWriter As System.Xml.XmlWriter) Implements ITTEvent_Accessor.Save
        Dim args(0) As Object
        Dim paramTypes(0) As System.Type
        ' Marks the parameter as a by-reference XmlWriter so Invoke finds the ByRef Save overload.
        ' After the call, args(0) carries back whatever writer the target left in the parameter.
        paramTypes(0) = BaseShadow.MakeByRefType(GetType(System.Xml.XmlWriter))
        args(0) = xWriter
        Me.m_privateObject.Invoke("Save", paramTypes, args)
        xWriter = CType(args(0),System.Xml.XmlWriter)
    End Sub
    
    ''' <summary>
    ''' Calls the target's static factory through the shared PrivateType, so no instance or
    ''' AttachShadow call is needed first. It returns the library's ITTEvent itself, not a wrapper,
    ''' so call AttachShadow on the result if its private members are needed.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Create@3")>  _
    Public Shared Function Create(ByVal eventType As TTSessionEvent.SessionEventType, ByVal parametersList As Global.System.Collections.Generic.List(Of String), ByVal timeStamp As Date) As ITTEvent
        Dim args(2) As Object
        Dim paramTypes(2) As System.Type
        ' Types are listed explicitly because a Nothing parametersList carries no runtime type
        ' from which an overload could be inferred.
        paramTypes(0) = GetType(TTSessionEvent.SessionEventType)
        paramTypes(1) = GetType(Global.System.Collections.Generic.List(Of String))
        paramTypes(2) = GetType(Date)
        args(0) = eventType
        args(1) = parametersList
        ' The Date is boxed into the argument array, so the target receives a copy of the value.
        args(2) = timeStamp
        Return CType(m_privateType.InvokeStatic("Create", paramTypes, args),ITTEvent)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CreateEventMessage@0")>  _
    Public Function CreateEventMessage() As Lorvonia.TTSessionLibrary.TTMessage Implements ITTEvent_Accessor.CreateEventMessage
        Dim args(-1) As Object
        Dim paramTypes(-1) As System.Type
        ' Returns the TTMessage the target builds. This class does not mark it Overridable.
        Return CType(Me.m_privateObject.Invoke("CreateEventMessage", paramTypes, args),Lorvonia.TTSessionLibrary.TTMessage)
    End Function
    
    ''' <summary>
    ''' Calls the compiler-named get_TimeStamp and set_TimeStamp methods rather than the property
    ''' itself, so each accessor is matched as an ordinary method by its exact parameter list.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TimeStamp")>  _
    Public Property TimeStamp() As Date Implements ITTEvent_Accessor.TimeStamp
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_TimeStamp@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            Return CType(Me.m_privateObject.Invoke("get_TimeStamp", paramTypes, args),Date)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_TimeStamp@1")>  _
        Set
            Dim args(0) As Object
            Dim paramTypes(0) As System.Type
            ' The setter's single argument is typed as Date, so only the one-parameter setter
            ' matches.
            paramTypes(0) = GetType(Date)
            args(0) = value
            Me.m_privateObject.Invoke("set_TimeStamp", paramTypes, args)
        End Set
    End Property
    
    ''' <summary>
    ''' Reads and writes the library's own SessionEventType enum, not the nested SessionEventType
    ''' wrapper class declared below, even though the names coincide.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EventType")>  _
    Public Property EventType() As TTSessionEvent.SessionEventType
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_EventType@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            Return CType(Me.m_privateObject.Invoke("get_EventType", paramTypes, args),TTSessionEvent.SessionEventType)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_EventType@1")>  _
        Set
            Dim args(0) As Object
            Dim paramTypes(0) As System.Type
            paramTypes(0) = GetType(TTSessionEvent.SessionEventType)
            args(0) = value
            Me.m_privateObject.Invoke("set_EventType", paramTypes, args)
        End Set
    End Property
    
    ''' <summary>
    ''' Wraps the nested SessionEventType enum, so tests can reach its values and its backing field
    ''' through reflection even where the enum itself is not visible to them.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTEvents.TTSessionEvent+SessionEventType")>  _
    Public Class SessionEventType 
        Inherits BaseShadow
        
        
        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub
        
        ''' <summary>
        ''' Creates a fresh instance of the referenced enum type with no constructor arguments,
        ''' instead of wrapping an existing value as AttachShadow does.
        ''' </summary>
        Public Sub New()
            MyBase.New(New PrivateObject(m_privateType.ReferencedType, CType(Nothing, Object())))
        End Sub
        
        Protected Shared m_privateType As PrivateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.TTSessionEvent+SessionEventType")
        
        Public Shared ReadOnly Property ShadowedType() As PrivateType
            Get
                Return m_privateType
            End Get
        End Property
        
        Public Shared Shadows Function AttachShadow(ByVal o As Object) As SessionEventType
            Return New SessionEventType(New PrivateObject(o, m_privateType))
        End Function
        
        ''' <summary>
        ''' Gives access to the enum's underlying integer storage field. Setting it changes the
        ''' value held by this wrapped instance only, not the named constants.
        ''' </summary>
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("value__")>  _
        Public Shadows Property value__() As Integer
            Get
                Return CType(Me.m_privateObject.GetField("value__"),Integer)
            End Get
            Set
                Me.m_privateObject.SetField("value__", value)
            End Set
        End Property
        
        ''' <summary>
        ''' Each named constant is read as a static field of the enum type and cast back to the
        ''' library enum, so the result can be passed straight to Create or the EventType setter.
        ''' </summary>
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LEGACY")>  _
        Public Shared Shadows ReadOnly Property LEGACY() As TTSessionEvent.SessionEventType
            Get
                Return CType(m_privateType.GetStaticField("LEGACY"),TTSessionEvent.SessionEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SLIDESHOW_STARTED")>  _
        Public Shared Shadows ReadOnly Property SLIDESHOW_STARTED() As TTSessionEvent.SessionEventType
            Get
                Return CType(m_privateType.GetStaticField("SLIDESHOW_STARTED"),TTSessionEvent.SessionEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SLIDESHOW_ENDED")>  _
        Public Shared Shadows ReadOnly Property SLIDESHOW_ENDED() As TTSessionEvent.SessionEventType
            Get
                Return CType(m_privateType.GetStaticField("SLIDESHOW_ENDED"),TTSessionEvent.SessionEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SLIDE_POLLING_OPENED")>  _
        Public Shared Shadows ReadOnly Property SLIDE_POLLING_OPENED() As TTSessionEvent.SessionEventType
            Get
                Return CType(m_privateType.GetStaticField("SLIDE_POLLING_OPENED"),TTSessionEvent.SessionEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SLIDE_REPOLLING_OPENED")>  _
        Public Shared Shadows ReadOnly Property SLIDE_REPOLLING_OPENED() As TTSessionEvent.SessionEventType
            Get
                Return CType(m_privateType.GetStaticField("SLIDE_REPOLLING_OPENED"),TTSessionEvent.SessionEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SLIDE_POLLING_CLOSED")>  _
        Public Shared Shadows ReadOnly Property SLIDE_POLLING_CLOSED() As TTSessionEvent.SessionEventType
            Get
                Return CType(m_privateType.GetStaticField("SLIDE_POLLING_CLOSED"),TTSessionEvent.SessionEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SLIDE_VIEWED")>  _
        Public Shared Shadows ReadOnly Property SLIDE_VIEWED() As TTSessionEvent.SessionEventType
            Get
                Return CType(m_privateType.GetStaticField("SLIDE_VIEWED"),TTSessionEvent.SessionEventType)
            End Get
        End Property
        
        ''' <summary>
        ''' Like the other constants, resolved by field name on every access. A constant renamed or
        ''' removed in the library fails only when this property is read.
        ''' </summary>
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("QUESTION_POLLING_OPENED")>  _
        Public Shared Shadows ReadOnly Property QUESTION_POLLING_OPENED() As TTSessionEvent.SessionEventType
            Get
                Return CType(m_privateType.GetStaticField("QUESTION_POLLING_OPENED"),TTSessionEvent.SessionEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("QUESTION_REPOLLING_OPENED")>  _
        Public Shared Shadows ReadOnly Property QUESTION_REPOLLING_OPENED() As TTSessionEvent.SessionEventType
            Get
                Return CType(m_privateType.GetStaticField("QUESTION_REPOLLING_OPENED"),TTSessionEvent.SessionEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("QUESTION_POLLING_CLOSED")>  _
        Public Shared Shadows ReadOnly Property QUESTION_POLLING_CLOSED() As TTSessionEvent.SessionEventType
            Get
                Return CType(m_privateType.GetStaticField("QUESTION_POLLING_CLOSED"),TTSessionEvent.SessionEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("QUESTION_REMOVED")>  _
        Public Shared Shadows ReadOnly Property QUESTION_REMOVED() As TTSessionEvent.SessionEventType
            Get
                Return CType(m_privateType.GetStaticField("QUESTION_REMOVED"),TTSessionEvent.SessionEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ACCEPTING_TEST_LOGINS")>  _
        Public Shared Shadows ReadOnly Property ACCEPTING_TEST_LOGINS() As TTSessionEvent.SessionEventType
            Get
                Return CType(m_privateType.GetStaticField("ACCEPTING_TEST_LOGINS"),TTSessionEvent.SessionEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TEST_STARTED")>  _
        Public Shared Shadows ReadOnly Property TEST_STARTED() As TTSessionEvent.SessionEventType
            Get
                Return CType(m_privateType.GetStaticField("TEST_STARTED"),TTSessionEvent.SessionEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TEST_ENDED")>  _
        Public Shared Shadows ReadOnly Property TEST_ENDED() As TTSessionEvent.SessionEventType
            Get
                Return CType(m_privateType.GetStaticField("TEST_ENDED"),TTSessionEvent.SessionEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ATTENDANCE_OPEN")>  _
        Public Shared Shadows ReadOnly Property ATTENDANCE_OPEN() As TTSessionEvent.SessionEventType
            Get
                Return CType(m_privateType.GetStaticField("ATTENDANCE_OPEN"),TTSessionEvent.SessionEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ATTENDANCE_CLOSED")>  _
        Public Shared Shadows ReadOnly Property ATTENDANCE_CLOSED() As TTSessionEvent.SessionEventType
            Get
                Return CType(m_privateType.GetStaticField("ATTENDANCE_CLOSED"),TTSessionEvent.SessionEventType)
            End Get
        End Property
        
        ''' <summary>
        ''' The BAD_ constants follow the same static-field lookup and are returned as ordinary enum
        ''' values.
        ''' </summary>
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BAD_DEVICEID")>  _
        Public Shared Shadows ReadOnly Property BAD_DEVICEID() As TTSessionEvent.SessionEventType
            Get
                Return CType(m_privateType.GetStaticField("BAD_DEVICEID"),TTSessionEvent.SessionEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BAD_FEEDBACK")>  _
        Public Shared Shadows ReadOnly Property BAD_FEEDBACK() As TTSessionEvent.SessionEventType
            Get
                Return CType(m_privateType.GetStaticField("BAD_FEEDBACK"),TTSessionEvent.SessionEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BAD_RESPONSE")>  _
        Public Shared Shadows ReadOnly Property BAD_RESPONSE() As TTSessionEvent.SessionEventType
            Get
                Return CType(m_privateType.GetStaticField("BAD_RESPONSE"),TTSessionEvent.SessionEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BAD_USER_INFO")>  _
        Public Shared Shadows ReadOnly Property BAD_USER_INFO() As TTSessionEvent.SessionEventType
            Get
                Return CType(m_privateType.GetStaticField("BAD_USER_INFO"),TTSessionEvent.SessionEventType)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Wraps the nested comparer and implements IComparer(Of TTSessionEvent), so a wrapper bound
    ''' through AttachShadow can be passed where a comparer is expected and still run the library's
    ''' ordering logic.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTEvents.TTSessionEvent+TTSessionEventComparer")>  _
    Public Class TTSessionEventComparer 
        Inherits BaseShadow
        Implements Global.System.Collections.Generic.IComparer(Of TTSessionEvent)
        
        
        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub
        
        Protected Shared m_privateType As PrivateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.TTSessionEvent+TTSessionEventComparer")
        
        Public Shared ReadOnly Property ShadowedType() As PrivateType
            Get
                Return m_privateType
            End Get
        End Property
        
        Public Shared Shadows Function AttachShadow(ByVal o As Object) As TTSessionEventComparer
            Return New TTSessionEventComparer(New PrivateObject(o, m_privateType))
        End Function
        
        ''' <summary>
        ''' Both parameter types are given explicitly because either event may be Nothing, and a
        ''' null argument gives Invoke no type to match on.
        ''' </summary>
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Compare@2")>  _
        Public Shadows Function Compare(ByVal x As TTSessionEvent, ByVal y As TTSessionEvent) As Integer Implements Global.System.Collections.Generic.IComparer(Of TTSessionEvent).Compare
            Dim args(1) As Object
            Dim paramTypes(1) As System.Type
            paramTypes(0) = GetType(TTSessionEvent)
            paramTypes(1) = GetType(TTSessionEvent)
            args(0) = x
            args(1) = y
            ' Follows the IComparer contract: a negative result orders x before y, zero means
            ' equal, and a positive result orders y first. The value is computed entirely by the
            ' target comparer.
            Return CType(Me.m_privateObject.Invoke("Compare", paramTypes, args),Integer)
        End Function
    End Class
End Class
End Namespace
