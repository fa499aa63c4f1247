' Base accessor for the library's participant events: it wraps one TTParticipantEvent instance in
' a PrivateObject and forwards each member to it by name through reflection. Instance members call
' m_privateObject.Invoke with two arrays: a Type array that picks the overload and an Object array
' that carries the arguments. Properties are reached through their get_ and set_ methods. The
' shared Create goes through PrivateType.InvokeStatic instead, since it needs no instance. Two
' nested classes give the same kind of access to the event-type enum and to the event comparer.
Option Strict Off
Imports Microsoft.VisualStudio.TestTools.UnitTesting

Namespace TTEvents
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTEvents.TTParticipantEvent")>  _
Public Class TTParticipantEvent_Accessor
    Inherits BaseShadow
    Implements ITTEvent_Accessor
    
    ''' <summary>
    ''' Because this field is Shared, all instances use one PrivateType. Derived accessors declare
    ''' their own with Shadows rather than reusing this one.
    ''' </summary>
    Protected Shared m_privateType As PrivateType
    
    Shared Sub New()
        ' Resolves the library type by assembly and type name once, before the first use of this
        ' class. A load failure becomes a TypeInitializationException.
        m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.TTParticipantEvent")
    End Sub
    
    ''' <summary>
    ''' Takes a PrivateObject already bound to an event. The base constructor keeps it as
    ''' m_privateObject, which every instance member below uses.
    ''' </summary>
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub
    
    ''' <summary>
    ''' Exposes the PrivateType so tests can reach the library type's static members directly.
    ''' </summary>
    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            Return TTParticipantEvent_Accessor.m_privateType
        End Get
    End Property
    
    Public Shared Function AttachShadow(ByVal o As Object) As TTParticipantEvent_Accessor
        ' Wraps an existing event object, and the PrivateType fixes which type's members Invoke
        ' searches.
        Return New TTParticipantEvent_Accessor(New PrivateObject(o, TTParticipantEvent_Accessor.m_privateType))
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ParticipantName")>  _
    Public ReadOnly Property ParticipantName() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ParticipantName@0")>  _
        Get
            Dim args As Type() = New Type(-1) {}
            Dim objects As Object() = New Object(-1) {}
            ' ParticipantName has no setter in this accessor, so only the get_ method is invoked,
            ' and its result is cast from Object to String.
            Return CType(Me.m_privateObject.Invoke("get_ParticipantName", CType(args,Type()), CType(objects,Object())),String)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetDescription@0")>  _
    Public Overridable Overloads Function GetDescription() As String Implements ITTEvent_Accessor.GetDescription
        ' Zero-length arrays (upper bound -1) select the parameterless GetDescription. This method
        ' also implements the interface member, so calls through ITTEvent_Accessor land here or in
        ' a derived override.
        Dim args As Type() = New Type(-1) {}
        Dim objects As Object() = New Object(-1) {}
        Return CType(Me.m_privateObject.Invoke("GetDescription", CType(args,Type()), CType(objects,Object())),String)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@1")>  _
    Public Overridable Overloads Sub Save(ByRef xWriter As System.Xml.XmlWriter) Implements ITTEvent_Accessor.Save
        Dim args As Type() = New Type(0) {}
        Dim objects As Object() = New Object(0) {}
        ' Reflection needs MakeByRefType to match the ByRef parameter. After Invoke, objects(0)
        ' holds the writer as the method left it, and copying it back keeps the ByRef contract for
        ' the caller.
        args(0) = MakeByRefType(GetType(System.Xml.XmlWriter))
        objects(0) = xWriter
        Me.m_privateObject.Invoke("Save", CType(args,Type()), CType(objects,Object()))
        xWriter = CType(objects(0),System.Xml.XmlWriter)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetDisplayName@0")>  _
    Public Function GetDisplayName() As String
        ' This method is not Overridable, so every derived accessor forwards to the same named
        ' method on the wrapped instance.
        Dim args As Type() = New Type(-1) {}
        Dim objects As Object() = New Object(-1) {}
        Return CType(Me.m_privateObject.Invoke("GetDisplayName", CType(args,Type()), CType(objects,Object())),String)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Create@4")>  _
    Public Shared Overloads Function Create(ByVal eventType As TTParticipantEvent.ParticipantEventType, ByVal deviceID As String, ByVal parametersList As System.Collections.Generic.List(Of String), ByVal timeStamp As System.DateTime) As Global.Lorvonia.TTSessionLibrary.TTEvents.ITTEvent
        ' New Type(3) gives four slots, one per parameter. Entry i of args must describe entry i
        ' of objects, in the order of the library's Create signature.
        Dim args As Type() = New Type(3) {}
        Dim objects As Object() = New Object(3) {}
        ' Passing exact parameter types lets reflection pick this four-parameter Create by
        ' signature.
        args(0) = GetType(TTParticipantEvent.ParticipantEventType)
        args(1) = GetType(String)
        args(2) = GetType(System.Collections.Generic.List(Of String))
        args(3) = GetType(System.DateTime)
        objects(0) = eventType
        objects(1) = deviceID
        objects(2) = parametersList
        ' The DateTime is boxed into the Object array, and a Nothing parametersList is passed
        ' through as is.
        objects(3) = timeStamp
        ' InvokeStatic needs no instance, so this works without AttachShadow. The returned object
        ' is cast to ITTEvent.
        Return CType(TTParticipantEvent_Accessor.m_privateType.InvokeStatic("Create", CType(args,Type()), CType(objects,Object())),Global.Lorvonia.TTSessionLibrary.TTEvents.ITTEvent)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CreateEventMessage@0")>  _
    Public Overridable Overloads Function CreateEventMessage() As Global.Lorvonia.TTSessionLibrary.TTMessage Implements ITTEvent_Accessor.CreateEventMessage
        Dim args As Type() = New Type(-1) {}
        Dim objects As Object() = New Object(-1) {}
        ' Forwarded without arguments. The exited-session and exited-application accessors
        ' override this with the same forwarding.
        Return CType(Me.m_privateObject.Invoke("CreateEventMessage", CType(args,Type()), CType(objects,Object())),Global.Lorvonia.TTSessionLibrary.TTMessage)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TimeStamp")>  _
    Public Property TimeStamp() As System.DateTime Implements ITTEvent_Accessor.TimeStamp
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_TimeStamp@0")>  _
        Get
            Dim args As Type() = New Type(-1) {}
            Dim objects As Object() = New Object(-1) {}
            ' Reads through the get_TimeStamp method, so the library's getter runs, and the boxed
            ' result is unboxed to DateTime.
            Return CType(Me.m_privateObject.Invoke("get_TimeStamp", CType(args,Type()), CType(objects,Object())),System.DateTime)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_TimeStamp@1")>  _
        Set(ByVal value As System.DateTime)
            Dim args As Type() = New Type(0) {}
            Dim objects As Object() = New Object(0) {}
            ' set_TimeStamp takes one DateTime, so the type array has a single entry.
            args(0) = GetType(System.DateTime)
            objects(0) = value
            ' The setter returns nothing, so the Invoke result is discarded.
            Me.m_privateObject.Invoke("set_TimeStamp", CType(args,Type()), CType(objects,Object()))
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EventType")>  _
    Public Property EventType() As TTParticipantEvent.ParticipantEventType
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_EventType@0")>  _
        Get
            Dim args As Type() = New Type(-1) {}
            Dim objects As Object() = New Object(-1) {}
            ' The boxed enum value is cast to the enum type named in the signature.
            Return CType(Me.m_privateObject.Invoke("get_EventType", CType(args,Type()), CType(objects,Object())),TTParticipantEvent.ParticipantEventType)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_EventType@1")>  _
        Set(ByVal value As TTParticipantEvent.ParticipantEventType)
            Dim args As Type() = New Type(0) {}
            Dim objects As Object() = New Object(0) {}
            ' The enum type must be given exactly so the setter's signature matches.
            args(0) = GetType(TTParticipantEvent.ParticipantEventType)
            ' The enum value is boxed into the array as the single argument.
            objects(0) = value
            Me.m_privateObject.Invoke("set_EventType", CType(args,Type()), CType(objects,Object()))
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DeviceID")>  _
    Public Property DeviceID() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_DeviceID@0")>  _
        Get
            Dim args As Type() = New Type(-1) {}
            Dim objects As Object() = New Object(-1) {}
            ' The string properties follow the same get_ and set_ pattern, and a Nothing result is
            ' returned as Nothing.
            Return CType(Me.m_privateObject.Invoke("get_DeviceID", CType(args,Type()), CType(objects,Object())),String)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_DeviceID@1")>  _
        Set(ByVal value As String)
            Dim args As Type() = New Type(0) {}
            Dim objects As Object() = New Object(0) {}
            ' GetType(String) still describes the parameter when value is Nothing, so the call
            ' binds even for a null argument.
            args(0) = GetType(String)
            objects(0) = value
            Me.m_privateObject.Invoke("set_DeviceID", CType(args,Type()), CType(objects,Object()))
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("FirstName")>  _
    Public Property FirstName() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_FirstName@0")>  _
        Get
            Dim args As Type() = New Type(-1) {}
            Dim objects As Object() = New Object(-1) {}
            ' Reads through the library's getter rather than a backing field, so the value is
            ' whatever that getter produces.
            Return CType(Me.m_privateObject.Invoke("get_FirstName", CType(args,Type()), CType(objects,Object())),String)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_FirstName@1")>  _
        Set(ByVal value As String)
            Dim args As Type() = New Type(0) {}
            Dim objects As Object() = New Object(0) {}
            args(0) = GetType(String)
            objects(0) = value
            ' Setting goes through set_FirstName, so any checks or side effects in the library's
            ' setter apply.
            Me.m_privateObject.Invoke("set_FirstName", CType(args,Type()), CType(objects,Object()))
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LastName")>  _
    Public Property LastName() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_LastName@0")>  _
        Get
            Dim args As Type() = New Type(-1) {}
            Dim objects As Object() = New Object(-1) {}
            ' Like FirstName, this is read through the getter method by name.
            Return CType(Me.m_privateObject.Invoke("get_LastName", CType(args,Type()), CType(objects,Object())),String)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_LastName@1")>  _
        Set(ByVal value As String)
            Dim args As Type() = New Type(0) {}
            Dim objects As Object() = New Object(0) {}
            args(0) = GetType(String)
            objects(0) = value
            Me.m_privateObject.Invoke("set_LastName", CType(args,Type()), CType(objects,Object()))
        End Set
    End Property
    
    '''<summary>
    '''ParticipantEventType - Accessor class for ParticipantEventType
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTEvents.TTParticipantEvent+ParticipantEventType")>  _
    Public Class ParticipantEventType
        Inherits BaseShadow
        
        ''' <summary>
        ''' This field belongs to the nested class only and is independent of the outer accessor's
        ''' field of the same name.
        ''' </summary>
        Protected Shared m_privateType As PrivateType
        
        Shared Sub New()
            ' The plus sign in the name is reflection's separator between an outer type and a
            ' nested one.
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.TTParticipantEvent+ParticipantEventType")
        End Sub
        
        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub
        
        Public Sub New()
            ' Creates a new default instance of the referenced enum type with no constructor
            ' arguments. For an enum, that is the value whose underlying integer is zero.
            MyBase.New(New PrivateObject(m_privateType.ReferencedType, CType(Nothing, Object())))
        End Sub
        
        Public Shared ReadOnly Property ShadowedType() As PrivateType
            Get
                Return ParticipantEventType.m_privateType
            End Get
        End Property
        
        Public Shared Function AttachShadow(ByVal o As Object) As ParticipantEventType
            ' Enums are value types, so the PrivateObject holds a boxed copy. SetField on value__
            ' therefore changes that copy, not the caller's variable.
            Return New ParticipantEventType(New PrivateObject(o, ParticipantEventType.m_privateType))
        End Function
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("value__")>  _
        Public Property value__() As Integer
            Get
                ' value__ is the instance field every enum carries for its underlying number, so
                ' this reads the numeric value of the wrapped enum.
                Return CType(Me.m_privateObject.GetField("value__"),Integer)
            End Get
            Set
                Me.m_privateObject.SetField("value__", value)
            End Set
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LEGACY")>  _
        Public Shared ReadOnly Property LEGACY() As TTParticipantEvent.ParticipantEventType
            Get
                ' Each named value is read as a static field of the enum type and cast to the
                ' enum. These properties therefore return the library's values without hard-coding
                ' their numbers.
                Return CType(ParticipantEventType.m_privateType.GetStaticField("LEGACY"),TTParticipantEvent.ParticipantEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("JOINED_SESSION")>  _
        Public Shared ReadOnly Property JOINED_SESSION() As TTParticipantEvent.ParticipantEventType
            Get
                Return CType(ParticipantEventType.m_privateType.GetStaticField("JOINED_SESSION"),TTParticipantEvent.ParticipantEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("REJOINED_SESSION")>  _
        Public Shared ReadOnly Property REJOINED_SESSION() As TTParticipantEvent.ParticipantEventType
            Get
                Return CType(ParticipantEventType.m_privateType.GetStaticField("REJOINED_SESSION"),TTParticipantEvent.ParticipantEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("REENTERED_APPLICATION")>  _
        Public Shared ReadOnly Property REENTERED_APPLICATION() As TTParticipantEvent.ParticipantEventType
            Get
                Return CType(ParticipantEventType.m_privateType.GetStaticField("REENTERED_APPLICATION"),TTParticipantEvent.ParticipantEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EXITED_SESSION")>  _
        Public Shared ReadOnly Property EXITED_SESSION() As TTParticipantEvent.ParticipantEventType
            Get
                Return CType(ParticipantEventType.m_privateType.GetStaticField("EXITED_SESSION"),TTParticipantEvent.ParticipantEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EXITED_APPLICATION")>  _
        Public Shared ReadOnly Property EXITED_APPLICATION() As TTParticipantEvent.ParticipantEventType
            Get
                Return CType(ParticipantEventType.m_privateType.GetStaticField("EXITED_APPLICATION"),TTParticipantEvent.ParticipantEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("JOINED_TEST")>  _
        Public Shared ReadOnly Property JOINED_TEST() As TTParticipantEvent.ParticipantEventType
            Get
                Return CType(ParticipantEventType.m_privateType.GetStaticField("JOINED_TEST"),TTParticipantEvent.ParticipantEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ENTERED_TEST")>  _
        Public Shared ReadOnly Property ENTERED_TEST() As TTParticipantEvent.ParticipantEventType
            Get
                Return CType(ParticipantEventType.m_privateType.GetStaticField("ENTERED_TEST"),TTParticipantEvent.ParticipantEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SUBMITTED_TEST")>  _
        Public Shared ReadOnly Property SUBMITTED_TEST() As TTParticipantEvent.ParticipantEventType
            Get
                Return CType(ParticipantEventType.m_privateType.GetStaticField("SUBMITTED_TEST"),TTParticipantEvent.ParticipantEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CLEARED_TEST")>  _
        Public Shared ReadOnly Property CLEARED_TEST() As TTParticipantEvent.ParticipantEventType
            Get
                Return CType(ParticipantEventType.m_privateType.GetStaticField("CLEARED_TEST"),TTParticipantEvent.ParticipantEventType)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RECOVERED_TEST")>  _
        Public Shared ReadOnly Property RECOVERED_TEST() As TTParticipantEvent.ParticipantEventType
            Get
                ' As with the other members, the name string must match the library's enum member
                ' exactly, since lookup is by name.
                Return CType(ParticipantEventType.m_privateType.GetStaticField("RECOVERED_TEST"),TTParticipantEvent.ParticipantEventType)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''TTParticipantEventComparer - Accessor class for TTParticipantEventComparer
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTEvents.TTParticipantEvent+TTParticipantEventComparer")>  _
    Public Class TTParticipantEventComparer
        Inherits BaseShadow
        Implements System.Collections.Generic.IComparer(Of TTParticipantEvent)
        
        ''' <summary>
        ''' The nested comparer has its own PrivateType, independent of the outer class's field.
        ''' </summary>
        Protected Shared m_privateType As PrivateType
        
        Shared Sub New()
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.TTParticipantEvent+TTParticipantEventComparer")
        End Sub
        
        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub
        
        Public Shared ReadOnly Property ShadowedType() As PrivateType
            Get
                Return TTParticipantEventComparer.m_privateType
            End Get
        End Property
        
        Public Shared Function AttachShadow(ByVal o As Object) As TTParticipantEventComparer
            ' Wraps an existing comparer instance so it can then be called through Compare below.
            Return New TTParticipantEventComparer(New PrivateObject(o, TTParticipantEventComparer.m_privateType))
        End Function
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Compare@2")>  _
        Public Overloads Function Compare(ByVal x As TTParticipantEvent, ByVal y As TTParticipantEvent) As Integer Implements System.Collections.Generic.IComparer(Of TTParticipantEvent).Compare
            ' Both slots are typed TTParticipantEvent, so reflection matches Compare(x, y) even
            ' when either argument is Nothing.
            Dim args As Type() = New Type(1) {}
            Dim objects As Object() = New Object(1) {}
            args(0) = GetType(TTParticipantEvent)
            args(1) = GetType(TTParticipantEvent)
            objects(0) = x
            objects(1) = y
            ' Returns the library comparer's result unchanged, and its sign gives the order of x
            ' and y as IComparer defines. This accessor can be passed wherever an IComparer of
            ' TTParticipantEvent is expected.
            Return CType(Me.m_privateObject.Invoke("Compare", CType(args,Type()), CType(objects,Object())),Integer)
        End Function
    End Class
End Class
End Namespace
