' Exposes a Lorvonia.TTSessionLibrary.TTScoringInfo object to tests in two ways. The properties
' Correct, Incorrect, SpeedScoring, KeywordValueType and KeywordValue call the target's get_ and
' set_ methods by reflection. The underscore-named members instead read and write the target's
' fields directly with GetField and SetField. The static constructor resolves the target type
' once; AttachShadow wraps an existing scoring object, and every instance member then goes through
' the m_privateObject held by the base class. Writing a field skips whatever code the matching
' property setter runs, so the two paths can leave the target in different states.
Imports Microsoft.VisualStudio.TestTools.UnitTesting

<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTScoringInfo")> _
Public Class TTScoringInfo_Accessor
  Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow 
  Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
  Shared Sub New()
    ' The type name must match the target's full name, namespace included, for the reflection
    ' lookup to find it.
    m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=nul" & _
            "l", "Lorvonia.TTSessionLibrary.TTScoringInfo")
  End Sub
  Public Sub New(ByVal o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
    MyBase.New(o)
  End Sub
  Public Shared ReadOnly Property ShadowedType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
    Get
      Return m_privateType
    End Get
  End Property
  Public Shared Shadows Function AttachShadow(ByVal o As Object) As Lorvonia.TTSessionLibrary.TTScoringInfo_Accessor
    ' The new PrivateObject binds o to m_privateType, so both the Invoke calls and the field
    ' accesses below resolve names on TTScoringInfo.
    Return New Lorvonia.TTSessionLibrary.TTScoringInfo_Accessor(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
  End Function
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Correct")> _
  Public Property Correct() As Double
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Correct@0")> _
    Get
      Dim p() As System.Type = New System.Type() {}
      Dim param() As Object = New Object() {}
      Dim r As System.Double
      ' The Double result is unboxed here; if the call returned Nothing, CType would give 0 rather
      ' than fail.
      r = CType(m_privateObject.Invoke("get_Correct", p, param), System.Double)
      Return r
    End Get
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_Correct@1")> _
    Set(ByVal value As Double)
      Dim p() As System.Type = New System.Type(0) {}
      Dim param() As Object = New Object(0) {}
      ' GetType(System.Double) selects set_Correct(Double); the value is already a Double through
      ' the Set signature, so the boxed argument matches that parameter type.
      p(0) = GetType(System.Double)
      param(0) = value
      m_privateObject.Invoke("set_Correct", p, param)
    End Set
  End Property
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Incorrect")> _
  Public Property Incorrect() As Double
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Incorrect@0")> _
    Get
      Dim p() As System.Type = New System.Type() {}
      Dim param() As Object = New Object() {}
      Dim r As System.Double
      r = CType(m_privateObject.Invoke("get_Incorrect", p, param), System.Double)
      Return r
    End Get
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_Incorrect@1")> _
    Set(ByVal value As Double)
      Dim p() As System.Type = New System.Type(0) {}
      Dim param() As Object = New Object(0) {}
      p(0) = GetType(System.Double)
      param(0) = value
      m_privateObject.Invoke("set_Incorrect", p, param)
    End Set
  End Property
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SpeedScoring")> _
  Public Property SpeedScoring() As Boolean
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_SpeedScoring@0")> _
    Get
      Dim p() As System.Type = New System.Type() {}
      Dim param() As Object = New Object() {}
      Dim r As System.Boolean
      ' This value comes from the target's getter code, whereas _speedscoring below returns the
      ' stored field as it is.
      r = CType(m_privateObject.Invoke("get_SpeedScoring", p, param), System.Boolean)
      Return r
    End Get
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_SpeedScoring@1")> _
    Set(ByVal value As Boolean)
      Dim p() As System.Type = New System.Type(0) {}
      Dim param() As Object = New Object(0) {}
      p(0) = GetType(System.Boolean)
      param(0) = value
      m_privateObject.Invoke("set_SpeedScoring", p, param)
    End Set
  End Property
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("KeywordValueType")> _
  Public Property KeywordValueType() As Lorvonia.TTSessionLibrary.TTValueType
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_KeywordValueType@0")> _
    Get
      Dim p() As System.Type = New System.Type() {}
      Dim param() As Object = New Object() {}
      Dim r As Lorvonia.TTSessionLibrary.TTValueType
      ' The enum comes back boxed, and CType turns it into the library's TTValueType, not
      ' TTValueType_Accessor, so it compares directly with the library's constants.
      r = CType(m_privateObject.Invoke("get_KeywordValueType", p, param), Lorvonia.TTSessionLibrary.TTValueType)
      Return r
    End Get
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_KeywordValueType@1")> _
    Set(ByVal value As Lorvonia.TTSessionLibrary.TTValueType)
      Dim p() As System.Type = New System.Type(0) {}
      Dim param() As Object = New Object(0) {}
      ' The parameter type must be the exact enum type for Invoke to match set_KeywordValueType.
      p(0) = GetType(Lorvonia.TTSessionLibrary.TTValueType)
      param(0) = value
      m_privateObject.Invoke("set_KeywordValueType", p, param)
    End Set
  End Property
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("KeywordValue")> _
  Public Property KeywordValue() As Double
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_KeywordValue@0")> _
    Get
      Dim p() As System.Type = New System.Type() {}
      Dim param() As Object = New Object() {}
      Dim r As System.Double
      ' Unlike _keywordValue, this goes through the target's get_KeywordValue, so any logic in
      ' that getter is applied.
      r = CType(m_privateObject.Invoke("get_KeywordValue", p, param), System.Double)
      Return r
    End Get
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_KeywordValue@1")> _
    Set(ByVal value As Double)
      Dim p() As System.Type = New System.Type(0) {}
      Dim param() As Object = New Object(0) {}
      p(0) = GetType(System.Double)
      param(0) = value
      m_privateObject.Invoke("set_KeywordValue", p, param)
    End Set
  End Property
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_question")> _
  Public Property _question() As Lorvonia.TTSessionLibrary.TTQuestion
    Get
      ' Reads the _question field by name, with no property code in the target involved.
      Return CType(m_privateObject.GetField("_question"),Lorvonia.TTSessionLibrary.TTQuestion)
    End Get
    Set
      ' Value is the implicit Set parameter; SetField needs the name and type to match a field on
      ' the target, or the reflection call raises an error at run time.
      m_privateObject.SetField("_question", Value)
    End Set
  End Property
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_correct")> _
  Public Property _correct() As Double
    Get
      ' Returns the stored field as it is, while Correct returns whatever the target's getter
      ' produces; the two can differ.
      Return CType(m_privateObject.GetField("_correct"),Double)
    End Get
    Set
      m_privateObject.SetField("_correct", Value)
    End Set
  End Property
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_incorrect")> _
  Public Property _incorrect() As Double
    Get
      Return CType(m_privateObject.GetField("_incorrect"),Double)
    End Get
    Set
      ' Writes the field directly, so Incorrect's setter does not run for this change.
      m_privateObject.SetField("_incorrect", Value)
    End Set
  End Property
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_speedscoring")> _
  Public Property _speedscoring() As Boolean
    Get
      Return CType(m_privateObject.GetField("_speedscoring"),Boolean)
    End Get
    Set
      m_privateObject.SetField("_speedscoring", Value)
    End Set
  End Property
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_keywordValueType")> _
  Public Property _keywordValueType() As Lorvonia.TTSessionLibrary.TTValueType
    Get
      Return CType(m_privateObject.GetField("_keywordValueType"),Lorvonia.TTSessionLibrary.TTValueType)
    End Get
    Set
      ' Stores the enum straight into the field, so no setter logic in the target runs.
      m_privateObject.SetField("_keywordValueType", Value)
    End Set
  End Property
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_keywordValue")> _
  Public Property _keywordValue() As Double
    Get
      Return CType(m_privateObject.GetField("_keywordValue"),Double)
    End Get
    Set
      ' A Double written here is seen by KeywordValue only as far as the target's getter returns
      ' the field.
      m_privateObject.SetField("_keywordValue", Value)
    End Set
  End Property
End Class
