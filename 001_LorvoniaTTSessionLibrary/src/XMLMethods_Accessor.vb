' Lets unit tests call the static helpers of a non-public XML utility type through reflection,
' using a PrivateType that the shared constructor resolves once from an assembly name and a type
' name. Each wrapper packs its arguments into two parallel arrays, one of parameter types and one
' of values. It passes them to InvokeStatic with the member name and casts the returned Object
' back to the declared result. Wrappers with ByRef parameters also read the possibly replaced
' value back out of the value array after the call. The resolved type is the only state shared
' between calls.
Option Strict Off
Option Explicit On

Imports System.Security.Cryptography
Imports System.Xml
Imports System.Globalization.CultureInfo

''' <summary>
''' The shadowing string names the type whose members this class mirrors, and it matches the type
''' name passed to PrivateType in the shared constructor.
''' </summary>
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.XMLMethods")>  _
Public Class XMLMethods_Accessor
	
	Inherits Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
	
	''' <summary>
	''' Holds the resolved target type for every shared wrapper and for AttachShadow; it is assigned
	''' once and only read afterwards.
	''' </summary>
	Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
	
	Shared Sub New()
		' Runs once, before the first use of any shared member, so every wrapper can rely on
		' m_privateType being set. The target is located by assembly display name and
		' namespace-qualified type name, so renaming either breaks every call here at run time
		' rather than at compile time.
		m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.XMLMethods")
	End Sub
	
	''' <summary>
	''' Wraps an existing PrivateObject, which the base class keeps for reaching instance members of
	''' the shadowed type.
	''' </summary>
	Public Sub New(ByVal o As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
		MyBase.New(o)
	End Sub
	
	Public Shared ReadOnly Property ShadowedType() As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
		Get
			Return m_privateType
		End Get
	End Property
	
	''' <summary>
	''' Pairs a live instance with the shared PrivateType, so the instance is treated as the
	''' shadowed type rather than as whatever its runtime type is.
	''' </summary>
	Public Shared Function AttachShadow(ByVal o As Object) As XMLMethods_Accessor
		Return New XMLMethods_Accessor(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
	End Function
	
	''' <summary>
	''' The number after the at sign equals the wrapper's parameter count, one here and three for
	''' WriteAttribute.
	''' </summary>
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("XMLEscape@1")>  _
	Public Shared Function XMLEscape(ByVal sXML As String) As String
		' VB array bounds are upper bounds, so (0) gives one slot; WriteAttribute's (2) gives
		' three.
		Dim tempParamTypes(0) As System.Type
		Dim tempParamValues(0) As Object
		tempParamTypes(0) = GetType(String)
		tempParamValues(0) = sXML
		' The target is found by name plus the exact parameter-type array, so a Nothing value for
		' sXML still selects the String overload because the type slot, not the value, decides the
		' lookup.
		Return DirectCast(m_privateType.InvokeStatic("XMLEscape",tempParamTypes,tempParamValues),String)
	End Function
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("XMLUnEscape@1")>  _
	Public Shared Function XMLUnEscape(ByVal sInputString As String) As String
		Dim tempParamTypes(0) As System.Type
		Dim tempParamValues(0) As Object
		tempParamTypes(0) = GetType(String)
		tempParamValues(0) = sInputString
		Return DirectCast(m_privateType.InvokeStatic("XMLUnEscape",tempParamTypes,tempParamValues),String)
	End Function
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EatWhiteSpace@1")>  _
	Public Shared Sub EatWhiteSpace(ByVal srData As XmlReader)
		Dim tempParamTypes(0) As System.Type
		Dim tempParamValues(0) As Object
		tempParamTypes(0) = GetType(XmlReader)
		tempParamValues(0) = srData
		' XmlReader is a reference type, so whatever position the target leaves the reader at is
		' what the caller sees afterwards.
		m_privateType.InvokeStatic("EatWhiteSpace",tempParamTypes,tempParamValues)
	End Sub
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DestroyUnknownNode@1")>  _
	Public Shared Sub DestroyUnknownNode(ByVal srdata As XmlReader)
		Dim tempParamTypes(0) As System.Type
		Dim tempParamValues(0) As Object
		tempParamTypes(0) = GetType(XmlReader)
		tempParamValues(0) = srdata
		m_privateType.InvokeStatic("DestroyUnknownNode",tempParamTypes,tempParamValues)
	End Sub
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("WriteAttribute@3")>  _
	Public Shared Sub WriteAttribute(ByVal xWriter As XmlWriter, ByVal sName As String, ByVal sValue As String)
		' Types and values are filled slot by slot in declaration order, and that order has to
		' match the target's signature for InvokeStatic to find the member.
		Dim tempParamTypes(2) As System.Type
		Dim tempParamValues(2) As Object
		tempParamTypes(0) = GetType(XmlWriter)
		tempParamValues(0) = xWriter
		tempParamTypes(1) = GetType(String)
		tempParamValues(1) = sName
		tempParamTypes(2) = GetType(String)
		tempParamValues(2) = sValue
		m_privateType.InvokeStatic("WriteAttribute",tempParamTypes,tempParamValues)
	End Sub
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ReadXMLString@1")>  _
	Public Shared Function ReadXMLString(ByVal srData As XmlReader) As String
		Dim tempParamTypes(0) As System.Type
		Dim tempParamValues(0) As Object
		tempParamTypes(0) = GetType(XmlReader)
		tempParamValues(0) = srData
		Return DirectCast(m_privateType.InvokeStatic("ReadXMLString",tempParamTypes,tempParamValues),String)
	End Function
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ReadXMLInteger@1")>  _
	Public Shared Function ReadXMLInteger(ByVal srData As XmlReader) As Integer
		Dim tempParamTypes(0) As System.Type
		Dim tempParamValues(0) As Object
		tempParamTypes(0) = GetType(XmlReader)
		tempParamValues(0) = srData
		' DirectCast unboxes the returned Object, which succeeds only when the target returns a
		' boxed Integer; a boxed Long or Double would raise InvalidCastException.
		Return DirectCast(m_privateType.InvokeStatic("ReadXMLInteger",tempParamTypes,tempParamValues),Integer)
	End Function
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ReadXMLLong@1")>  _
	Public Shared Function ReadXMLLong(ByVal srData As XmlReader) As Long
		Dim tempParamTypes(0) As System.Type
		Dim tempParamValues(0) As Object
		tempParamTypes(0) = GetType(XmlReader)
		tempParamValues(0) = srData
		Return DirectCast(m_privateType.InvokeStatic("ReadXMLLong",tempParamTypes,tempParamValues),Long)
	End Function
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ReadXMLDouble@1")>  _
	Public Shared Function ReadXMLDouble(ByVal srData As XmlReader) As Double
		Dim tempParamTypes(0) As System.Type
		Dim tempParamValues(0) As Object
		tempParamTypes(0) = GetType(XmlReader)
		tempParamValues(0) = srData
		Return DirectCast(m_privateType.InvokeStatic("ReadXMLDouble",tempParamTypes,tempParamValues),Double)
	End Function
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ReadXMLBoolean@1")>  _
	Public Shared Function ReadXMLBoolean(ByVal srData As XmlReader) As Boolean
		Dim tempParamTypes(0) As System.Type
		Dim tempParamValues(0) As Object
		tempParamTypes(0) = GetType(XmlReader)
		tempParamValues(0) = srData
		Return DirectCast(m_privateType.InvokeStatic("ReadXMLBoolean",tempParamTypes,tempParamValues),Boolean)
	End Function
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ReadXMLDate@1")>  _
	Public Shared Function ReadXMLDate(ByVal srData As XmlReader) As Date
		Dim tempParamTypes(0) As System.Type
		Dim tempParamValues(0) As Object
		tempParamTypes(0) = GetType(XmlReader)
		tempParamValues(0) = srData
		Return DirectCast(m_privateType.InvokeStatic("ReadXMLDate",tempParamTypes,tempParamValues),Date)
	End Function
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RemoveIllegalXMLCharacters@1")>  _
	Public Shared Function RemoveIllegalXMLCharacters(ByVal content As String) As String
		Dim tempParamTypes(0) As System.Type
		Dim tempParamValues(0) As Object
		tempParamTypes(0) = GetType(String)
		tempParamValues(0) = content
		Return DirectCast(m_privateType.InvokeStatic("RemoveIllegalXMLCharacters",tempParamTypes,tempParamValues),String)
	End Function
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SimpleNode@3")>  _
	Public Shared Sub SimpleNode(ByRef xWriter As XmlWriter, ByVal sName As String, ByVal sValue As String)
		Dim tempParamTypes(2) As System.Type
		Dim tempParamValues(2) As Object
		' MakeByRefType marks slot 0 as a ByRef XmlWriter so the lookup matches the target's ByRef
		' parameter; plain GetType(XmlWriter) would describe a different signature.
		tempParamTypes(0) = Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow.MakeByRefType(GetType(XmlWriter))
		tempParamValues(0) = xWriter
		tempParamTypes(1) = GetType(String)
		tempParamValues(1) = sName
		tempParamTypes(2) = GetType(String)
		tempParamValues(2) = sValue
		m_privateType.InvokeStatic("SimpleNode",tempParamTypes,tempParamValues)
		' Reflection writes a ByRef argument's final value back into the values array, so copying
		' slot 0 out is what hands a replaced writer back to the caller; without this line the
		' caller keeps its original reference.
		xWriter = DirectCast(tempParamValues(0),XmlWriter)
	End Sub
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ConditionalNode@3")>  _
	Public Shared Sub ConditionalNode(ByRef xWriter As XmlWriter, ByVal sName As String, ByVal sValue As String)
		Dim tempParamTypes(2) As System.Type
		Dim tempParamValues(2) As Object
		tempParamTypes(0) = Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow.MakeByRefType(GetType(XmlWriter))
		tempParamValues(0) = xWriter
		tempParamTypes(1) = GetType(String)
		tempParamValues(1) = sName
		tempParamTypes(2) = GetType(String)
		tempParamValues(2) = sValue
		m_privateType.InvokeStatic("ConditionalNode",tempParamTypes,tempParamValues)
		xWriter = DirectCast(tempParamValues(0),XmlWriter)
	End Sub
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ConditionalNode@3")>  _
	Public Shared Sub ConditionalNode(ByRef xWriter As XmlWriter, ByVal sName As String, ByVal bValue As Boolean)
		Dim tempParamTypes(2) As System.Type
		Dim tempParamValues(2) As Object
		tempParamTypes(0) = Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow.MakeByRefType(GetType(XmlWriter))
		tempParamValues(0) = xWriter
		tempParamTypes(1) = GetType(String)
		tempParamValues(1) = sName
		' This overload differs from the one above only in slot 2 being Boolean, and that type
		' entry is how InvokeStatic chooses between the two same-named targets.
		tempParamTypes(2) = GetType(Boolean)
		tempParamValues(2) = bValue
		m_privateType.InvokeStatic("ConditionalNode",tempParamTypes,tempParamValues)
		xWriter = DirectCast(tempParamValues(0),XmlWriter)
	End Sub
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("WriteXMLDate@1")>  _
	Public Shared Function WriteXMLDate(ByVal oDate As Date) As String
		Dim tempParamTypes(0) As System.Type
		Dim tempParamValues(0) As Object
		tempParamTypes(0) = GetType(Date)
		' Date is a value type, so it is boxed into the Object array and the target works on its
		' own copy.
		tempParamValues(0) = oDate
		Return DirectCast(m_privateType.InvokeStatic("WriteXMLDate",tempParamTypes,tempParamValues),String)
	End Function
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ReadXMLDate@1")>  _
	Public Shared Function ReadXMLDate(ByVal sData As String) As Date
		Dim tempParamTypes(0) As System.Type
		Dim tempParamValues(0) As Object
		' This overload shares its name and shadowing string with the XmlReader overload above,
		' and the String type in slot 0 routes the call to the string-taking target.
		tempParamTypes(0) = GetType(String)
		tempParamValues(0) = sData
		Return DirectCast(m_privateType.InvokeStatic("ReadXMLDate",tempParamTypes,tempParamValues),Date)
	End Function
	
	<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TT_DATE_FORMAT")>  _
	Public Shared ReadOnly Property TT_DATE_FORMAT() As String
		Get
			' Reads a static field instead of invoking a method, which is why this shadowing
			' string carries no parameter-count suffix; the cast requires the field to hold a
			' String.
			Return DirectCast(m_privateType.GetStaticField("TT_DATE_FORMAT"),String)
		End Get
	End Property
End Class
