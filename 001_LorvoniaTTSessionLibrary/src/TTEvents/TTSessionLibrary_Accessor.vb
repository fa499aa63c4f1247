Option Strict Off
Option Explicit On
Imports Microsoft.VisualStudio.TestTools.UnitTesting

Namespace TTEvents
'''<summary>
'''Shadows class Lorvonia.TTSessionLibrary.TTEvents.SlidePollingClosedEvent.
'''This class is intended to be used for unit testing only,
'''and should not be used in production code.
'''</summary>
<ShadowingAttribute("Lorvonia.TTSessionLibrary.TTEvents.SlidePollingClosedEvent")> _
Public Class SlidePollingClosedEvent_Accessor
    Inherits Lorvonia.TTSessionLibrary.TTEvents.TTSessionEvent_Accessor

	#Region "Private data members for supporting the shadowing of private members of the original class."
    
    ''' <summary>
    ''' Underlying type to represent the original private class Lorvonia.TTSessionLibrary.TTEvents.SlidePollingClosedEvent for running private accessors and fields actions.
    ''' </summary>
    Protected Shared m_privateType As PrivateType
    
	    #End Region
    
    #Region "Constructor(s)"
    
    ''' <summary>
    ''' Shadow constructor to initialize shadowing.For internal usage. Do not use directly in your code.
    ''' </summary>
    ''' <param name="o">Private object to be shadowed.</param>
    Public Sub New(ByVal o As PrivateObject)
        ' The PrivateObject must be passed to the base constructor: every field read, field write
        ' and method call in this class goes through Me.m_privateObject, which this class does not
        ' declare.
        MyBase.New(o)
    End Sub
    
    #End Region
    
    #Region "Shadowing type initializer(s)"
    
    ''' <summary>
    ''' Initializes static members of the class.
    ''' </summary>
    Shared Sub New()
        
            ' Both strings are matched by name at run time. The assembly display name must resolve
            ' to the loaded library, and the type name must be the full name of the shadowed
            ' class. If either fails, the exception is raised inside this shared constructor, and
            ' .NET reports it as a TypeInitializationException on first use of this class. After
            ' that, the class stays unusable for the rest of the application domain.
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.SlidePollingClosedEvent")
    End Sub
    #End Region
    
    #Region "Properties for accessing private fields and properties."
    
    ''' <summary>
    ''' Gets the underlying type for running private actions.
    ''' </summary>
    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            ' This is this class's own shared m_privateType, not one declared in a base accessor,
            ' so it always describes SlidePollingClosedEvent.
            Return m_privateType
        End Get
    End Property
    
    #End Region
    
    #Region "Shadow attachment"
    
    ''' <summary>
    ''' Creates a shadow for an instance of the original class.
    ''' </summary>
    ''' <param name="o">Instance to be shadowed.</param>
    Public Shared Function AttachShadow(ByVal o As Object) As SlidePollingClosedEvent_Accessor
        ' The instance is bound to this class's PrivateType, so member lookups below search
        ' SlidePollingClosedEvent. Pass an instance of that class.
        Return New SlidePollingClosedEvent_Accessor(New PrivateObject(o, m_privateType))
    End Function
    
    #End Region
    
    #Region "Properties for shadowing private fields and properties."
    
    ''' <summary>
    ''' Shadows the private filed _index of the Lorvonia.TTSessionLibrary.TTEvents.SlidePollingClosedEvent class
    ''' </summary>
    <ShadowingAttribute("_index")>  _
    Public Property _index() As Integer
        Set
            ' The field name is a plain string. Renaming _index in the shadowed class breaks this
            ' only at run time, not at compile time.
            Me.m_privateObject.SetField("_index", value)
        End Set
        Get
            ' The field is an Integer, so the value comes back boxed and CType unboxes it.
            Return CType(Me.m_privateObject.GetField("_index"),Integer)
        End Get
    End Property
    
    #End Region
    
    #Region "Methods for shadowing private methods."
    
    ''' <summary>
    ''' Shadows the private method GetDescription of the Lorvonia.TTSessionLibrary.TTEvents.SlidePollingClosedEvent class
    ''' </summary>
    <ShadowingAttribute("GetDescription@0")>  _
    Public Overrides Function GetDescription() As String
        ' In VB, a bound of -1 gives an empty array, not Nothing. The empty array of types is what
        ' selects the overload of GetDescription that takes no parameters.
        Dim argumentTypes(-1) As Type
        
        ' An empty argument array matches the zero entries in argumentTypes. The two arrays must
        ' always have the same length.
        Dim arguments(-1) As Object
        
        ' The "@0" in the shadowing attribute matches this zero-parameter call, just as "@1" on
        ' Save matches its one parameter.
        Return CType(Me.m_privateObject.Invoke("GetDescription", argumentTypes, arguments),String)
    End Function
    
    ''' <summary>
    ''' Shadows the private method Save of the Lorvonia.TTSessionLibrary.TTEvents.SlidePollingClosedEvent class
    ''' </summary>
    <ShadowingAttribute("Save@1")>  _
    Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter)
        ' A bound of 0 gives one slot, for the single XmlWriter parameter.
        Dim argumentTypes(0) As Type
        ' Save declares its parameter ByRef, so the lookup must use the by-ref type. With the
        ' plain XmlWriter type, no method would match by signature.
        argumentTypes(0) = BaseShadow.MakeByRefType(GetType(System.Xml.XmlWriter))
        
        Dim arguments(0) As Object
        ' Reflection reads ByRef arguments from this array and writes any new value back into the
        ' same slot.
        arguments(0) = xWriter
        ' The return value is ignored because Save is a Sub.
        Me.m_privateObject.Invoke("Save", argumentTypes, arguments)
        ' This copies the slot back so that a writer replaced inside Save reaches the caller's
        ' variable, as a direct ByRef call would. Without it, the caller would keep the old
        ' writer.
        xWriter = CType(arguments(0),System.Xml.XmlWriter)
    End Sub
    
    #End Region
    
End Class

'''<summary>
'''Shadows class Lorvonia.TTSessionLibrary.TTEvents.SlidePollingOpenedEvent.
'''This class is intended to be used for unit testing only,
'''and should not be used in production code.
'''</summary>
<ShadowingAttribute("Lorvonia.TTSessionLibrary.TTEvents.SlidePollingOpenedEvent")> _
Public Class SlidePollingOpenedEvent_Accessor
    Inherits Lorvonia.TTSessionLibrary.TTEvents.TTSessionEvent_Accessor

	#Region "Private data members for supporting the shadowing of private members of the original class."
    
    ''' <summary>
    ''' Underlying type to represent the original private class Lorvonia.TTSessionLibrary.TTEvents.SlidePollingOpenedEvent for running private accessors and fields actions.
    ''' </summary>
    Protected Shared m_privateType As PrivateType
    
	    #End Region
    
    #Region "Constructor(s)"
    
    ''' <summary>
    ''' Shadow constructor to initialize shadowing.For internal usage. Do not use directly in your code.
    ''' </summary>
    ''' <param name="o">Private object to be shadowed.</param>
    Public Sub New(ByVal o As PrivateObject)
        ' The base constructor must receive o, because the members below use Me.m_privateObject.
        MyBase.New(o)
    End Sub
    
    #End Region
    
    #Region "Shadowing type initializer(s)"
    
    ''' <summary>
    ''' Initializes static members of the class.
    ''' </summary>
    Shared Sub New()
        
            ' If the name no longer resolves, this throws once and every later use of
            ' SlidePollingOpenedEvent_Accessor fails with TypeInitializationException.
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.SlidePollingOpenedEvent")
    End Sub
    #End Region
    
    #Region "Properties for accessing private fields and properties."
    
    ''' <summary>
    ''' Gets the underlying type for running private actions.
    ''' </summary>
    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    #End Region
    
    #Region "Shadow attachment"
    
    ''' <summary>
    ''' Creates a shadow for an instance of the original class.
    ''' </summary>
    ''' <param name="o">Instance to be shadowed.</param>
    Public Shared Function AttachShadow(ByVal o As Object) As SlidePollingOpenedEvent_Accessor
        ' Lookups go through the SlidePollingOpenedEvent type, so o should be an instance of that
        ' class.
        Return New SlidePollingOpenedEvent_Accessor(New PrivateObject(o, m_privateType))
    End Function
    
    #End Region
    
    #Region "Properties for shadowing private fields and properties."
    
    ''' <summary>
    ''' Shadows the private filed _index of the Lorvonia.TTSessionLibrary.TTEvents.SlidePollingOpenedEvent class
    ''' </summary>
    <ShadowingAttribute("_index")>  _
    Public Property _index() As Integer
        Set
            ' This works by field name at run time. A rename of _index in SlidePollingOpenedEvent
            ' is not caught when compiling.
            Me.m_privateObject.SetField("_index", value)
        End Set
        Get
            Return CType(Me.m_privateObject.GetField("_index"),Integer)
        End Get
    End Property
    
    #End Region
    
    #Region "Methods for shadowing private methods."
    
    ''' <summary>
    ''' Shadows the private method GetDescription of the Lorvonia.TTSessionLibrary.TTEvents.SlidePollingOpenedEvent class
    ''' </summary>
    <ShadowingAttribute("GetDescription@0")>  _
    Public Overrides Function GetDescription() As String
        ' This is an empty array, not Nothing, so the zero-parameter GetDescription is chosen.
        Dim argumentTypes(-1) As Type
        
        Dim arguments(-1) As Object
        
        Return CType(Me.m_privateObject.Invoke("GetDescription", argumentTypes, arguments),String)
    End Function
    
    ''' <summary>
    ''' Shadows the private method Save of the Lorvonia.TTSessionLibrary.TTEvents.SlidePollingOpenedEvent class
    ''' </summary>
    <ShadowingAttribute("Save@1")>  _
    Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter)
        Dim argumentTypes(0) As Type
        ' The by-ref type is needed because Save takes its writer ByRef.
        argumentTypes(0) = BaseShadow.MakeByRefType(GetType(System.Xml.XmlWriter))
        
        Dim arguments(0) As Object
        arguments(0) = xWriter
        Me.m_privateObject.Invoke("Save", argumentTypes, arguments)
        ' This returns whatever writer Save left in the argument slot to the caller.
        xWriter = CType(arguments(0),System.Xml.XmlWriter)
    End Sub
    
    #End Region
    
End Class

'''<summary>
'''Shadows class Lorvonia.TTSessionLibrary.TTEvents.SlideRepollingOpenedEvent.
'''This class is intended to be used for unit testing only,
'''and should not be used in production code.
'''</summary>
<ShadowingAttribute("Lorvonia.TTSessionLibrary.TTEvents.SlideRepollingOpenedEvent")> _
Public Class SlideRepollingOpenedEvent_Accessor
    Inherits Lorvonia.TTSessionLibrary.TTEvents.TTSessionEvent_Accessor

	#Region "Private data members for supporting the shadowing of private members of the original class."
    
    ''' <summary>
    ''' Underlying type to represent the original private class Lorvonia.TTSessionLibrary.TTEvents.SlideRepollingOpenedEvent for running private accessors and fields actions.
    ''' </summary>
    Protected Shared m_privateType As PrivateType
    
	    #End Region
    
    #Region "Constructor(s)"
    
    ''' <summary>
    ''' Shadow constructor to initialize shadowing.For internal usage. Do not use directly in your code.
    ''' </summary>
    ''' <param name="o">Private object to be shadowed.</param>
    Public Sub New(ByVal o As PrivateObject)
        ' The members below depend on the PrivateObject held through the base constructor.
        MyBase.New(o)
    End Sub
    
    #End Region
    
    #Region "Shadowing type initializer(s)"
    
    ''' <summary>
    ''' Initializes static members of the class.
    ''' </summary>
    Shared Sub New()
        
            ' The type name must match SlideRepollingOpenedEvent exactly. A failure here surfaces
            ' as TypeInitializationException on first use of this accessor.
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.SlideRepollingOpenedEvent")
    End Sub
    #End Region
    
    #Region "Properties for accessing private fields and properties."
    
    ''' <summary>
    ''' Gets the underlying type for running private actions.
    ''' </summary>
    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    #End Region
    
    #Region "Shadow attachment"
    
    ''' <summary>
    ''' Creates a shadow for an instance of the original class.
    ''' </summary>
    ''' <param name="o">Instance to be shadowed.</param>
    Public Shared Function AttachShadow(ByVal o As Object) As SlideRepollingOpenedEvent_Accessor
        ' This is bound to SlideRepollingOpenedEvent, so o should be an instance of that class.
        Return New SlideRepollingOpenedEvent_Accessor(New PrivateObject(o, m_privateType))
    End Function
    
    #End Region
    
    #Region "Properties for shadowing private fields and properties."
    
    ''' <summary>
    ''' Shadows the private filed _index of the Lorvonia.TTSessionLibrary.TTEvents.SlideRepollingOpenedEvent class
    ''' </summary>
    <ShadowingAttribute("_index")>  _
    Public Property _index() As Integer
        Set
            Me.m_privateObject.SetField("_index", value)
        End Set
        Get
            Return CType(Me.m_privateObject.GetField("_index"),Integer)
        End Get
    End Property
    
    #End Region
    
    #Region "Methods for shadowing private methods."
    
    ''' <summary>
    ''' Shadows the private method GetDescription of the Lorvonia.TTSessionLibrary.TTEvents.SlideRepollingOpenedEvent class
    ''' </summary>
    <ShadowingAttribute("GetDescription@0")>  _
    Public Overrides Function GetDescription() As String
        ' This is an empty type array, so the lookup targets the GetDescription overload with no
        ' parameters.
        Dim argumentTypes(-1) As Type
        
        Dim arguments(-1) As Object
        
        Return CType(Me.m_privateObject.Invoke("GetDescription", argumentTypes, arguments),String)
    End Function
    
    ''' <summary>
    ''' Shadows the private method Save of the Lorvonia.TTSessionLibrary.TTEvents.SlideRepollingOpenedEvent class
    ''' </summary>
    <ShadowingAttribute("Save@1")>  _
    Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter)
        Dim argumentTypes(0) As Type
        ' The parameter type must be by-ref to match the ByRef signature of Save.
        argumentTypes(0) = BaseShadow.MakeByRefType(GetType(System.Xml.XmlWriter))
        
        Dim arguments(0) As Object
        arguments(0) = xWriter
        Me.m_privateObject.Invoke("Save", argumentTypes, arguments)
        ' This copies the possibly replaced writer back to the caller.
        xWriter = CType(arguments(0),System.Xml.XmlWriter)
    End Sub
    
    #End Region
    
End Class

'''<summary>
'''Shadows class Lorvonia.TTSessionLibrary.TTEvents.SlideShowEndedEvent.
'''This class is intended to be used for unit testing only,
'''and should not be used in production code.
'''</summary>
<ShadowingAttribute("Lorvonia.TTSessionLibrary.TTEvents.SlideShowEndedEvent")> _
Public Class SlideShowEndedEvent_Accessor
    Inherits Lorvonia.TTSessionLibrary.TTEvents.TTSessionEvent_Accessor

	#Region "Private data members for supporting the shadowing of private members of the original class."
    
    ''' <summary>
    ''' Underlying type to represent the original private class Lorvonia.TTSessionLibrary.TTEvents.SlideShowEndedEvent for running private accessors and fields actions.
    ''' </summary>
    Protected Shared m_privateType As PrivateType
    
	    #End Region
    
    #Region "Constructor(s)"
    
    ''' <summary>
    ''' Shadow constructor to initialize shadowing.For internal usage. Do not use directly in your code.
    ''' </summary>
    ''' <param name="o">Private object to be shadowed.</param>
    Public Sub New(ByVal o As PrivateObject)
        ' The base constructor keeps the PrivateObject that the members below use.
        MyBase.New(o)
    End Sub
    
    #End Region
    
    #Region "Shadowing type initializer(s)"
    
    ''' <summary>
    ''' Initializes static members of the class.
    ''' </summary>
    Shared Sub New()
        
            ' Name resolution happens at run time, inside the shared constructor. Failure makes
            ' this accessor unusable with TypeInitializationException.
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.SlideShowEndedEvent")
    End Sub
    #End Region
    
    #Region "Properties for accessing private fields and properties."
    
    ''' <summary>
    ''' Gets the underlying type for running private actions.
    ''' </summary>
    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    #End Region
    
    #Region "Shadow attachment"
    
    ''' <summary>
    ''' Creates a shadow for an instance of the original class.
    ''' </summary>
    ''' <param name="o">Instance to be shadowed.</param>
    Public Shared Function AttachShadow(ByVal o As Object) As SlideShowEndedEvent_Accessor
        Return New SlideShowEndedEvent_Accessor(New PrivateObject(o, m_privateType))
    End Function
    
    #End Region
    
    #Region "Properties for shadowing private fields and properties."
    
    ''' <summary>
    ''' Shadows the private filed _slideShow of the Lorvonia.TTSessionLibrary.TTEvents.SlideShowEndedEvent class
    ''' </summary>
    <ShadowingAttribute("_slideShow")>  _
    Public Property _slideShow() As String
        Set
            ' Storing Nothing is allowed, because no check is made here.
            Me.m_privateObject.SetField("_slideShow", value)
        End Set
        Get
            ' CType of Nothing to String gives Nothing, so an unset _slideShow reads back as
            ' Nothing instead of throwing.
            Return CType(Me.m_privateObject.GetField("_slideShow"),String)
        End Get
    End Property
    
    #End Region
    
    #Region "Methods for shadowing private methods."
    
    ''' <summary>
    ''' Shadows the private method GetDescription of the Lorvonia.TTSessionLibrary.TTEvents.SlideShowEndedEvent class
    ''' </summary>
    <ShadowingAttribute("GetDescription@0")>  _
    Public Overrides Function GetDescription() As String
        ' This is an empty array, so the zero-parameter overload is matched.
        Dim argumentTypes(-1) As Type
        
        Dim arguments(-1) As Object
        
        Return CType(Me.m_privateObject.Invoke("GetDescription", argumentTypes, arguments),String)
    End Function
    
    ''' <summary>
    ''' Shadows the private method Save of the Lorvonia.TTSessionLibrary.TTEvents.SlideShowEndedEvent class
    ''' </summary>
    <ShadowingAttribute("Save@1")>  _
    Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter)
        Dim argumentTypes(0) As Type
        ' Save takes its writer ByRef, so the lookup needs the by-ref type.
        argumentTypes(0) = BaseShadow.MakeByRefType(GetType(System.Xml.XmlWriter))
        
        Dim arguments(0) As Object
        arguments(0) = xWriter
        Me.m_privateObject.Invoke("Save", argumentTypes, arguments)
        ' This keeps the caller's writer in step with the one left in the argument slot.
        xWriter = CType(arguments(0),System.Xml.XmlWriter)
    End Sub
    
    #End Region
    
End Class

'''<summary>
'''Shadows class Lorvonia.TTSessionLibrary.TTEvents.SlideShowStartedEvent.
'''This class is intended to be used for unit testing only,
'''and should not be used in production code.
'''</summary>
<ShadowingAttribute("Lorvonia.TTSessionLibrary.TTEvents.SlideShowStartedEvent")> _
Public Class SlideShowStartedEvent_Accessor
    Inherits Lorvonia.TTSessionLibrary.TTEvents.TTSessionEvent_Accessor

	#Region "Private data members for supporting the shadowing of private members of the original class."
    
    ''' <summary>
    ''' Underlying type to represent the original private class Lorvonia.TTSessionLibrary.TTEvents.SlideShowStartedEvent for running private accessors and fields actions.
    ''' </summary>
    Protected Shared m_privateType As PrivateType
    
	    #End Region
    
    #Region "Constructor(s)"
    
    ''' <summary>
    ''' Shadow constructor to initialize shadowing.For internal usage. Do not use directly in your code.
    ''' </summary>
    ''' <param name="o">Private object to be shadowed.</param>
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub
    
    #End Region
    
    #Region "Shadowing type initializer(s)"
    
    ''' <summary>
    ''' Initializes static members of the class.
    ''' </summary>
    Shared Sub New()
        
            ' A failure to resolve SlideShowStartedEvent surfaces here, through
            ' TypeInitializationException, on first use.
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.SlideShowStartedEvent")
    End Sub
    #End Region
    
    #Region "Properties for accessing private fields and properties."
    
    ''' <summary>
    ''' Gets the underlying type for running private actions.
    ''' </summary>
    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    #End Region
    
    #Region "Shadow attachment"
    
    ''' <summary>
    ''' Creates a shadow for an instance of the original class.
    ''' </summary>
    ''' <param name="o">Instance to be shadowed.</param>
    Public Shared Function AttachShadow(ByVal o As Object) As SlideShowStartedEvent_Accessor
        ' This is bound to SlideShowStartedEvent, so o should be an instance of that class.
        Return New SlideShowStartedEvent_Accessor(New PrivateObject(o, m_privateType))
    End Function
    
    #End Region
    
    #Region "Properties for shadowing private fields and properties."
    
    ''' <summary>
    ''' Shadows the private filed _slideShow of the Lorvonia.TTSessionLibrary.TTEvents.SlideShowStartedEvent class
    ''' </summary>
    <ShadowingAttribute("_slideShow")>  _
    Public Property _slideShow() As String
        Set
            ' The field name is a string, so a rename of _slideShow is only caught at run time.
            Me.m_privateObject.SetField("_slideShow", value)
        End Set
        Get
            ' An unset _slideShow reads back as Nothing.
            Return CType(Me.m_privateObject.GetField("_slideShow"),String)
        End Get
    End Property
    
    #End Region
    
    #Region "Methods for shadowing private methods."
    
    ''' <summary>
    ''' Shadows the private method GetDescription of the Lorvonia.TTSessionLibrary.TTEvents.SlideShowStartedEvent class
    ''' </summary>
    <ShadowingAttribute("GetDescription@0")>  _
    Public Overrides Function GetDescription() As String
        Dim argumentTypes(-1) As Type
        
        Dim arguments(-1) As Object
        
        Return CType(Me.m_privateObject.Invoke("GetDescription", argumentTypes, arguments),String)
    End Function
    
    ''' <summary>
    ''' Shadows the private method Save of the Lorvonia.TTSessionLibrary.TTEvents.SlideShowStartedEvent class
    ''' </summary>
    <ShadowingAttribute("Save@1")>  _
    Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter)
        Dim argumentTypes(0) As Type
        ' The by-ref type is needed to match Save's ByRef parameter.
        argumentTypes(0) = BaseShadow.MakeByRefType(GetType(System.Xml.XmlWriter))
        
        Dim arguments(0) As Object
        arguments(0) = xWriter
        Me.m_privateObject.Invoke("Save", argumentTypes, arguments)
        ' This copies the writer back from the argument slot, as a ByRef call would.
        xWriter = CType(arguments(0),System.Xml.XmlWriter)
    End Sub
    
    #End Region
    
End Class

'''<summary>
'''Shadows class Lorvonia.TTSessionLibrary.TTEvents.SlideViewedEvent.
'''This class is intended to be used for unit testing only,
'''and should not be used in production code.
'''</summary>
<ShadowingAttribute("Lorvonia.TTSessionLibrary.TTEvents.SlideViewedEvent")> _
Public Class SlideViewedEvent_Accessor
    Inherits Lorvonia.TTSessionLibrary.TTEvents.TTSessionEvent_Accessor

	#Region "Private data members for supporting the shadowing of private members of the original class."
    
    ''' <summary>
    ''' Underlying type to represent the original private class Lorvonia.TTSessionLibrary.TTEvents.SlideViewedEvent for running private accessors and fields actions.
    ''' </summary>
    Protected Shared m_privateType As PrivateType
    
	    #End Region
    
    #Region "Constructor(s)"
    
    ''' <summary>
    ''' Shadow constructor to initialize shadowing.For internal usage. Do not use directly in your code.
    ''' </summary>
    ''' <param name="o">Private object to be shadowed.</param>
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub
    
    #End Region
    
    #Region "Shadowing type initializer(s)"
    
    ''' <summary>
    ''' Initializes static members of the class.
    ''' </summary>
    Shared Sub New()
        
            ' A failure to resolve SlideViewedEvent surfaces through TypeInitializationException
            ' on first use of this accessor.
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.SlideViewedEvent")
    End Sub
    #End Region
    
    #Region "Properties for accessing private fields and properties."
    
    ''' <summary>
    ''' Gets the underlying type for running private actions.
    ''' </summary>
    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    #End Region
    
    #Region "Shadow attachment"
    
    ''' <summary>
    ''' Creates a shadow for an instance of the original class.
    ''' </summary>
    ''' <param name="o">Instance to be shadowed.</param>
    Public Shared Function AttachShadow(ByVal o As Object) As SlideViewedEvent_Accessor
        ' This is bound to SlideViewedEvent, so o should be an instance of that class.
        Return New SlideViewedEvent_Accessor(New PrivateObject(o, m_privateType))
    End Function
    
    #End Region
    
    #Region "Properties for shadowing private fields and properties."
    
    ''' <summary>
    ''' Shadows the private filed _index of the Lorvonia.TTSessionLibrary.TTEvents.SlideViewedEvent class
    ''' </summary>
    <ShadowingAttribute("_index")>  _
    Public Property _index() As Integer
        Set
            ' The field name is a string, so a rename of _index in SlideViewedEvent is only caught
            ' at run time.
            Me.m_privateObject.SetField("_index", value)
        End Set
        Get
            Return CType(Me.m_privateObject.GetField("_index"),Integer)
        End Get
    End Property
    
    #End Region
    
    #Region "Methods for shadowing private methods."
    
    ''' <summary>
    ''' Shadows the private method GetDescription of the Lorvonia.TTSessionLibrary.TTEvents.SlideViewedEvent class
    ''' </summary>
    <ShadowingAttribute("GetDescription@0")>  _
    Public Overrides Function GetDescription() As String
        Dim argumentTypes(-1) As Type
        
        Dim arguments(-1) As Object
        
        Return CType(Me.m_privateObject.Invoke("GetDescription", argumentTypes, arguments),String)
    End Function
    
    ''' <summary>
    ''' Shadows the private method Save of the Lorvonia.TTSessionLibrary.TTEvents.SlideViewedEvent class
    ''' </summary>
    <ShadowingAttribute("Save@1")>  _
    Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter)
        Dim argumentTypes(0) As Type
        ' The lookup must use the by-ref type to match Save's ByRef parameter.
        argumentTypes(0) = BaseShadow.MakeByRefType(GetType(System.Xml.XmlWriter))
        
        Dim arguments(0) As Object
        arguments(0) = xWriter
        Me.m_privateObject.Invoke("Save", argumentTypes, arguments)
        ' This hands back the writer left in the argument slot.
        xWriter = CType(arguments(0),System.Xml.XmlWriter)
    End Sub
    
    #End Region
    
End Class

'''<summary>
'''Shadows class Lorvonia.TTSessionLibrary.TTEvents.TestEndedEvent.
'''This class is intended to be used for unit testing only,
'''and should not be used in production code.
'''</summary>
<ShadowingAttribute("Lorvonia.TTSessionLibrary.TTEvents.TestEndedEvent")> _
Public Class TestEndedEvent_Accessor
    Inherits Lorvonia.TTSessionLibrary.TTEvents.TTSessionEvent_Accessor

	#Region "Private data members for supporting the shadowing of private members of the original class."
    
    ''' <summary>
    ''' Underlying type to represent the original private class Lorvonia.TTSessionLibrary.TTEvents.TestEndedEvent for running private accessors and fields actions.
    ''' </summary>
    Protected Shared m_privateType As PrivateType
    
	    #End Region
    
    #Region "Constructor(s)"
    
    ''' <summary>
    ''' Shadow constructor to initialize shadowing.For internal usage. Do not use directly in your code.
    ''' </summary>
    ''' <param name="o">Private object to be shadowed.</param>
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub
    
    #End Region
    
    #Region "Shadowing type initializer(s)"
    
    ''' <summary>
    ''' Initializes static members of the class.
    ''' </summary>
    Shared Sub New()
        
            ' A failure to resolve TestEndedEvent surfaces through TypeInitializationException on
            ' first use.
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.TestEndedEvent")
    End Sub
    #End Region
    
    #Region "Properties for accessing private fields and properties."
    
    ''' <summary>
    ''' Gets the underlying type for running private actions.
    ''' </summary>
    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    #End Region
    
    #Region "Shadow attachment"
    
    ''' <summary>
    ''' Creates a shadow for an instance of the original class.
    ''' </summary>
    ''' <param name="o">Instance to be shadowed.</param>
    Public Shared Function AttachShadow(ByVal o As Object) As TestEndedEvent_Accessor
        ' This is bound to TestEndedEvent, so o should be an instance of that class.
        Return New TestEndedEvent_Accessor(New PrivateObject(o, m_privateType))
    End Function
    
    #End Region
    
    #Region "Properties for shadowing private fields and properties."
    
    ''' <summary>
    ''' Shadows the private filed _testName of the Lorvonia.TTSessionLibrary.TTEvents.TestEndedEvent class
    ''' </summary>
    <ShadowingAttribute("_testName")>  _
    Public Property _testName() As String
        Set
            Me.m_privateObject.SetField("_testName", value)
        End Set
        Get
            ' An unset _testName reads back as Nothing rather than throwing.
            Return CType(Me.m_privateObject.GetField("_testName"),String)
        End Get
    End Property
    
    #End Region
    
    #Region "Methods for shadowing private methods."
    
    ''' <summary>
    ''' Shadows the private method GetDescription of the Lorvonia.TTSessionLibrary.TTEvents.TestEndedEvent class
    ''' </summary>
    <ShadowingAttribute("GetDescription@0")>  _
    Public Overrides Function GetDescription() As String
        Dim argumentTypes(-1) As Type
        
        Dim arguments(-1) As Object
        
        Return CType(Me.m_privateObject.Invoke("GetDescription", argumentTypes, arguments),String)
    End Function
    
    ''' <summary>
    ''' Shadows the private method Save of the Lorvonia.TTSessionLibrary.TTEvents.TestEndedEvent class
    ''' </summary>
    <ShadowingAttribute("Save@1")>  _
    Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter)
        Dim argumentTypes(0) As Type
        ' The by-ref type is needed because Save takes its writer ByRef.
        argumentTypes(0) = BaseShadow.MakeByRefType(GetType(System.Xml.XmlWriter))
        
        Dim arguments(0) As Object
        arguments(0) = xWriter
        Me.m_privateObject.Invoke("Save", argumentTypes, arguments)
        ' This returns the writer from the argument slot to the caller.
        xWriter = CType(arguments(0),System.Xml.XmlWriter)
    End Sub
    
    #End Region
    
End Class

'''<summary>
'''Shadows class Lorvonia.TTSessionLibrary.TTEvents.TestStartedEvent.
'''This class is intended to be used for unit testing only,
'''and should not be used in production code.
'''</summary>
<ShadowingAttribute("Lorvonia.TTSessionLibrary.TTEvents.TestStartedEvent")> _
Public Class TestStartedEvent_Accessor
    Inherits Lorvonia.TTSessionLibrary.TTEvents.TTSessionEvent_Accessor

	#Region "Private data members for supporting the shadowing of private members of the original class."
    
    ''' <summary>
    ''' Underlying type to represent the original private class Lorvonia.TTSessionLibrary.TTEvents.TestStartedEvent for running private accessors and fields actions.
    ''' </summary>
    Protected Shared m_privateType As PrivateType
    
	    #End Region
    
    #Region "Constructor(s)"
    
    ''' <summary>
    ''' Shadow constructor to initialize shadowing.For internal usage. Do not use directly in your code.
    ''' </summary>
    ''' <param name="o">Private object to be shadowed.</param>
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub
    
    #End Region
    
    #Region "Shadowing type initializer(s)"
    
    ''' <summary>
    ''' Initializes static members of the class.
    ''' </summary>
    Shared Sub New()
        
            ' A failure to resolve TestStartedEvent surfaces through TypeInitializationException
            ' on first use.
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.TestStartedEvent")
    End Sub
    #End Region
    
    #Region "Properties for accessing private fields and properties."
    
    ''' <summary>
    ''' Gets the underlying type for running private actions.
    ''' </summary>
    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    #End Region
    
    #Region "Shadow attachment"
    
    ''' <summary>
    ''' Creates a shadow for an instance of the original class.
    ''' </summary>
    ''' <param name="o">Instance to be shadowed.</param>
    Public Shared Function AttachShadow(ByVal o As Object) As TestStartedEvent_Accessor
        ' This is bound to TestStartedEvent, so o should be an instance of that class.
        Return New TestStartedEvent_Accessor(New PrivateObject(o, m_privateType))
    End Function
    
    #End Region
    
    #Region "Properties for shadowing private fields and properties."
    
    ''' <summary>
    ''' Shadows the private filed _testName of the Lorvonia.TTSessionLibrary.TTEvents.TestStartedEvent class
    ''' </summary>
    <ShadowingAttribute("_testName")>  _
    Public Property _testName() As String
        Set
            Me.m_privateObject.SetField("_testName", value)
        End Set
        Get
            ' An unset _testName reads back as Nothing rather than throwing.
            Return CType(Me.m_privateObject.GetField("_testName"),String)
        End Get
    End Property
    
    #End Region
    
    #Region "Methods for shadowing private methods."
    
    ''' <summary>
    ''' Shadows the private method GetDescription of the Lorvonia.TTSessionLibrary.TTEvents.TestStartedEvent class
    ''' </summary>
    <ShadowingAttribute("GetDescription@0")>  _
    Public Overrides Function GetDescription() As String
        Dim argumentTypes(-1) As Type
        
        Dim arguments(-1) As Object
        
        Return CType(Me.m_privateObject.Invoke("GetDescription", argumentTypes, arguments),String)
    End Function
    
    ''' <summary>
    ''' Shadows the private method Save of the Lorvonia.TTSessionLibrary.TTEvents.TestStartedEvent class
    ''' </summary>
    <ShadowingAttribute("Save@1")>  _
    Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter)
        Dim argumentTypes(0) As Type
        ' The lookup must use the by-ref type to match Save's ByRef parameter.
        argumentTypes(0) = BaseShadow.MakeByRefType(GetType(System.Xml.XmlWriter))
        
        Dim arguments(0) As Object
        arguments(0) = xWriter
        Me.m_privateObject.Invoke("Save", argumentTypes, arguments)
        xWriter = CType(arguments(0),System.Xml.XmlWriter)
    End Sub
    
    #End Region
    
End Class

'''<summary>
'''Shadows class Lorvonia.TTSessionLibrary.TTEvents.UnknownSessionEvent.
'''This class is intended to be used for unit testing only,
'''and should not be used in production code.
'''</summary>
<ShadowingAttribute("Lorvonia.TTSessionLibrary.TTEvents.UnknownSessionEvent")> _
Public Class UnknownSessionEvent_Accessor
    Inherits Lorvonia.TTSessionLibrary.TTEvents.TTSessionEvent_Accessor

	#Region "Private data members for supporting the shadowing of private members of the original class."
    
    ''' <summary>
    ''' Underlying type to represent the original private class Lorvonia.TTSessionLibrary.TTEvents.UnknownSessionEvent for running private accessors and fields actions.
    ''' </summary>
    Protected Shared m_privateType As PrivateType
    
	    #End Region
    
    #Region "Constructor(s)"
    
    ''' <summary>
    ''' Shadow constructor to initialize shadowing.For internal usage. Do not use directly in your code.
    ''' </summary>
    ''' <param name="o">Private object to be shadowed.</param>
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub
    
    #End Region
    
    #Region "Shadowing type initializer(s)"
    
    ''' <summary>
    ''' Initializes static members of the class.
    ''' </summary>
    Shared Sub New()
        
            ' A failure to resolve UnknownSessionEvent surfaces through
            ' TypeInitializationException on first use.
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.UnknownSessionEvent")
    End Sub
    #End Region
    
    #Region "Properties for accessing private fields and properties."
    
    ''' <summary>
    ''' Gets the underlying type for running private actions.
    ''' </summary>
    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    #End Region
    
    #Region "Shadow attachment"
    
    ''' <summary>
    ''' Creates a shadow for an instance of the original class.
    ''' </summary>
    ''' <param name="o">Instance to be shadowed.</param>
    Public Shared Function AttachShadow(ByVal o As Object) As UnknownSessionEvent_Accessor
        ' This is bound to UnknownSessionEvent, so o should be an instance of that class.
        Return New UnknownSessionEvent_Accessor(New PrivateObject(o, m_privateType))
    End Function
    
    #End Region
    
    #Region "Properties for shadowing private fields and properties."
    
    ''' <summary>
    ''' Shadows the private filed _parameterList of the Lorvonia.TTSessionLibrary.TTEvents.UnknownSessionEvent class
    ''' </summary>
    <ShadowingAttribute("_parameterList")>  _
    Public Property _parameterList() As System.Collections.Generic.List(Of String)
        Set
            ' Nothing is stored as given, because no check is made here.
            Me.m_privateObject.SetField("_parameterList", value)
        End Set
        Get
            ' CType of Nothing to a List gives Nothing, so callers must allow for an unset list.
            Return CType(Me.m_privateObject.GetField("_parameterList"),System.Collections.Generic.List(Of String))
        End Get
    End Property
    
    #End Region
    
    #Region "Methods for shadowing private methods."
    
    ''' <summary>
    ''' Shadows the private method GetDescription of the Lorvonia.TTSessionLibrary.TTEvents.UnknownSessionEvent class
    ''' </summary>
    <ShadowingAttribute("GetDescription@0")>  _
    Public Overrides Function GetDescription() As String
        ' This is an empty array, so the zero-parameter GetDescription is matched.
        Dim argumentTypes(-1) As Type
        
        Dim arguments(-1) As Object
        
        Return CType(Me.m_privateObject.Invoke("GetDescription", argumentTypes, arguments),String)
    End Function
    
    ''' <summary>
    ''' Shadows the private method Save of the Lorvonia.TTSessionLibrary.TTEvents.UnknownSessionEvent class
    ''' </summary>
    <ShadowingAttribute("Save@1")>  _
    Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter)
        Dim argumentTypes(0) As Type
        ' The by-ref type is needed to match Save's ByRef parameter.
        argumentTypes(0) = BaseShadow.MakeByRefType(GetType(System.Xml.XmlWriter))
        
        Dim arguments(0) As Object
        arguments(0) = xWriter
        Me.m_privateObject.Invoke("Save", argumentTypes, arguments)
        ' This copies the writer back so that the caller sees any replacement made inside Save.
        xWriter = CType(arguments(0),System.Xml.XmlWriter)
    End Sub
    
    #End Region
    
End Class
End Namespace
