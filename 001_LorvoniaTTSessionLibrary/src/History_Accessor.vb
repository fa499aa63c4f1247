' Gives test code reflective access to the nonpublic members of the library's History type and of
' its nested EventType, HistoryEvent and EventParameter types. Each shadow class resolves one
' shared PrivateType in its shared constructor. Each instance wraps a PrivateObject that every
' member reaches by member name: methods through Invoke with an explicit parameter-type array,
' fields through GetField and SetField, and static fields through GetStaticField. Results come
' back as the real library types, so a HistoryEvent returned by Add must be passed to
' HistoryEvent.AttachShadow before its nonpublic fields can be read.
Imports Microsoft.VisualStudio.TestTools.UnitTesting
Imports Newtonsoft.Json.Linq


''' <summary>
''' The Shadowing strings throughout must match the real type and member names exactly. Lookups
''' happen by name at run time, so a rename in the library surfaces only when the affected member is
''' used, not when this class compiles.
''' </summary>
<Microsoft.VisualStudio.TestTools.UnitTesting.Shadowing("Lorvonia.TTSessionLibrary.History")> _
Public Class History_Accessor
	Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow

#Region "Class Constructor"

	''' <summary>
	''' Runs once, before the first use of this class. It resolves the real type from an assembly
	''' display name and a full type name, so an assembly with that identity must be loadable in the
	''' test run.
	''' </summary>
	Shared Sub New()
		m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.History")
	End Sub

#End Region

#Region "Fields"

	''' <summary>
	''' Each nested shadow class declares its own m_privateType rather than inheriting this one,
	''' because each resolves a different real type.
	''' </summary>
	Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

#End Region

#Region "Shadow Constructors"

	''' <summary>
	''' Initializes a shadow type and attaches it to a real object 
	''' so that nonpublic members and static members can be accessed from outside the class in which 
	''' it was originally defined. 
	''' </summary>
	''' <param name="o">The real object that you want to access members on.</param>
	Public Sub New(ByVal o As PrivateObject)
		' BaseShadow keeps o as m_privateObject, and every instance member below reads and writes
		' the real object through it.
		MyBase.New(o)
	End Sub

	''' <summary>
	''' Exposes the resolved real type, for example to reach static members without holding an
	''' instance.
	''' </summary>
	Public Shared ReadOnly Property ShadowedType() As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
		Get
			Return m_privateType
		End Get
	End Property

	Public Overloads Shared Function AttachShadow(ByVal o As Object) As History_Accessor
		' Wraps an existing real History object. Member access through the returned shadow acts on
		' o itself, so changes made in a test show up in the object under test.
		Return New History_Accessor(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
	End Function

#End Region

#Region "Methods"

	<Microsoft.VisualStudio.TestTools.UnitTesting.Shadowing("Add@1")> _
	Public Function Add(ByVal eventType As History.EventType) As History.HistoryEvent
		' The single-element type array selects the overload of Add that takes an EventType. The
		' result is cast to the real HistoryEvent type, not to the shadow, so wrap it with
		' HistoryEvent.AttachShadow to inspect its fields.
		Return CType(m_privateObject.Invoke("Add", New System.Type() {GetType(History.EventType)}, New Object() {eventType}), History.HistoryEvent)
	End Function

#End Region

#Region "Fields"

	<Microsoft.VisualStudio.TestTools.UnitTesting.Shadowing("events")> _
	Public Property events() As System.Collections.Generic.List(Of History.HistoryEvent)
		Get
			' Returns the list held in the real object's events field. Because a List is a
			' reference, adding to or clearing it changes the wrapped History directly.
			Return CType(m_privateObject.GetField("events"), System.Collections.Generic.List(Of History.HistoryEvent))
		End Get
		Set(ByVal value As System.Collections.Generic.List(Of History.HistoryEvent))
			' Replaces the whole list reference inside the real object, which lets a test seed a
			' history with prepared events.
			m_privateObject.SetField("events", value)
		End Set
	End Property

#End Region

	''' <summary>
	''' The "+" in the name is the reflection separator for a nested type. The value__ field and the
	''' static members below are the shape of a .NET enum.
	''' </summary>
	<Microsoft.VisualStudio.TestTools.UnitTesting.Shadowing("Lorvonia.TTSessionLibrary.History+EventType")> _
	Public Class EventType
		Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow

#Region "Class Constructor"

		Shared Sub New()
			m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.History+EventType")
		End Sub

#End Region

#Region "Fields"

		Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

#End Region

#Region "Shadow Constructors"

		''' <summary>
		''' Initializes a shadow type and attaches it to a real object 
		''' so that nonpublic members and static members can be accessed from outside the class in which 
		''' it was originally defined. 
		''' </summary>
		''' <param name="o">The real object that you want to access members on.</param>
		Public Sub New(ByVal o As PrivateObject)
			MyBase.New(o)
		End Sub

		Public Sub New()
			' Creates a fresh instance of the real type by calling its parameterless constructor,
			' since the argument array is Nothing, and wraps that new instance.
			MyBase.New(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(m_privateType.ReferencedType, CType(Nothing, Object())))
		End Sub

		Public Shared ReadOnly Property ShadowedType() As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
			Get
				Return m_privateType
			End Get
		End Property

		Public Overloads Shared Function AttachShadow(ByVal o As Object) As History_Accessor.EventType
			Return New History_Accessor.EventType(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
		End Function

#End Region

#Region "Fields"

		<Microsoft.VisualStudio.TestTools.UnitTesting.Shadowing("value__")> _
		Public Property value__() As Integer
			Get
				' value__ is the integer that backs an enum value. Reading or writing it goes
				' through the wrapped instance, not through any shared state.
				Return CType(m_privateObject.GetField("value__"), Integer)
			End Get
			Set(ByVal value As Integer)
				m_privateObject.SetField("value__", value)
			End Set
		End Property

		<Microsoft.VisualStudio.TestTools.UnitTesting.Shadowing("Unknown")> _
		Public Shared ReadOnly Property Unknown() As History.EventType
			Get
				' Static fields are read from the shared PrivateType, so no instance is needed.
				' Each value is cast back to the real enum type, ready to pass to Add.
				Return CType(m_privateType.GetStaticField("Unknown"), History.EventType)
			End Get
		End Property

		<Microsoft.VisualStudio.TestTools.UnitTesting.Shadowing("CREATED")> _
		Public Shared ReadOnly Property CREATED() As History.EventType
			Get
				Return CType(m_privateType.GetStaticField("CREATED"), History.EventType)
			End Get
		End Property

		<Microsoft.VisualStudio.TestTools.UnitTesting.Shadowing("CONTINUED")> _
		Public Shared ReadOnly Property CONTINUED() As History.EventType
			Get
				Return CType(m_privateType.GetStaticField("CONTINUED"), History.EventType)
			End Get
		End Property

		<Microsoft.VisualStudio.TestTools.UnitTesting.Shadowing("ROSTER_CHANGED")> _
		Public Shared ReadOnly Property ROSTER_CHANGED() As History.EventType
			Get
				Return CType(m_privateType.GetStaticField("ROSTER_CHANGED"), History.EventType)
			End Get
		End Property

		<Microsoft.VisualStudio.TestTools.UnitTesting.Shadowing("OWNER_CHANGED")> _
		Public Shared ReadOnly Property OWNER_CHANGED() As History.EventType
			Get
				Return CType(m_privateType.GetStaticField("OWNER_CHANGED"), History.EventType)
			End Get
		End Property

#End Region

	End Class

	''' <summary>
	''' Shadows the nested type returned by History.Add, giving access to its type, timestamp,
	''' version, parameter list and loose JSON data.
	''' </summary>
	<Microsoft.VisualStudio.TestTools.UnitTesting.Shadowing("Lorvonia.TTSessionLibrary.History+HistoryEvent")> _
	Public Class HistoryEvent
		Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow

#Region "Class Constructor"

		Shared Sub New()
			m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.History+HistoryEvent")
		End Sub

#End Region

#Region "Fields"

		Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

#End Region

#Region "Shadow Constructors"

		''' <summary>
		''' Initializes a shadow type and attaches it to a real object 
		''' so that nonpublic members and static members can be accessed from outside the class in which 
		''' it was originally defined. 
		''' </summary>
		''' <param name="o">The real object that you want to access members on.</param>
		Public Sub New(ByVal o As PrivateObject)
			MyBase.New(o)
		End Sub

		Public Shared ReadOnly Property ShadowedType() As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
			Get
				Return m_privateType
			End Get
		End Property

		Public Overloads Shared Function AttachShadow(ByVal o As Object) As History_Accessor.HistoryEvent
			Return New History_Accessor.HistoryEvent(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
		End Function

#End Region

#Region "Methods"

		<Microsoft.VisualStudio.TestTools.UnitTesting.Shadowing("Add@3")> _
		Public Sub Add(ByVal name As String, ByVal value As String, Optional ByVal internalValue As String = Nothing)
			' The three String entries in the type array select the three-argument overload. When
			' the caller omits internalValue it stays Nothing and is passed to the real method as
			' Nothing.
			m_privateObject.Invoke("Add", New System.Type() {GetType(String), GetType(String), GetType(String)}, New Object() {name, value, internalValue})
		End Sub

#End Region

#Region "Fields"

		<Microsoft.VisualStudio.TestTools.UnitTesting.Shadowing("eventType")> _
		Public Property eventType() As History.EventType
			Get
				' Returns the stored value cast to the real enum type. Setting it changes the
				' event's type in place on the wrapped object.
				Return CType(m_privateObject.GetField("eventType"), History.EventType)
			End Get
			Set(ByVal value As History.EventType)
				m_privateObject.SetField("eventType", value)
			End Set
		End Property

		<Microsoft.VisualStudio.TestTools.UnitTesting.Shadowing("timeStamp")> _
		Public Property timeStamp() As Date
			Get
				' The field value comes back as Object and is unboxed to Date here.
				Return CType(m_privateObject.GetField("timeStamp"), Date)
			End Get
			Set(ByVal value As Date)
				m_privateObject.SetField("timeStamp", value)
			End Set
		End Property

		<Microsoft.VisualStudio.TestTools.UnitTesting.Shadowing("version")> _
		Public Property version() As String
			Get
				Return CType(m_privateObject.GetField("version"), String)
			End Get
			Set(ByVal value As String)
				m_privateObject.SetField("version", value)
			End Set
		End Property

		<Microsoft.VisualStudio.TestTools.UnitTesting.Shadowing("parameters")> _
		Public Property parameters() As System.Collections.Generic.List(Of History.EventParameter)
			Get
				' Returns the event's own parameter list by reference. Entries are real
				' EventParameter objects; wrap each with EventParameter.AttachShadow to read its
				' fields.
				Return CType(m_privateObject.GetField("parameters"), System.Collections.Generic.List(Of History.EventParameter))
			End Get
			Set(ByVal value As System.Collections.Generic.List(Of History.EventParameter))
				m_privateObject.SetField("parameters", value)
			End Set
		End Property

		<Microsoft.VisualStudio.TestTools.UnitTesting.Shadowing("schemalessData")> _
		Public Property schemalessData() As System.Collections.Generic.Dictionary(Of String, JToken)
			Get
				' A string-keyed dictionary of Newtonsoft JToken values attached to the event,
				' which tests can read or replace as a whole.
				Return CType(m_privateObject.GetField("schemalessData"), System.Collections.Generic.Dictionary(Of String, JToken))
			End Get
			Set(ByVal value As System.Collections.Generic.Dictionary(Of String, JToken))
				m_privateObject.SetField("schemalessData", value)
			End Set
		End Property

#End Region

	End Class

	''' <summary>
	''' Shadows a single name and value entry held in a HistoryEvent's parameters list.
	''' </summary>
	<Microsoft.VisualStudio.TestTools.UnitTesting.Shadowing("Lorvonia.TTSessionLibrary.History+EventParameter")> _
	Public Class EventParameter
		Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow

#Region "Class Constructor"

		Shared Sub New()
			m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.History+EventParameter")
		End Sub

#End Region

#Region "Fields"

		Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

#End Region

#Region "Shadow Constructors"

		''' <summary>
		''' Initializes a shadow type and attaches it to a real object 
		''' so that nonpublic members and static members can be accessed from outside the class in which 
		''' it was originally defined. 
		''' </summary>
		''' <param name="o">The real object that you want to access members on.</param>
		Public Sub New(ByVal o As PrivateObject)
			MyBase.New(o)
		End Sub

		Public Shared ReadOnly Property ShadowedType() As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
			Get
				Return m_privateType
			End Get
		End Property

		Public Overloads Shared Function AttachShadow(ByVal o As Object) As History_Accessor.EventParameter
			Return New History_Accessor.EventParameter(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
		End Function

#End Region

#Region "Fields"

		<Microsoft.VisualStudio.TestTools.UnitTesting.Shadowing("name")> _
		Public Property name() As String
			Get
				' Reads the parameter's name field from the wrapped object. The field names in
				' this class are looked up case-sensitively, just as written.
				Return CType(m_privateObject.GetField("name"), String)
			End Get
			Set(ByVal value As String)
				m_privateObject.SetField("name", value)
			End Set
		End Property

		<Microsoft.VisualStudio.TestTools.UnitTesting.Shadowing("internalValue")> _
		Public Property internalValue() As String
			Get
				' Holds the value supplied as the optional third argument of HistoryEvent.Add,
				' which may be Nothing.
				Return CType(m_privateObject.GetField("internalValue"), String)
			End Get
			Set(ByVal value As String)
				m_privateObject.SetField("internalValue", value)
			End Set
		End Property

		<Microsoft.VisualStudio.TestTools.UnitTesting.Shadowing("value")> _
		Public Property value() As String
			Get
				' The property is named value, so inside the setter the parameter called value
				' refers to the argument, not to this property.
				Return CType(m_privateObject.GetField("value"), String)
			End Get
			Set(ByVal value As String)
				m_privateObject.SetField("value", value)
			End Set
		End Property

		<Microsoft.VisualStudio.TestTools.UnitTesting.Shadowing("schemalessData")> _
		Public Property schemalessData() As System.Collections.Generic.Dictionary(Of String, JToken)
			Get
				' Same dictionary type as on HistoryEvent, but this one belongs to the individual
				' parameter.
				Return CType(m_privateObject.GetField("schemalessData"), System.Collections.Generic.Dictionary(Of String, JToken))
			End Get
			Set(ByVal value As System.Collections.Generic.Dictionary(Of String, JToken))
				m_privateObject.SetField("schemalessData", value)
			End Set
		End Property

		<Microsoft.VisualStudio.TestTools.UnitTesting.Shadowing("NEW_VALUE")> _
		Public Shared ReadOnly Property NEW_VALUE() As String
			Get
				' A static string field read through the shared PrivateType, so it is available
				' without an EventParameter instance.
				Return CType(m_privateType.GetStaticField("NEW_VALUE"), String)
			End Get
		End Property

#End Region

	End Class

End Class
