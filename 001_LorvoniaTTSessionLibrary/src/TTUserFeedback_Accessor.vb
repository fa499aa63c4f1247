' Lets tests call the shared formatting functions of Lorvonia.TTSessionLibrary.TTUserFeedback and
' reach its instance fields and its nested FeedbackDisplay enumeration through reflection. Each
' function builds a parameter-type array and an argument array. InvokeStatic on m_privateType then
' finds the target overload by name and exact parameter types and returns its String result, so
' these functions need no instance. The Time, ID and Message fields go through the m_privateObject
' of an attached shadow. The nested FeedbackDisplay shadow has its own m_privateType, resolved
' from the nested type name, and exposes the enumeration's constants and its underlying value.
Imports Microsoft.VisualStudio.TestTools.UnitTesting

<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTUserFeedback")> _
Public Class TTUserFeedback_Accessor
  Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow 
  Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
  Shared Sub New()
    m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=nul" & _
            "l", "Lorvonia.TTSessionLibrary.TTUserFeedback")
  End Sub
  Public Sub New(ByVal o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
    MyBase.New(o)
  End Sub
  Public Shared ReadOnly Property ShadowedType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
    Get
      Return m_privateType
    End Get
  End Property
  Public Shared Shadows Function AttachShadow(ByVal o As Object) As Lorvonia.TTSessionLibrary.TTUserFeedback_Accessor
    Return New Lorvonia.TTSessionLibrary.TTUserFeedback_Accessor(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
  End Function
  '''<SUMMARY>
  '''Target method TTUserFeedback.DisplayMessageRTF
  '''</SUMMARY>
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DisplayMessageRTF@4")> _
  Public Shared Function DisplayMessageRTF(ByVal participant As Lorvonia.TTSessionLibrary.TTParticipant, ByVal display As Lorvonia.TTSessionLibrary.TTUserFeedback.FeedbackDisplay, ByVal time As DateTime, ByVal message As String) As String
    ' Four-element arrays, because VB bounds are upper indexes; the order of entries in p must
    ' match the target's parameter order exactly, or the lookup will not find DisplayMessageRTF.
    Dim p() As System.Type = New System.Type(3) {}
    Dim param() As Object = New Object(3) {}
    p(0) = GetType(Lorvonia.TTSessionLibrary.TTParticipant)
    ' The real nested enum type is used here, not the FeedbackDisplay shadow below, so callers
    ' pass the library's own enum values.
    p(1) = GetType(Lorvonia.TTSessionLibrary.TTUserFeedback.FeedbackDisplay)
    p(2) = GetType(System.DateTime)
    p(3) = GetType(System.String)
    param(0) = participant
    param(1) = display
    ' time is a DateTime structure and is boxed into the Object array here.
    param(2) = time
    param(3) = message
    Dim r As System.String
    r = CType(m_privateType.InvokeStatic("DisplayMessageRTF", p, param), System.String)
    Return r
  End Function
  '''<SUMMARY>
  '''Target method TTUserFeedback.DisplayFeedbackWithDeviceIdRTF
  '''</SUMMARY>
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DisplayFeedbackWithDeviceIdRTF@4")> _
  Public Shared Function DisplayFeedbackWithDeviceIdRTF(ByVal deviceId As String, ByVal display As Lorvonia.TTSessionLibrary.TTUserFeedback.FeedbackDisplay, ByVal time As DateTime, ByVal feedback As String) As String
    Dim p() As System.Type = New System.Type(3) {}
    Dim param() As Object = New Object(3) {}
    ' A String in this first position is what tells this call apart from DisplayFeedbackRTF, which
    ' takes a TTParticipant there; the other three parameter types are the same.
    p(0) = GetType(System.String)
    p(1) = GetType(Lorvonia.TTSessionLibrary.TTUserFeedback.FeedbackDisplay)
    p(2) = GetType(System.DateTime)
    p(3) = GetType(System.String)
    param(0) = deviceId
    param(1) = display
    param(2) = time
    param(3) = feedback
    Dim r As System.String
    ' The string returned is whatever the target builds; CType passes a Nothing result through
    ' unchanged.
    r = CType(m_privateType.InvokeStatic("DisplayFeedbackWithDeviceIdRTF", p, param), System.String)
    Return r
  End Function
  '''<SUMMARY>
  '''Target method TTUserFeedback.DisplayFeedbackRTF
  '''</SUMMARY>
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DisplayFeedbackRTF@4")> _
  Public Shared Function DisplayFeedbackRTF(ByVal participant As Lorvonia.TTSessionLibrary.TTParticipant, ByVal display As Lorvonia.TTSessionLibrary.TTUserFeedback.FeedbackDisplay, ByVal time As DateTime, ByVal feedback As String) As String
    Dim p() As System.Type = New System.Type(3) {}
    Dim param() As Object = New Object(3) {}
    ' Same shape as DisplayMessageRTF, with the same parameter types in the same order, but it
    ' reaches a different target method because the name passed to InvokeStatic differs.
    p(0) = GetType(Lorvonia.TTSessionLibrary.TTParticipant)
    p(1) = GetType(Lorvonia.TTSessionLibrary.TTUserFeedback.FeedbackDisplay)
    p(2) = GetType(System.DateTime)
    p(3) = GetType(System.String)
    param(0) = participant
    param(1) = display
    param(2) = time
    param(3) = feedback
    Dim r As System.String
    r = CType(m_privateType.InvokeStatic("DisplayFeedbackRTF", p, param), System.String)
    Return r
  End Function
  '''<SUMMARY>
  '''Target method TTUserFeedback.MakeRTFSafe
  '''</SUMMARY>
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("MakeRTFSafe@1")> _
  Public Shared Function MakeRTFSafe(ByVal message As String) As String
    Dim p() As System.Type = New System.Type(0) {}
    Dim param() As Object = New Object(0) {}
    ' A single String parameter; message is passed to the target as it is, including Nothing or an
    ' empty string.
    p(0) = GetType(System.String)
    param(0) = message
    Dim r As System.String
    r = CType(m_privateType.InvokeStatic("MakeRTFSafe", p, param), System.String)
    Return r
  End Function
  '''<SUMMARY>
  '''Target method TTUserFeedback.DisplayMessage
  '''</SUMMARY>
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DisplayMessage@2")> _
  Public Shared Function DisplayMessage(ByVal display As Lorvonia.TTSessionLibrary.TTUserFeedback.FeedbackDisplay, ByVal value As String) As String
    ' The two-parameter functions below share this shape: the display kind first, then the text,
    ' with a matching two-entry type array.
    Dim p() As System.Type = New System.Type(1) {}
    Dim param() As Object = New Object(1) {}
    p(0) = GetType(Lorvonia.TTSessionLibrary.TTUserFeedback.FeedbackDisplay)
    p(1) = GetType(System.String)
    param(0) = display
    param(1) = value
    Dim r As System.String
    r = CType(m_privateType.InvokeStatic("DisplayMessage", p, param), System.String)
    Return r
  End Function
  '''<SUMMARY>
  '''Target method TTUserFeedback.DisplayQuestion
  '''</SUMMARY>
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DisplayQuestion@2")> _
  Public Shared Function DisplayQuestion(ByVal display As Lorvonia.TTSessionLibrary.TTUserFeedback.FeedbackDisplay, ByVal value As String) As String
    Dim p() As System.Type = New System.Type(1) {}
    Dim param() As Object = New Object(1) {}
    p(0) = GetType(Lorvonia.TTSessionLibrary.TTUserFeedback.FeedbackDisplay)
    p(1) = GetType(System.String)
    param(0) = display
    param(1) = value
    Dim r As System.String
    ' DisplayQuestion and DisplayFeedback differ from DisplayMessage only in the target method
    ' name given to InvokeStatic.
    r = CType(m_privateType.InvokeStatic("DisplayQuestion", p, param), System.String)
    Return r
  End Function
  '''<SUMMARY>
  '''Target method TTUserFeedback.DisplayFeedback
  '''</SUMMARY>
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DisplayFeedback@2")> _
  Public Shared Function DisplayFeedback(ByVal display As Lorvonia.TTSessionLibrary.TTUserFeedback.FeedbackDisplay, ByVal value As String) As String
    Dim p() As System.Type = New System.Type(1) {}
    Dim param() As Object = New Object(1) {}
    p(0) = GetType(Lorvonia.TTSessionLibrary.TTUserFeedback.FeedbackDisplay)
    p(1) = GetType(System.String)
    param(0) = display
    param(1) = value
    Dim r As System.String
    r = CType(m_privateType.InvokeStatic("DisplayFeedback", p, param), System.String)
    Return r
  End Function
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Time")> _
  Public Property Time() As DateTime
    Get
      ' An instance field, so a shadow has to be attached to a real TTUserFeedback first; the
      ' DateTime is unboxed as it is read.
      Return CType(m_privateObject.GetField("Time"),DateTime)
    End Get
    Set
      m_privateObject.SetField("Time", Value)
    End Set
  End Property
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ID")> _
  Public Property ID() As String
    Get
      Return CType(m_privateObject.GetField("ID"),String)
    End Get
    Set
      ' Writes the ID field directly, so no property code in the target runs.
      m_privateObject.SetField("ID", Value)
    End Set
  End Property
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Message")> _
  Public Property Message() As String
    Get
      Return CType(m_privateObject.GetField("Message"),String)
    End Get
    Set
      ' A Message set here is held in the target's field; the shared Display functions above take
      ' their text as arguments instead.
      m_privateObject.SetField("Message", Value)
    End Set
  End Property
  <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTUserFeedback+FeedbackDisplay")> _
  Public Class FeedbackDisplay
    Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow 
    ''' <summary>
    ''' Declared inside the nested class, so it is separate from the outer m_privateType and refers
    ''' only to the nested enum.
    ''' </summary>
    Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
    Shared Sub New()
      ' The + in the type name is the reflection form for a nested type, here FeedbackDisplay
      ' declared inside TTUserFeedback.
      m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=nul" & _
              "l", "Lorvonia.TTSessionLibrary.TTUserFeedback+FeedbackDisplay")
    End Sub
    Public Sub New(ByVal o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
      MyBase.New(o)
    End Sub
    Public Sub New()
      ' Creates a new instance of the enum type with no arguments, which for an enumeration is its
      ' zero value.
      MyBase.New(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(m_privateType.ReferencedType, Nothing))
    End Sub
    Public Shared ReadOnly Property ShadowedType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
      Get
        Return m_privateType
      End Get
    End Property
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As Lorvonia.TTSessionLibrary.TTUserFeedback_Accessor.FeedbackDisplay
      Return New Lorvonia.TTSessionLibrary.TTUserFeedback_Accessor.FeedbackDisplay(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
    End Function
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("value__")> _
    Public Property value__() As Integer
      Get
        ' Every .NET enum value stores its underlying integer in the field value__, so this reads
        ' the numeric value of the wrapped constant.
        Return CType(m_privateObject.GetField("value__"),Integer)
      End Get
      Set
        ' Setting it changes the boxed copy held by this shadow, not any variable the enum value
        ' was taken from.
        m_privateObject.SetField("value__", Value)
      End Set
    End Property
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DEVICE_ID")> _
    Public Shared ReadOnly Property DEVICE_ID() As Lorvonia.TTSessionLibrary.TTUserFeedback.FeedbackDisplay
      Get
        ' Enum constants are shared literal fields of the enum type, so GetStaticField reads them
        ' without an instance.
        Return CType(m_privateType.GetStaticField("DEVICE_ID"),Lorvonia.TTSessionLibrary.TTUserFeedback.FeedbackDisplay)
      End Get
    End Property
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("USER_ID")> _
    Public Shared ReadOnly Property USER_ID() As Lorvonia.TTSessionLibrary.TTUserFeedback.FeedbackDisplay
      Get
        Return CType(m_privateType.GetStaticField("USER_ID"),Lorvonia.TTSessionLibrary.TTUserFeedback.FeedbackDisplay)
      End Get
    End Property
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("NAME")> _
    Public Shared ReadOnly Property NAME() As Lorvonia.TTSessionLibrary.TTUserFeedback.FeedbackDisplay
      Get
        Return CType(m_privateType.GetStaticField("NAME"),Lorvonia.TTSessionLibrary.TTUserFeedback.FeedbackDisplay)
      End Get
    End Property
  End Class
End Class
