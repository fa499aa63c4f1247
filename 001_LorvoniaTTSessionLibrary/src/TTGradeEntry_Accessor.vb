' Gives unit tests reflective access to the TTGradeEntry class and its nested
' GradeChangedEventHandler delegate. It covers scoring, participation, override and licence
' members, device identity properties, XML Load and Save, and the private fields behind them.
' AttachShadow pairs a real instance with the shared PrivateType built in the static constructor.
' Every member then forwards to that instance through the PrivateObject kept by BaseShadow, naming
' the target by string and, for methods, by an explicit parameter-type list. The field properties
' read and write storage directly, so a test can set up state before reading computed members such
' as Score or Total.
Imports System
Imports Microsoft.VisualStudio.TestTools.UnitTesting

<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTGradeEntry")>  _
Public Class TTGradeEntry_Accessor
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
		' Resolves TTGradeEntry by assembly display name and full type name; this string has to
		' match the assembly that the tests load.
		m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTGradeEntry")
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
	
	Public Shared Shadows Function AttachShadow(ByVal o As Object) As Global.Lorvonia.TTSessionLibrary.TTGradeEntry_Accessor
		' Binds member lookups on the new PrivateObject to the TTGradeEntry definition held in the
		' shared PrivateType.
		Dim res As New Global.Lorvonia.TTSessionLibrary.TTGradeEntry_Accessor(New PrivateObject(o, m_privateType))
		Return res
	End Function
	
	#End Region
	
	#Region "Methods"
	
	''' <summary>
	''' The ShadowingAttribute text names the member and, after @, its parameter count. The getter
	''' and setter each carry their own entry, so the count is 0 for get_AssignedDevice and 1 for
	''' set_AssignedDevice.
	''' </summary>
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AssignedDevice")>  _
	Public Property AssignedDevice() As String
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_AssignedDevice@0")>  _
		Get
			Dim args() As Object
			Dim paramTypes() As System.Type
			paramTypes = New System.Type(-1) {}
			args = New Object(-1) {}
			Dim result As Object
			result = Me.m_privateObject.Invoke("get_AssignedDevice", paramTypes, args)
			Return CType(result,String)
		End Get
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_AssignedDevice@1")>  _
		Set
			' A setter passes a single argument, the new value, with its declared String type, so
			' Invoke binds to set_AssignedDevice(String).
			Dim args(0) As Object
			Dim paramTypes(0) As System.Type
			paramTypes(0) = GetType(String)
			args(0) = value
			Me.m_privateObject.Invoke("set_AssignedDevice", paramTypes, args)
		End Set
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("HasScore")>  _
	Public ReadOnly Property HasScore() As Boolean
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_HasScore@0")>  _
		Get
			Dim args() As Object
			Dim paramTypes() As System.Type
			paramTypes = New System.Type(-1) {}
			args = New Object(-1) {}
			Dim result As Object
			' Each read invokes the getter on the instance again; this accessor caches nothing, so
			' the flag reflects any change made earlier in the test.
			result = Me.m_privateObject.Invoke("get_HasScore", paramTypes, args)
			Return CType(result,Boolean)
		End Get
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ParticipantID")>  _
	Public Property ParticipantID() As String
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ParticipantID@0")>  _
		Get
			Dim args() As Object
			Dim paramTypes() As System.Type
			paramTypes = New System.Type(-1) {}
			args = New Object(-1) {}
			Dim result As Object
			result = Me.m_privateObject.Invoke("get_ParticipantID", paramTypes, args)
			Return CType(result,String)
		End Get
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_ParticipantID@1")>  _
		Set
			Dim args(0) As Object
			Dim paramTypes(0) As System.Type
			paramTypes(0) = GetType(String)
			args(0) = value
			Me.m_privateObject.Invoke("set_ParticipantID", paramTypes, args)
		End Set
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DoShowGrade")>  _
	Public ReadOnly Property DoShowGrade() As Boolean
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_DoShowGrade@0")>  _
		Get
			Dim args() As Object
			Dim paramTypes() As System.Type
			paramTypes = New System.Type(-1) {}
			args = New Object(-1) {}
			Dim result As Object
			result = Me.m_privateObject.Invoke("get_DoShowGrade", paramTypes, args)
			Return CType(result,Boolean)
		End Get
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsLicensedInSession")>  _
	Public ReadOnly Property IsLicensedInSession() As Boolean
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsLicensedInSession@0")>  _
		Get
			Dim args() As Object
			Dim paramTypes() As System.Type
			paramTypes = New System.Type(-1) {}
			args = New Object(-1) {}
			Dim result As Object
			result = Me.m_privateObject.Invoke("get_IsLicensedInSession", paramTypes, args)
			Return CType(result,Boolean)
		End Get
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SetParticipantLicense@1")>  _
	Public Sub SetParticipantLicense(ByVal value As Boolean)
		Dim args(0) As Object
		Dim paramTypes(0) As System.Type
		paramTypes(0) = GetType(Boolean)
		args(0) = value
		' SetParticipantLicense is an ordinary method rather than a property setter, so it is
		' invoked by its own name with one Boolean parameter type.
		Me.m_privateObject.Invoke("SetParticipantLicense", paramTypes, args)
	End Sub
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("UseInstructorLicense")>  _
	Public Property UseInstructorLicense() As Boolean
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_UseInstructorLicense@0")>  _
		Get
			Dim args() As Object
			Dim paramTypes() As System.Type
			paramTypes = New System.Type(-1) {}
			args = New Object(-1) {}
			Dim result As Object
			' The read side of UseInstructorLicense goes through get_UseInstructorLicense. The
			' _isInstructorLicensed field further down gives direct access to stored licence state
			' without either accessor.
			result = Me.m_privateObject.Invoke("get_UseInstructorLicense", paramTypes, args)
			Return CType(result,Boolean)
		End Get
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_UseInstructorLicense@1")>  _
		Set
			Dim args(0) As Object
			Dim paramTypes(0) As System.Type
			paramTypes(0) = GetType(Boolean)
			args(0) = value
			Me.m_privateObject.Invoke("set_UseInstructorLicense", paramTypes, args)
		End Set
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ResponseCount")>  _
	Public ReadOnly Property ResponseCount() As Integer
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ResponseCount@0")>  _
		Get
			Dim args() As Object
			Dim paramTypes() As System.Type
			paramTypes = New System.Type(-1) {}
			args = New Object(-1) {}
			Dim result As Object
			result = Me.m_privateObject.Invoke("get_ResponseCount", paramTypes, args)
			' The getter's result is converted to Integer, whereas the _responseCount field is
			' read and written as Double, so a test comparing the two needs a conversion on one
			' side.
			Return CType(result,Integer)
		End Get
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsOverriden")>  _
	Public ReadOnly Property IsOverriden() As Boolean
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsOverriden@0")>  _
		Get
			Dim args() As Object
			Dim paramTypes() As System.Type
			paramTypes = New System.Type(-1) {}
			args = New Object(-1) {}
			Dim result As Object
			result = Me.m_privateObject.Invoke("get_IsOverriden", paramTypes, args)
			Return CType(result,Boolean)
		End Get
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsParticipationOverriden")>  _
	Public ReadOnly Property IsParticipationOverriden() As Boolean
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsParticipationOverriden@0")>  _
		Get
			Dim args() As Object
			Dim paramTypes() As System.Type
			paramTypes = New System.Type(-1) {}
			args = New Object(-1) {}
			Dim result As Object
			result = Me.m_privateObject.Invoke("get_IsParticipationOverriden", paramTypes, args)
			Return CType(result,Boolean)
		End Get
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("UnsetOverrideParticipationPoints@0")>  _
	Public Sub UnsetOverrideParticipationPoints()
		Dim args() As Object
		Dim paramTypes() As System.Type
		paramTypes = New System.Type(-1) {}
		args = New Object(-1) {}
		' Empty type and argument arrays select the parameterless
		' UnsetOverrideParticipationPoints.
		Me.m_privateObject.Invoke("UnsetOverrideParticipationPoints", paramTypes, args)
	End Sub
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("OverrideParticipationPoints@1")>  _
	Public Sub OverrideParticipationPoints(ByVal dValue As Double)
		Dim args(0) As Object
		Dim paramTypes(0) As System.Type
		paramTypes(0) = GetType(Double)
		args(0) = dValue
		' paramTypes(0) must be Double to match OverrideParticipationPoints(Double). An Integer a
		' test passes, such as 5, is widened by VB to 5.0 before it is boxed into args.
		Me.m_privateObject.Invoke("OverrideParticipationPoints", paramTypes, args)
	End Sub
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("UploadedScore")>  _
	Public Property UploadedScore() As Global.System.Nullable(Of Double)
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_UploadedScore@0")>  _
		Get
			Dim args() As Object
			Dim paramTypes() As System.Type
			paramTypes = New System.Type(-1) {}
			args = New Object(-1) {}
			Dim result As Object
			result = Me.m_privateObject.Invoke("get_UploadedScore", paramTypes, args)
			' A Nullable(Of Double) with no value boxes to Nothing, and CType(Nothing, Nullable(Of
			' Double)) gives back an empty value, so a missing uploaded score survives the round
			' trip. A present score of 7.5 comes back as 7.5.
			Return CType(result,Global.System.Nullable(Of Double))
		End Get
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_UploadedScore@1")>  _
		Set
			Dim args(0) As Object
			Dim paramTypes(0) As System.Type
			' Declaring the parameter as Nullable(Of Double) rather than Double keeps the binding
			' valid even when value is empty and args(0) holds Nothing.
			paramTypes(0) = GetType(Global.System.Nullable(Of Double))
			args(0) = value
			Me.m_privateObject.Invoke("set_UploadedScore", paramTypes, args)
		End Set
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("NeedsUploaded")>  _
	Public ReadOnly Property NeedsUploaded() As Boolean
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_NeedsUploaded@0")>  _
		Get
			Dim args() As Object
			Dim paramTypes() As System.Type
			paramTypes = New System.Type(-1) {}
			args = New Object(-1) {}
			Dim result As Object
			result = Me.m_privateObject.Invoke("get_NeedsUploaded", paramTypes, args)
			Return CType(result,Boolean)
		End Get
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RaiseGradeChangedEvent@0")>  _
	Public Sub RaiseGradeChangedEvent()
		Dim args() As Object
		Dim paramTypes() As System.Type
		paramTypes = New System.Type(-1) {}
		args = New Object(-1) {}
		' Invokes the instance's own RaiseGradeChangedEvent with no arguments, so any handler
		' attached to the real object sees the call as coming from that object.
		Me.m_privateObject.Invoke("RaiseGradeChangedEvent", paramTypes, args)
	End Sub
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CalculatedParticipationPoints")>  _
	Public ReadOnly Property CalculatedParticipationPoints() As Double
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_CalculatedParticipationPoints@0")>  _
		Get
			Dim args() As Object
			Dim paramTypes() As System.Type
			paramTypes = New System.Type(-1) {}
			args = New Object(-1) {}
			Dim result As Object
			' Like the other computed getters, this asks the instance afresh on each call, so
			' reading it after changing fields through this accessor shows the instance's own
			' result for that state.
			result = Me.m_privateObject.Invoke("get_CalculatedParticipationPoints", paramTypes, args)
			Return CType(result,Double)
		End Get
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ParticipationPoints")>  _
	Public ReadOnly Property ParticipationPoints() As Double
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ParticipationPoints@0")>  _
		Get
			Dim args() As Object
			Dim paramTypes() As System.Type
			paramTypes = New System.Type(-1) {}
			args = New Object(-1) {}
			Dim result As Object
			result = Me.m_privateObject.Invoke("get_ParticipationPoints", paramTypes, args)
			Return CType(result,Double)
		End Get
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Score")>  _
	Public ReadOnly Property Score() As Double
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Score@0")>  _
		Get
			Dim args() As Object
			Dim paramTypes() As System.Type
			paramTypes = New System.Type(-1) {}
			args = New Object(-1) {}
			Dim result As Object
			result = Me.m_privateObject.Invoke("get_Score", paramTypes, args)
			Return CType(result,Double)
		End Get
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CalculatedScore")>  _
	Public ReadOnly Property CalculatedScore() As Double
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_CalculatedScore@0")>  _
		Get
			Dim args() As Object
			Dim paramTypes() As System.Type
			paramTypes = New System.Type(-1) {}
			args = New Object(-1) {}
			Dim result As Object
			result = Me.m_privateObject.Invoke("get_CalculatedScore", paramTypes, args)
			Return CType(result,Double)
		End Get
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("UnsetPointOverride@0")>  _
	Public Sub UnsetPointOverride()
		Dim args() As Object
		Dim paramTypes() As System.Type
		paramTypes = New System.Type(-1) {}
		args = New Object(-1) {}
		' UnsetPointOverride and SetPointOverride below are paired by name; each forwards straight
		' to the instance, and the effect on Score and Total is decided inside TTGradeEntry.
		Me.m_privateObject.Invoke("UnsetPointOverride", paramTypes, args)
	End Sub
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SetPointOverride@1")>  _
	Public Sub SetPointOverride(ByVal dPoints As Double)
		Dim args(0) As Object
		Dim paramTypes(0) As System.Type
		paramTypes(0) = GetType(Double)
		args(0) = dPoints
		' dPoints is boxed as a Double and matched against SetPointOverride(Double); an Integer
		' argument is widened before this point.
		Me.m_privateObject.Invoke("SetPointOverride", paramTypes, args)
	End Sub
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Total")>  _
	Public ReadOnly Property Total() As Double
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Total@0")>  _
		Get
			Dim args() As Object
			Dim paramTypes() As System.Type
			paramTypes = New System.Type(-1) {}
			args = New Object(-1) {}
			Dim result As Object
			result = Me.m_privateObject.Invoke("get_Total", paramTypes, args)
			Return CType(result,Double)
		End Get
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Parent")>  _
	Public ReadOnly Property Parent() As Global.Lorvonia.TTSessionLibrary.TTSessionMetaData
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Parent@0")>  _
		Get
			Dim args() As Object
			Dim paramTypes() As System.Type
			paramTypes = New System.Type(-1) {}
			args = New Object(-1) {}
			Dim result As Object
			result = Me.m_privateObject.Invoke("get_Parent", paramTypes, args)
			' The result is converted to the real TTSessionMetaData type, not to a shadow, so the
			' caller gets the parent object itself.
			Return CType(result,TTSessionMetaData)
		End Get
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Load@1")>  _
	Public Sub Load(ByVal oPart As TTParticipant)
		' Two Load overloads share the attribute text Load@1 because each takes one parameter.
		' Only the parameter-type array tells them apart: TTParticipant here and XmlReader in the
		' version below.
		Dim args(0) As Object
		Dim paramTypes(0) As System.Type
		paramTypes(0) = GetType(TTParticipant)
		args(0) = oPart
		Me.m_privateObject.Invoke("Load", paramTypes, args)
	End Sub
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@1")>  _
	Public Sub Save(ByRef xWriter As Global.System.Xml.XmlWriter)
		Dim args(0) As Object
		Dim paramTypes(0) As System.Type
		' MakeByRefType builds the XmlWriter-by-reference type, so reflection binds to a Save
		' whose parameter is declared ByRef. Passing the plain XmlWriter type would not match that
		' signature.
		paramTypes(0) = BaseShadow.MakeByRefType(GetType(Global.System.Xml.XmlWriter))
		args(0) = xWriter
		Me.m_privateObject.Invoke("Save", paramTypes, args)
		' Reflection writes back into args any value the callee assigns to a ByRef parameter.
		' Copying args(0) out afterward is what lets a replacement writer reach the caller's
		' variable.
		xWriter = CType(args(0),Global.System.Xml.XmlWriter)
	End Sub
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Load@1")>  _
	Public Sub Load(ByVal srData As Global.System.Xml.XmlReader)
		Dim args(0) As Object
		Dim paramTypes(0) As System.Type
		' Selects the XmlReader overload of Load; the reader is passed by value, and its position
		' after the call is whatever the shadowed method leaves.
		paramTypes(0) = GetType(Global.System.Xml.XmlReader)
		args(0) = srData
		Me.m_privateObject.Invoke("Load", paramTypes, args)
	End Sub
	
	#End Region
	
	#Region "Fields"
	
	#End Region
	
	#Region "Properties"
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DeviceFirstName")>  _
	Public Property DeviceFirstName() As String
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_DeviceFirstName@0")>  _
		Get
			' DeviceFirstName, DeviceLastName, DeviceUserId and DeviceEmail each forward both get
			' and set with a String value through the instance's accessor methods.
			Dim args() As Object
			Dim paramTypes() As System.Type
			paramTypes = New System.Type(-1) {}
			args = New Object(-1) {}
			Dim result As Object
			result = Me.m_privateObject.Invoke("get_DeviceFirstName", paramTypes, args)
			Return CType(result,String)
		End Get
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_DeviceFirstName@1")>  _
		Set
			Dim args(0) As Object
			Dim paramTypes(0) As System.Type
			paramTypes(0) = GetType(String)
			args(0) = value
			Me.m_privateObject.Invoke("set_DeviceFirstName", paramTypes, args)
		End Set
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DeviceLastName")>  _
	Public Property DeviceLastName() As String
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_DeviceLastName@0")>  _
		Get
			Dim args() As Object
			Dim paramTypes() As System.Type
			paramTypes = New System.Type(-1) {}
			args = New Object(-1) {}
			Dim result As Object
			result = Me.m_privateObject.Invoke("get_DeviceLastName", paramTypes, args)
			Return CType(result,String)
		End Get
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_DeviceLastName@1")>  _
		Set
			Dim args(0) As Object
			Dim paramTypes(0) As System.Type
			paramTypes(0) = GetType(String)
			args(0) = value
			Me.m_privateObject.Invoke("set_DeviceLastName", paramTypes, args)
		End Set
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DeviceUserId")>  _
	Public Property DeviceUserId() As String
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_DeviceUserId@0")>  _
		Get
			Dim args() As Object
			Dim paramTypes() As System.Type
			paramTypes = New System.Type(-1) {}
			args = New Object(-1) {}
			Dim result As Object
			result = Me.m_privateObject.Invoke("get_DeviceUserId", paramTypes, args)
			Return CType(result,String)
		End Get
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_DeviceUserId@1")>  _
		Set
			Dim args(0) As Object
			Dim paramTypes(0) As System.Type
			paramTypes(0) = GetType(String)
			args(0) = value
			Me.m_privateObject.Invoke("set_DeviceUserId", paramTypes, args)
		End Set
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DeviceEmail")>  _
	Public Property DeviceEmail() As String
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_DeviceEmail@0")>  _
		Get
			Dim args() As Object
			Dim paramTypes() As System.Type
			paramTypes = New System.Type(-1) {}
			args = New Object(-1) {}
			Dim result As Object
			result = Me.m_privateObject.Invoke("get_DeviceEmail", paramTypes, args)
			Return CType(result,String)
		End Get
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_DeviceEmail@1")>  _
		Set
			Dim args(0) As Object
			Dim paramTypes(0) As System.Type
			paramTypes(0) = GetType(String)
			args(0) = value
			Me.m_privateObject.Invoke("set_DeviceEmail", paramTypes, args)
		End Set
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_parent")>  _
	Public Property _parent() As TTSessionMetaData
		Get
			' Reads the _parent field itself, whereas Parent goes through get_Parent. The setter
			' lets a test attach the entry to a metadata object without going through Load.
			Return CType(Me.m_privateObject.GetField("_parent"),TTSessionMetaData)
		End Get
		Set
			Me.m_privateObject.SetField("_parent", value)
		End Set
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_participantID")>  _
	Public Property _participantID() As String
		Get
			' The field accessors below read and write storage with GetField and SetField. Nothing
			' in this accessor validates the value or runs the instance's own setters.
			Return CType(Me.m_privateObject.GetField("_participantID"),String)
		End Get
		Set
			Me.m_privateObject.SetField("_participantID", value)
		End Set
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_calculatedScore")>  _
	Public Property _calculatedScore() As Double
		Get
			' Reads the stored calculated score as Double; setting it lets a test fix this input
			' before reading CalculatedScore, Score or Total.
			Return CType(Me.m_privateObject.GetField("_calculatedScore"),Double)
		End Get
		Set
			Me.m_privateObject.SetField("_calculatedScore", value)
		End Set
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_overriden")>  _
	Public Property _overriden() As Boolean
		Get
			' _overriden and _overridenScore expose the stored point-override state, so a test can
			' check it after SetPointOverride or UnsetPointOverride, or set it directly.
			Return CType(Me.m_privateObject.GetField("_overriden"),Boolean)
		End Get
		Set
			Me.m_privateObject.SetField("_overriden", value)
		End Set
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_overridenScore")>  _
	Public Property _overridenScore() As Double
		Get
			Return CType(Me.m_privateObject.GetField("_overridenScore"),Double)
		End Get
		Set
			Me.m_privateObject.SetField("_overridenScore", value)
		End Set
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_responseCount")>  _
	Public Property _responseCount() As Double
		Get
			Return CType(Me.m_privateObject.GetField("_responseCount"),Double)
		End Get
		Set
			' value is boxed as a Double before SetField, so the field has to be declared Double
			' for the assignment to be accepted by reflection.
			Me.m_privateObject.SetField("_responseCount", value)
		End Set
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_participation")>  _
	Public Property _participation() As Double
		Get
			Return CType(Me.m_privateObject.GetField("_participation"),Double)
		End Get
		Set
			Me.m_privateObject.SetField("_participation", value)
		End Set
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_participationOverriden")>  _
	Public Property _participationOverriden() As Boolean
		Get
			' _participation and _participationOverriden hold the participation state that
			' OverrideParticipationPoints and UnsetOverrideParticipationPoints are invoked to
			' change, readable here without the computed getters.
			Return CType(Me.m_privateObject.GetField("_participationOverriden"),Boolean)
		End Get
		Set
			Me.m_privateObject.SetField("_participationOverriden", value)
		End Set
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_assignedDevice")>  _
	Public Property _assignedDevice() As String
		Get
			Return CType(Me.m_privateObject.GetField("_assignedDevice"),String)
		End Get
		Set
			Me.m_privateObject.SetField("_assignedDevice", value)
		End Set
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_uploadedScore")>  _
	Public WriteOnly Property _uploadedScore() As Global.System.Nullable(Of Double)
		Set
			' This field has only a setter here, so a test reads it back through UploadedScore. An
			' empty Nullable is stored as Nothing, leaving the field without a value.
			Me.m_privateObject.SetField("_uploadedScore", value)
		End Set
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_isParticipantLicensed")>  _
	Public Property _isParticipantLicensed() As Boolean
		Get
			' _isParticipantLicensed and _isInstructorLicensed expose licence flags directly,
			' independent of SetParticipantLicense and UseInstructorLicense.
			Return CType(Me.m_privateObject.GetField("_isParticipantLicensed"),Boolean)
		End Get
		Set
			Me.m_privateObject.SetField("_isParticipantLicensed", value)
		End Set
	End Property
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_isInstructorLicensed")>  _
	Public Property _isInstructorLicensed() As Boolean
		Get
			Return CType(Me.m_privateObject.GetField("_isInstructorLicensed"),Boolean)
		End Get
		Set
			Me.m_privateObject.SetField("_isInstructorLicensed", value)
		End Set
	End Property
	
	#End Region
	
	#Region "Shadow Classes"
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTGradeEntry+GradeChangedEventHandler")>  _
	Public Class GradeChangedEventHandler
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
			' The + in the type name is how reflection writes a type nested inside TTGradeEntry.
			m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTGradeEntry+GradeChangedEventHandler")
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
		
		Public Shared Shadows Function AttachShadow(ByVal o As Object) As Global.Lorvonia.TTSessionLibrary.TTGradeEntry_Accessor.GradeChangedEventHandler
			' Wraps a real GradeChangedEventHandler delegate so that its Invoke, BeginInvoke and
			' EndInvoke can be called through the same PrivateObject forwarding.
			Dim res As New Global.Lorvonia.TTSessionLibrary.TTGradeEntry_Accessor.GradeChangedEventHandler(New PrivateObject(o, m_privateType))
			Return res
		End Function
		
		#End Region
		
		#Region "Methods"
		
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BeginInvoke@4")>  _
		Public Overridable Function BeginInvoke(ByVal sessionId As Global.System.Guid, ByVal gradeEntry As TTGradeEntry, ByVal DelegateCallback As Global.System.AsyncCallback, ByVal DelegateAsyncState As Object) As Global.System.IAsyncResult
			' Four slots are filled because BeginInvoke takes the delegate's two arguments, the
			' session Guid and the grade entry, plus the callback and state object added by the
			' asynchronous delegate pattern.
			Dim args(3) As Object
			Dim paramTypes(3) As System.Type
			paramTypes(0) = GetType(Global.System.Guid)
			args(0) = sessionId
			paramTypes(1) = GetType(TTGradeEntry)
			args(1) = gradeEntry
			paramTypes(2) = GetType(Global.System.AsyncCallback)
			args(2) = DelegateCallback
			paramTypes(3) = GetType(Object)
			' The state is typed Object, so a shadow passed here is replaced by its Target before
			' the call; without this the real code would receive the accessor wrapper. Nothing is
			' passed through unchanged.
			If DelegateAsyncState IsNot Nothing Then
				Dim temp3 As Object = DelegateAsyncState
				Dim temp3Shadow As Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow = TryCast(temp3,Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)
				If TypeOf temp3 Is Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow Then
					temp3 = temp3Shadow.Target
				End If
				args(3) = temp3
			Else
				args(3) = DelegateAsyncState
			End If
			Dim result As Object
			' The IAsyncResult returned here is what EndInvoke needs to complete the asynchronous
			' call.
			result = Me.m_privateObject.Invoke("BeginInvoke", paramTypes, args)
			Return CType(result,Global.System.IAsyncResult)
		End Function
		
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EndInvoke@1")>  _
		Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As Global.System.IAsyncResult)
			Dim args(0) As Object
			Dim paramTypes(0) As System.Type
			paramTypes(0) = GetType(Global.System.IAsyncResult)
			args(0) = DelegateAsyncResult
			' EndInvoke has no return value because the delegate returns nothing; it is called
			' only to finish a call started by BeginInvoke.
			Me.m_privateObject.Invoke("EndInvoke", paramTypes, args)
		End Sub
		
		<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Invoke@2")>  _
		Public Overridable Sub Invoke(ByVal sessionId As Global.System.Guid, ByVal gradeEntry As TTGradeEntry)
			Dim args(1) As Object
			Dim paramTypes(1) As System.Type
			paramTypes(0) = GetType(Global.System.Guid)
			args(0) = sessionId
			paramTypes(1) = GetType(TTGradeEntry)
			args(1) = gradeEntry
			' Invoke calls the delegate synchronously with the session Guid and grade entry,
			' running each method attached to it in turn.
			Me.m_privateObject.Invoke("Invoke", paramTypes, args)
		End Sub
		
		#End Region
		
		#Region "Fields"
		
		#End Region
		
		#Region "Properties"
		
		#End Region
		
	End Class
	
	#End Region
	
End Class
