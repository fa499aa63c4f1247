' Gives tests reflection access to a Lorvonia.TTSessionLibrary.TTStandard object: its equality
' members, its instance fields ID, Text, Source and State, and two shared string fields. The
' Equals calls go to the target's own Equals overloads on the attached instance. op_Equality and
' op_Inequality are instead called as static methods on the target type through m_privateType.
' Instance members need a shadow attached to a real TTStandard with AttachShadow, while the shared
' members work without one. The class also implements IEquatable(Of TTStandard), so it can be used
' wherever that interface is expected.
Imports Microsoft.VisualStudio.TestTools.UnitTesting

<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTStandard")> _
Public Class TTStandard_Accessor
  Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow 
  Implements System.IEquatable(Of Lorvonia.TTSessionLibrary.TTStandard)
  Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
  Shared Sub New()
    m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=nul" & _
            "l", "Lorvonia.TTSessionLibrary.TTStandard")
  End Sub
  Public Sub New(ByVal o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
    MyBase.New(o)
  End Sub
  Public Shared ReadOnly Property ShadowedType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
    Get
      Return m_privateType
    End Get
  End Property
  Public Shared Shadows Function AttachShadow(ByVal o As Object) As Lorvonia.TTSessionLibrary.TTStandard_Accessor
    Return New Lorvonia.TTSessionLibrary.TTStandard_Accessor(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
  End Function
  '''<SUMMARY>
  '''Target method TTStandard.Equals
  '''</SUMMARY>
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Equals@1")> _
  Public Overloads Function Equals(ByVal other As Lorvonia.TTSessionLibrary.TTStandard) As Boolean Implements System.IEquatable(Of Lorvonia.TTSessionLibrary.TTStandard).Equals
    Dim p() As System.Type = New System.Type(0) {}
    Dim param() As Object = New Object(0) {}
    ' Declaring the parameter as TTStandard makes Invoke select Equals(TTStandard) instead of
    ' Equals(Object); other is passed through unchanged, even when it is Nothing.
    p(0) = GetType(Lorvonia.TTSessionLibrary.TTStandard)
    param(0) = other
    Dim r As System.Boolean
    r = CType(m_privateObject.Invoke("Equals", p, param), System.Boolean)
    Return r
  End Function
  '''<SUMMARY>
  '''Target method TTStandard.Equals
  '''</SUMMARY>
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Equals@1")> _
  Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean
    Dim p() As System.Type = New System.Type(0) {}
    Dim param() As Object = New Object(0) {}
    ' Declared as Object so that Invoke selects the Equals(Object) overload rather than the typed
    ' one above.
    p(0) = GetType(System.Object)
    ' If obj is itself a shadow, its Target, the wrapped real object, is passed instead, so
    ' comparing two accessors compares the underlying standards; Nothing and plain objects go
    ' through as they are. Example: for a.Equals(b) where b is a TTStandard_Accessor, the target's
    ' Equals receives b.Target.
    param(0) = If((obj Is Nothing), obj, If(TypeOf (obj) Is Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow, CType(obj,Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow).Target, obj))
    Dim r As System.Boolean
    r = CType(m_privateObject.Invoke("Equals", p, param), System.Boolean)
    Return r
  End Function
  '''<SUMMARY>
  '''Target method TTStandard.op_Equality
  '''</SUMMARY>
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("op_Equality@2")> _
  Public Shared Function op_Equality(ByVal oFirst As Lorvonia.TTSessionLibrary.TTStandard, ByVal oSecond As Lorvonia.TTSessionLibrary.TTStandard) As Boolean
    ' Two-element arrays hold the two operands; InvokeStatic runs the operator as a static method
    ' on the type, so no attached instance is needed.
    Dim p() As System.Type = New System.Type(1) {}
    Dim param() As Object = New Object(1) {}
    p(0) = GetType(Lorvonia.TTSessionLibrary.TTStandard)
    p(1) = GetType(Lorvonia.TTSessionLibrary.TTStandard)
    param(0) = oFirst
    param(1) = oSecond
    Dim r As System.Boolean
    ' Both operands must be real TTStandard objects; to compare shadows, pass their Target values
    ' cast to TTStandard.
    r = CType(m_privateType.InvokeStatic("op_Equality", p, param), System.Boolean)
    Return r
  End Function
  '''<SUMMARY>
  '''Target method TTStandard.op_Inequality
  '''</SUMMARY>
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("op_Inequality@2")> _
  Public Shared Function op_Inequality(ByVal oFirst As Lorvonia.TTSessionLibrary.TTStandard, ByVal oSecond As Lorvonia.TTSessionLibrary.TTStandard) As Boolean
    Dim p() As System.Type = New System.Type(1) {}
    Dim param() As Object = New Object(1) {}
    p(0) = GetType(Lorvonia.TTSessionLibrary.TTStandard)
    p(1) = GetType(Lorvonia.TTSessionLibrary.TTStandard)
    param(0) = oFirst
    param(1) = oSecond
    Dim r As System.Boolean
    ' Uses the same lookup as op_Equality, but selects the target's op_Inequality by name, so its
    ' result comes from that operator's own code.
    r = CType(m_privateType.InvokeStatic("op_Inequality", p, param), System.Boolean)
    Return r
  End Function
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ID")> _
  Public Property ID() As String
    Get
      ' ID is a field of the target, not a property, so GetField is used; a field holding Nothing
      ' comes back as Nothing.
      Return CType(m_privateObject.GetField("ID"),String)
    End Get
    Set
      m_privateObject.SetField("ID", Value)
    End Set
  End Property
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Text")> _
  Public Property Text() As String
    Get
      Return CType(m_privateObject.GetField("Text"),String)
    End Get
    Set
      m_privateObject.SetField("Text", Value)
    End Set
  End Property
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Source")> _
  Public Property Source() As String
    Get
      Return CType(m_privateObject.GetField("Source"),String)
    End Get
    Set
      m_privateObject.SetField("Source", Value)
    End Set
  End Property
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("State")> _
  Public Property State() As String
    Get
      Return CType(m_privateObject.GetField("State"),String)
    End Get
    Set
      m_privateObject.SetField("State", Value)
    End Set
  End Property
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AcademicBenchmarks")> _
  Public Shared Property AcademicBenchmarks() As String
    Get
      ' A shared field is read through the type rather than an instance, so this works without
      ' AttachShadow.
      Return CType(m_privateType.GetStaticField("AcademicBenchmarks"),String)
    End Get
    Set
      ' Changing a shared field affects every TTStandard in the process and stays changed for
      ' later tests until it is set back.
      m_privateType.SetStaticField("AcademicBenchmarks", Value)
    End Set
  End Property
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Custom")> _
  Public Shared Property Custom() As String
    Get
      Return CType(m_privateType.GetStaticField("Custom"),String)
    End Get
    Set
      ' Custom is a shared field like AcademicBenchmarks, so the same process-wide effect applies
      ' to it.
      m_privateType.SetStaticField("Custom", Value)
    End Set
  End Property
End Class
