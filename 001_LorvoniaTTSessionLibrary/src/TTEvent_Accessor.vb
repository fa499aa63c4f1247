' Lets test code read and write the Description, Time and DeviceId properties of a
' Lorvonia.TTSessionLibrary.TTEvent object through reflection, regardless of the target's access
' rules. The static constructor resolves the target type once, by assembly and type name, into
' m_privateType. AttachShadow wraps a given event in a PrivateObject bound to that type. Each
' property then forwards to the target's get_ or set_ accessor method by name. A shadow has to be
' attached to a real TTEvent before any instance property is used, because no parameterless
' constructor is offered.
Imports Microsoft.VisualStudio.TestTools.UnitTesting

<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTEvent")> _
Public Class TTEvent_Accessor
  Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow 
  ''' <summary>
  ''' Shared by every shadow of this class; AttachShadow and ShadowedType both depend on it being
  ''' set.
  ''' </summary>
  Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
  Shared Sub New()
    ' A shared constructor runs before the class is first used, so m_privateType is ready before
    ' any member reads it; the assembly display name is split across two literals joined with &.
    m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=nul" & _
            "l", "Lorvonia.TTSessionLibrary.TTEvent")
  End Sub
  Public Sub New(ByVal o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
    MyBase.New(o)
  End Sub
  Public Shared ReadOnly Property ShadowedType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
    Get
      Return m_privateType
    End Get
  End Property
  Public Shared Shadows Function AttachShadow(ByVal o As Object) As Lorvonia.TTSessionLibrary.TTEvent_Accessor
    ' Binds o to m_privateType, so member lookups in the properties below run against TTEvent;
    ' Shadows hides the base member of the same name rather than overriding it.
    Return New Lorvonia.TTSessionLibrary.TTEvent_Accessor(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
  End Function
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Description")> _
  Public Property Description() As String
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Description@0")> _
    Get
      ' Empty type and argument arrays select the zero-parameter get_Description; the @0 suffix on
      ' the attribute likewise records the parameter count.
      Dim p() As System.Type = New System.Type() {}
      Dim param() As Object = New Object() {}
      Dim r As System.String
      ' Invoke returns Object, and CType converts it to String; a Nothing description comes back
      ' as Nothing.
      r = CType(m_privateObject.Invoke("get_Description", p, param), System.String)
      Return r
    End Get
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_Description@1")> _
    Set(ByVal value As String)
      ' New System.Type(0) {} makes a one-element array, because VB array bounds are upper
      ' indexes, not lengths; its single entry makes Invoke pick set_Description(String).
      Dim p() As System.Type = New System.Type(0) {}
      Dim param() As Object = New Object(0) {}
      p(0) = GetType(System.String)
      param(0) = value
      m_privateObject.Invoke("set_Description", p, param)
    End Set
  End Property
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Time")> _
  Public Property Time() As DateTime
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Time@0")> _
    Get
      Dim p() As System.Type = New System.Type() {}
      Dim param() As Object = New Object() {}
      Dim r As System.DateTime
      ' CType unboxes the returned DateTime; because DateTime is a structure, the caller gets a
      ' copy of the target's value.
      r = CType(m_privateObject.Invoke("get_Time", p, param), System.DateTime)
      Return r
    End Get
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_Time@1")> _
    Set(ByVal value As DateTime)
      Dim p() As System.Type = New System.Type(0) {}
      Dim param() As Object = New Object(0) {}
      p(0) = GetType(System.DateTime)
      param(0) = value
      ' The DateTime is boxed into param(0) before the call, and the target's own setter code runs
      ' on it.
      m_privateObject.Invoke("set_Time", p, param)
    End Set
  End Property
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DeviceId")> _
  Public Property DeviceId() As String
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_DeviceId@0")> _
    Get
      Dim p() As System.Type = New System.Type() {}
      Dim param() As Object = New Object() {}
      Dim r As System.String
      r = CType(m_privateObject.Invoke("get_DeviceId", p, param), System.String)
      Return r
    End Get
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_DeviceId@1")> _
    Set(ByVal value As String)
      Dim p() As System.Type = New System.Type(0) {}
      Dim param() As Object = New Object(0) {}
      p(0) = GetType(System.String)
      param(0) = value
      m_privateObject.Invoke("set_DeviceId", p, param)
    End Set
  End Property
End Class
