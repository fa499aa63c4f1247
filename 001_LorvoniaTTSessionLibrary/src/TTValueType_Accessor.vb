' Wraps the Lorvonia.TTSessionLibrary.TTValueType enumeration for tests, reading its constants
' Incorrect, NoValue and Correct as shared fields and its underlying integer through value__.
' m_privateType is resolved once, in the static constructor. A shadow can either wrap an existing
' value through AttachShadow or start from the enum's zero value with the parameterless
' constructor.
Imports Microsoft.VisualStudio.TestTools.UnitTesting

<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTValueType")> _
Public Class TTValueType_Accessor
  Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow 
  Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
  Shared Sub New()
    m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=nul" & _
            "l", "Lorvonia.TTSessionLibrary.TTValueType")
  End Sub
  Public Sub New(ByVal o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
    MyBase.New(o)
  End Sub
  Public Sub New()
    ' Passing Nothing as the argument list creates the value with no arguments, which gives the
    ' enum's zero value, whichever constant that is.
    MyBase.New(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(m_privateType.ReferencedType, Nothing))
  End Sub
  Public Shared ReadOnly Property ShadowedType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
    Get
      Return m_privateType
    End Get
  End Property
  Public Shared Shadows Function AttachShadow(ByVal o As Object) As Lorvonia.TTSessionLibrary.TTValueType_Accessor
    Return New Lorvonia.TTSessionLibrary.TTValueType_Accessor(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
  End Function
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("value__")> _
  Public Property value__() As Integer
    Get
      ' Reads the integer stored in the wrapped enum box, the field in which each enum value keeps
      ' its number.
      Return CType(m_privateObject.GetField("value__"),Integer)
    End Get
    Set
      m_privateObject.SetField("value__", Value)
    End Set
  End Property
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Incorrect")> _
  Public Shared ReadOnly Property Incorrect() As Lorvonia.TTSessionLibrary.TTValueType
    Get
      ' Returns the real enum value, so it can be compared with, or passed to,
      ' TTScoringInfo_Accessor members that take TTValueType.
      Return CType(m_privateType.GetStaticField("Incorrect"),Lorvonia.TTSessionLibrary.TTValueType)
    End Get
  End Property
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("NoValue")> _
  Public Shared ReadOnly Property NoValue() As Lorvonia.TTSessionLibrary.TTValueType
    Get
      Return CType(m_privateType.GetStaticField("NoValue"),Lorvonia.TTSessionLibrary.TTValueType)
    End Get
  End Property
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Correct")> _
  Public Shared ReadOnly Property Correct() As Lorvonia.TTSessionLibrary.TTValueType
    Get
      Return CType(m_privateType.GetStaticField("Correct"),Lorvonia.TTSessionLibrary.TTValueType)
    End Get
  End Property
End Class
