' Lets tests reach the non-public members of six participant-event classes through MSTest's
' PrivateObject and PrivateType reflection helpers. Each wrapper class keeps one shared
' PrivateType that names its target class. Instances are built by AttachShadow around an existing
' event object, and the PrivateObject is handed up through MyBase.New to
' TTParticipantEvent_Accessor. Every wrapped member then packs its arguments into an object array
' and a parallel Type array and calls the target member by its string name. A rename or signature
' change in the library therefore surfaces only at run time, as a failed lookup, not as a build
' error.
Imports Microsoft.VisualStudio.TestTools.UnitTesting

Namespace TTEvents
''' <summary>
''' Adds the private _description field to the members inherited from TTParticipantEvent_Accessor,
''' and routes GetDescription and Save to the LegacyParticipantEvent instance.
''' </summary>
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTEvents.LegacyParticipantEvent")>  _
Public Class LegacyParticipantEvent_Accessor 
    Inherits TTParticipantEvent_Accessor
    
    
    ''' <summary>
    ''' Takes a PrivateObject that is already bound to a target instance and passes it to the base
    ''' class, which holds it for every member call below.
    ''' </summary>
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub
    
    ''' <summary>
    ''' Declared separately in each wrapper so that AttachShadow in this class binds objects against
    ''' this target type and not the base's. It is built from an assembly-qualified name, so the
    ''' assembly load happens when this class's shared fields initialize. An unresolvable name makes
    ''' the class unusable from then on.
    ''' </summary>
    Protected Shared m_privateType As PrivateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.LegacyParticipantEvent")
    
    ''' <summary>
    ''' Exposes the same descriptor that AttachShadow uses, for tests that need static or type-level
    ''' reflection on the target.
    ''' </summary>
    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    ''' <summary>
    ''' Wraps an existing library object rather than creating one. Declared Shadows so that calling
    ''' it through this class returns this wrapper type and not the base wrapper.
    ''' </summary>
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As LegacyParticipantEvent_Accessor
        Return New LegacyParticipantEvent_Accessor(New PrivateObject(o, m_privateType))
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetDescription@0")>  _
    Public Overrides Function GetDescription() As String
        ' Zero-length arrays make Invoke select the parameterless overload of GetDescription. The
        ' Type array is matched exactly, not inferred from the arguments.
        Dim args(-1) As Object
        Dim paramTypes(-1) As System.Type
        Return CType(Me.m_privateObject.Invoke("GetDescription", paramTypes, args),String)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@1")>  _
    Public Overrides Sub [Save](ByRef xWriter As System.Xml.XmlWriter)
        ' The single parameter is described as a by-reference XmlWriter so the lookup matches the
        ' target's ByRef Save signature and not a by-value one.
        Dim args(0) As Object
        Dim paramTypes(0) As System.Type
        paramTypes(0) = BaseShadow.MakeByRefType(GetType(System.Xml.XmlWriter))
        args(0) = xWriter
        Me.m_privateObject.Invoke("Save", paramTypes, args)
        ' Reflection writes ByRef results back into the argument array, so reading args(0) after
        ' the call passes on any writer the target assigned to its parameter.
        xWriter = CType(args(0),System.Xml.XmlWriter)
    End Sub
    
    ''' <summary>
    ''' Reads and writes the private field directly by name, without running any property logic in
    ''' the target. A Nothing stored there comes back as Nothing.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_description")>  _
    Public Shadows Property _description() As String
        Get
            Return CType(Me.m_privateObject.GetField("_description"),String)
        End Get
        Set
            Me.m_privateObject.SetField("_description", value)
        End Set
    End Property
End Class

''' <summary>
''' Wraps RecoveredTestEvent. It routes only GetDescription and Save, and every other member comes
''' from the base wrapper.
''' </summary>
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTEvents.RecoveredTestEvent")>  _
Public Class RecoveredTestEvent_Accessor 
    Inherits TTParticipantEvent_Accessor
    
    
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub
    
    Protected Shared m_privateType As PrivateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.RecoveredTestEvent")
    
    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As RecoveredTestEvent_Accessor
        Return New RecoveredTestEvent_Accessor(New PrivateObject(o, m_privateType))
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetDescription@0")>  _
    Public Overrides Function GetDescription() As String
        Dim args(-1) As Object
        Dim paramTypes(-1) As System.Type
        ' Whatever description text the target builds is returned unchanged. A non-String result
        ' would fail at this CType.
        Return CType(Me.m_privateObject.Invoke("GetDescription", paramTypes, args),String)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@1")>  _
    Public Overrides Sub [Save](ByRef xWriter As System.Xml.XmlWriter)
        Dim args(0) As Object
        Dim paramTypes(0) As System.Type
        paramTypes(0) = BaseShadow.MakeByRefType(GetType(System.Xml.XmlWriter))
        args(0) = xWriter
        Me.m_privateObject.Invoke("Save", paramTypes, args)
        xWriter = CType(args(0),System.Xml.XmlWriter)
    End Sub
End Class

''' <summary>
''' Wraps ReenteredApplicationEvent. Beyond GetDescription and Save, it also overrides
''' CreateEventMessage, so message creation reaches this subclass's own implementation.
''' </summary>
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTEvents.ReenteredApplicationEvent")>  _
Public Class ReenteredApplicationEvent_Accessor 
    Inherits TTParticipantEvent_Accessor
    
    
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub
    
    Protected Shared m_privateType As PrivateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.ReenteredApplicationEvent")
    
    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As ReenteredApplicationEvent_Accessor
        Return New ReenteredApplicationEvent_Accessor(New PrivateObject(o, m_privateType))
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetDescription@0")>  _
    Public Overrides Function GetDescription() As String
        Dim args(-1) As Object
        Dim paramTypes(-1) As System.Type
        Return CType(Me.m_privateObject.Invoke("GetDescription", paramTypes, args),String)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@1")>  _
    Public Overrides Sub [Save](ByRef xWriter As System.Xml.XmlWriter)
        Dim args(0) As Object
        Dim paramTypes(0) As System.Type
        paramTypes(0) = BaseShadow.MakeByRefType(GetType(System.Xml.XmlWriter))
        args(0) = xWriter
        Me.m_privateObject.Invoke("Save", paramTypes, args)
        xWriter = CType(args(0),System.Xml.XmlWriter)
    End Sub
    
    ''' <summary>
    ''' Invoked with empty argument and type arrays. The returned TTMessage is the library's object
    ''' itself, not a wrapper around it.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CreateEventMessage@0")>  _
    Public Overrides Function CreateEventMessage() As Lorvonia.TTSessionLibrary.TTMessage
        Dim args(-1) As Object
        Dim paramTypes(-1) As System.Type
        Return CType(Me.m_privateObject.Invoke("CreateEventMessage", paramTypes, args),Lorvonia.TTSessionLibrary.TTMessage)
    End Function
End Class

''' <summary>
''' Wraps RejoinedSessionEvent and exposes three private string fields, which tests can preset or
''' inspect around Save and GetDescription calls.
''' </summary>
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTEvents.RejoinedSessionEvent")>  _
Public Class RejoinedSessionEvent_Accessor 
    Inherits TTParticipantEvent_Accessor
    
    
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub
    
    Protected Shared m_privateType As PrivateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.RejoinedSessionEvent")
    
    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As RejoinedSessionEvent_Accessor
        Return New RejoinedSessionEvent_Accessor(New PrivateObject(o, m_privateType))
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetDescription@0")>  _
    Public Overrides Function GetDescription() As String
        Dim args(-1) As Object
        Dim paramTypes(-1) As System.Type
        Return CType(Me.m_privateObject.Invoke("GetDescription", paramTypes, args),String)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@1")>  _
    Public Overrides Sub [Save](ByRef xWriter As System.Xml.XmlWriter)
        Dim args(0) As Object
        Dim paramTypes(0) As System.Type
        paramTypes(0) = BaseShadow.MakeByRefType(GetType(System.Xml.XmlWriter))
        args(0) = xWriter
        Me.m_privateObject.Invoke("Save", paramTypes, args)
        xWriter = CType(args(0),System.Xml.XmlWriter)
    End Sub
    
    ''' <summary>
    ''' Each of these field properties goes straight to storage by name. Setting one changes the
    ''' live target object that every later invoked method sees.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_deviceType")>  _
    Public Shadows Property _deviceType() As String
        Get
            Return CType(Me.m_privateObject.GetField("_deviceType"),String)
        End Get
        Set
            Me.m_privateObject.SetField("_deviceType", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_appVersion")>  _
    Public Shadows Property _appVersion() As String
        Get
            Return CType(Me.m_privateObject.GetField("_appVersion"),String)
        End Get
        Set
            Me.m_privateObject.SetField("_appVersion", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_osVersion")>  _
    Public Shadows Property _osVersion() As String
        Get
            Return CType(Me.m_privateObject.GetField("_osVersion"),String)
        End Get
        Set
            Me.m_privateObject.SetField("_osVersion", value)
        End Set
    End Property
End Class

''' <summary>
''' Wraps SubmittedTestEvent and exposes its private _versionCode field alongside the routed
''' GetDescription and Save.
''' </summary>
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTEvents.SubmittedTestEvent")>  _
Public Class SubmittedTestEvent_Accessor 
    Inherits TTParticipantEvent_Accessor
    
    
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub
    
    Protected Shared m_privateType As PrivateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.SubmittedTestEvent")
    
    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As SubmittedTestEvent_Accessor
        Return New SubmittedTestEvent_Accessor(New PrivateObject(o, m_privateType))
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetDescription@0")>  _
    Public Overrides Function GetDescription() As String
        Dim args(-1) As Object
        Dim paramTypes(-1) As System.Type
        Return CType(Me.m_privateObject.Invoke("GetDescription", paramTypes, args),String)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@1")>  _
    Public Overrides Sub [Save](ByRef xWriter As System.Xml.XmlWriter)
        Dim args(0) As Object
        Dim paramTypes(0) As System.Type
        paramTypes(0) = BaseShadow.MakeByRefType(GetType(System.Xml.XmlWriter))
        args(0) = xWriter
        Me.m_privateObject.Invoke("Save", paramTypes, args)
        xWriter = CType(args(0),System.Xml.XmlWriter)
    End Sub
    
    ''' <summary>
    ''' The field is read and written as a String. Assigning Nothing clears it on the target.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_versionCode")>  _
    Public Shadows Property _versionCode() As String
        Get
            Return CType(Me.m_privateObject.GetField("_versionCode"),String)
        End Get
        Set
            Me.m_privateObject.SetField("_versionCode", value)
        End Set
    End Property
End Class

''' <summary>
''' Wraps UnknownParticipantEvent and exposes its private parameter list field.
''' </summary>
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTEvents.UnknownParticipantEvent")>  _
Public Class UnknownParticipantEvent_Accessor 
    Inherits TTParticipantEvent_Accessor
    
    
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub
    
    Protected Shared m_privateType As PrivateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTEvents.UnknownParticipantEvent")
    
    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As UnknownParticipantEvent_Accessor
        Return New UnknownParticipantEvent_Accessor(New PrivateObject(o, m_privateType))
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetDescription@0")>  _
    Public Overrides Function GetDescription() As String
        Dim args(-1) As Object
        Dim paramTypes(-1) As System.Type
        Return CType(Me.m_privateObject.Invoke("GetDescription", paramTypes, args),String)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@1")>  _
    Public Overrides Sub [Save](ByRef xWriter As System.Xml.XmlWriter)
        Dim args(0) As Object
        Dim paramTypes(0) As System.Type
        paramTypes(0) = BaseShadow.MakeByRefType(GetType(System.Xml.XmlWriter))
        args(0) = xWriter
        Me.m_privateObject.Invoke("Save", paramTypes, args)
        xWriter = CType(args(0),System.Xml.XmlWriter)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_parameterList")>  _
    Public Shadows Property _parameterList() As Global.System.Collections.Generic.List(Of String)
        Get
            ' GetField returns the field's current reference, so the list handed back is the
            ' target's own object, and adding to or removing from it changes the event's state.
            Dim fieldValue As Object = Me.m_privateObject.GetField("_parameterList")
            Dim fieldType As System.Type = GetType(Global.System.Collections.Generic.List(Of String))
            ' Wrapping through a static AttachShadow happens only when the declared field type
            ' derives from BaseShadow. Any other value is returned as fetched.
            If fieldType.IsSubclassOf(GetType(BaseShadow)) Then
                Dim attachMethod As System.Reflection.MethodInfo = fieldType.GetMethod("AttachShadow")
                Dim attachArgs(0) As Object
                attachArgs(0) = fieldValue
                fieldValue = attachMethod.Invoke(Nothing, attachArgs)
            End If
            Return CType(fieldValue,Global.System.Collections.Generic.List(Of String))
        End Get
        Set
            ' Replaces the list reference itself. The target then holds the caller's list object,
            ' so later changes by either side are shared.
            Me.m_privateObject.SetField("_parameterList", value)
        End Set
    End Property
End Class
End Namespace
