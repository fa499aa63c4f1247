' Exposes the non-public members of the ResponseHistory class to unit tests through reflection. A
' test can add a response entry, read the last entry, the history sequence and the device
' identifier, and read or replace the backing fields directly. The shared PrivateType is built
' once in the static constructor, and AttachShadow pairs it with a real instance. Every member
' then forwards through the PrivateObject held by the BaseShadow base, naming the target member by
' string, so renaming or re-typing a member of ResponseHistory is only caught when a test runs.
Imports System
Imports Microsoft.VisualStudio.TestTools.UnitTesting

<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.ResponseHistory")>  _
Public Class ResponseHistory_Accessor
	Inherits Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
	
	
	#Region "Static Constructor and Fields"
	
	'''<summary>
	'''A PrivateType instance used for access to static members of the shadow class.
	'''</summary>
	Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
	
	'''<summary>
	'''A static constructor to initialize the PrivateType instance.
	'''</summary>
	Shared Sub New()
		' The type is found by assembly display name plus full type name, so this string has to
		' stay in step with the target assembly's identity and namespace.
		m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.ResponseHistory")
	End Sub
	
	#End Region
	
	#Region "Constructors"
	
	Public Sub New(ByVal o As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
		MyBase.New(o)
	End Sub
	
	Public Shared ReadOnly Property ShadowedType() As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
		Get
			Return m_privateType
		End Get
	End Property
	
	Public Shared Shadows Function AttachShadow(ByVal o As Object) As Global.Lorvonia.TTSessionLibrary.ResponseHistory_Accessor
		' Pairs the given object with the shared PrivateType, so lookups use the ResponseHistory
		' definition; the object passed in should be an instance of that type.
		Dim res As New Global.Lorvonia.TTSessionLibrary.ResponseHistory_Accessor(New PrivateObject(o, m_privateType))
		Return res
	End Function
	
	#End Region
	
	#Region "Methods"
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddResponseEntry@2")>  _
	Public Sub AddResponseEntry(ByVal response As String, ByVal timeStamp As Date)
		' The two arrays run in parallel: paramTypes(i) describes args(i), and the type list
		' (String, then Date) picks which AddResponseEntry signature is called.
		Dim args(1) As Object
		Dim paramTypes(1) As System.Type
		paramTypes(0) = GetType(String)
		args(0) = response
		paramTypes(1) = GetType(Date)
		args(1) = timeStamp
		Me.m_privateObject.Invoke("AddResponseEntry", paramTypes, args)
	End Sub
	
	#End Region
	
	#Region "Fields"
	
	#End Region
	
	#Region "Properties"
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Last")>  _
	Public ReadOnly Property Last() As Global.Lorvonia.TTSessionLibrary.ResponseEntry
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Last@0")>  _
		Get
			Dim args() As Object
			Dim paramTypes() As System.Type
			' An upper bound of -1 creates an empty array, which tells Invoke to bind to the
			' parameterless getter.
			paramTypes = New System.Type(-1) {}
			args = New Object(-1) {}
			Dim result As Object
			' Properties are reached through their accessor method name, get_Last, and not as
			' properties, which is why the getter is invoked like a method.
			result = Me.m_privateObject.Invoke("get_Last", paramTypes, args)
			Return CType(result,Global.Lorvonia.TTSessionLibrary.ResponseEntry)
		End Get
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ResponseHistory")>  _
	Public ReadOnly Property ResponseHistory() As Global.System.Collections.Generic.IEnumerable(Of Global.Lorvonia.TTSessionLibrary.ResponseEntry)
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ResponseHistory@0")>  _
		Get
			Dim args() As Object
			Dim paramTypes() As System.Type
			paramTypes = New System.Type(-1) {}
			args = New Object(-1) {}
			Dim result As Object
			result = Me.m_privateObject.Invoke("get_ResponseHistory", paramTypes, args)
			Return CType(result,Global.System.Collections.Generic.IEnumerable(Of Global.Lorvonia.TTSessionLibrary.ResponseEntry))
		End Get
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DeviceID")>  _
	Public ReadOnly Property DeviceID() As String
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_DeviceID@0")>  _
		Get
			Dim args() As Object
			Dim paramTypes() As System.Type
			paramTypes = New System.Type(-1) {}
			args = New Object(-1) {}
			Dim result As Object
			result = Me.m_privateObject.Invoke("get_DeviceID", paramTypes, args)
			Return CType(result,String)
		End Get
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_deviceID")>  _
	Public Property _deviceID() As String
		Get
			' Reads the private field directly, so any logic in the DeviceID getter is bypassed.
			Return CType(Me.m_privateObject.GetField("_deviceID"),String)
		End Get
		Set
			Me.m_privateObject.SetField("_deviceID", value)
		End Set
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_responseHistory")>  _
	Public Property _responseHistory() As Global.System.Collections.Generic.List(Of Global.Lorvonia.TTSessionLibrary.ResponseEntry)
		Get
			Dim ret As Object = Me.m_privateObject.GetField("_responseHistory")
			Dim shadowType As System.Type = GetType(Global.System.Collections.Generic.List(Of Global.Lorvonia.TTSessionLibrary.ResponseEntry))
			' Wraps the value in a shadow only when the declared type derives from BaseShadow.
			' List(Of ResponseEntry) does not, so the field's own list object comes back, and a
			' test that adds to it acts on the instance's history.
			If shadowType.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
				Dim attachShadow As System.Reflection.MethodInfo = shadowType.GetMethod("AttachShadow")
				Dim args() As Object = New Object() {ret}
				ret = attachShadow.Invoke(Nothing, args)
			End If
			Return CType(ret,Global.System.Collections.Generic.List(Of Global.Lorvonia.TTSessionLibrary.ResponseEntry))
		End Get
		Set
			' Replaces the backing list reference, letting a test seed the history before reading
			' Last or ResponseHistory.
			Me.m_privateObject.SetField("_responseHistory", value)
		End Set
	End Property
	
	#End Region
	
End Class
