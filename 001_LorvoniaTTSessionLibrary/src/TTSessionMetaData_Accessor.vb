' Exposes the members of the wrapped session metadata class, non-public ones included, to unit
' tests by forwarding each call through reflection. Each forwarding member builds an array of
' parameter types and a parallel array of argument values, then asks the inherited PrivateObject
' to invoke the like-named method or property accessor on the wrapped instance, so overload choice
' depends on those types matching the target's signature exactly. Fields are read and written
' directly with GetField and SetField, so none of the target's own property code runs for them.
' Nested classes wrap the target's nested delegate, seat and enum types the same way, and values
' crossing between a wrapper and its target are unwrapped to Target or rewrapped with
' AttachShadow. A wrapper must be bound to an existing instance, through AttachShadow or the
' constructor, before any instance member is used.
Imports Microsoft.VisualStudio.TestTools.UnitTesting
''' <summary>
''' Tags the class with the full name of the type it mirrors; run-time lookups go through
''' m_privateType below, which is built from the same name, so both strings must change together if
''' the target type is renamed or moved.
''' </summary>
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSessionMetaData")>  _
Public Class TTSessionMetaData_Accessor
    Inherits BaseShadow
    
    ''' <summary>
    ''' Shared by every wrapper instance and read by AttachShadow and ShadowedType. Each nested
    ''' shadow class declares its own field of this name, and inside those classes that nearer
    ''' declaration hides this one.
    ''' </summary>
    Protected Shared m_privateType As PrivateType
    
    ''' <summary>
    ''' Runs once, before the first use of any member of this class. If the assembly or the type
    ''' cannot be resolved by name, the failure surfaces as a TypeInitializationException on that
    ''' first use and on every later use in the same application domain.
    ''' </summary>
    Shared Sub New()
        ' PrivateType resolves by display name and full type name rather than by a compile-time
        ' reference, so both strings must match the loaded library exactly or resolution fails.
        m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSessionMetaData")
    End Sub
    
    ''' <summary>
    ''' Keeps the already-bound PrivateObject in the base class as m_privateObject, which every
    ''' forwarding member below calls into. AttachShadow is the usual route, because it binds the
    ''' object to m_privateType and not to whatever type the instance reports at run time.
    ''' </summary>
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub
    
    ''' <summary>
    ''' Gives tests a handle on the target type itself, for example to read shared non-public fields
    ''' with GetStaticField when no instance exists.
    ''' </summary>
    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    ''' <summary>
    ''' Each call creates a fresh wrapper; wrappers created over the same object all read and write
    ''' that one object's state, so none of them holds a copy.
    ''' </summary>
    Public Shared Function AttachShadow(ByVal o As Object) As TTSessionMetaData_Accessor
        Return New TTSessionMetaData_Accessor(New PrivateObject(o, m_privateType))
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RaiseMassChangeStart@0")>  _
     Public Sub RaiseMassChangeStart()
        ' In Visual Basic New Type(-1) {} is a zero-length array, since the bound is the upper
        ' index; an empty type list makes Invoke look for the overload that takes no parameters.
        Dim oArgumentTypes as Type() = New Type(-1) {}
        Dim oArgumentArray as Object() = New Object(-1) {}
        ' Runs synchronously on the wrapped instance and returns nothing, so any effect has to be
        ' observed through other members afterwards.
        m_privateObject.Invoke("RaiseMassChangeStart", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RaiseMassChangeEnd@0")>  _
     Public Sub RaiseMassChangeEnd()
        Dim oArgumentTypes as Type() = New Type(-1) {}
        Dim oArgumentArray as Object() = New Object(-1) {}
        ' Uses the same empty-argument lookup as RaiseMassChangeStart; this wrapper enforces no
        ' pairing or order between the two, so a test that needs both must make both calls itself.
        m_privateObject.Invoke("RaiseMassChangeEnd", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
    End Sub
    
    ''' <summary>
    ''' Declared Default, so a test can write accessor("key") to read or assign through the target's
    ''' get_ and set_QuestionListSource accessors, with the String argument acting as the key.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("QuestionListSource")>  _
     Default Public Property QuestionListSource(ByVal field As String) As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_QuestionListSource@1")> Get
            ' New Type(0) {} has exactly one slot, index 0, which holds the key's type; a
            ' two-parameter call such as the setter below uses New Type(1) {} for two slots.
            Dim oArgumentTypes as Type() = New Type(0) {}
            Dim oArgumentArray as Object() = New Object(0) {}
            oArgumentTypes(0) = GetType(String)
            oArgumentArray(0) = field
            ' The target getter is found by the single-String signature; if the target's key
            ' parameter had another type, no accessor would match and Invoke would fail to find
            ' one.
            Return CType(m_privateObject.Invoke("get_QuestionListSource", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),String)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_QuestionListSource@2")> Set
            ' Indexed-property setters in .NET take the index arguments first and the new value
            ' last, so slot 0 carries the key and slot 1 the value; swapping them would still
            ' match the (String, String) signature but would store under the wrong key.
            Dim oArgumentTypes as Type() = New Type(1) {}
            Dim oArgumentArray as Object() = New Object(1) {}
            oArgumentTypes(0) = GetType(String)
            oArgumentTypes(1) = GetType(String)
            oArgumentArray(0) = field
            oArgumentArray(1) = value
            m_privateObject.Invoke("set_QuestionListSource", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
        End Set
    End Property
    
    ''' <summary>
    ''' The list is returned exactly as the target's getter supplies it; the wrapper makes no copy,
    ''' so edits reach the target only when the getter handed out its own stored list.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Tags")>  _
     Public ReadOnly Property Tags() As List(Of String)
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Tags@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_Tags", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),List(Of String))
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsOverriden")>  _
     Public ReadOnly Property IsOverriden() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsOverriden@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            ' CType turns the boxed result back into Boolean; a Nothing result converts to False
            ' under Visual Basic rules instead of raising an error.
            Return CType(m_privateObject.Invoke("get_IsOverriden", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Boolean)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsManual")>  _
     Public ReadOnly Property IsManual() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsManual@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_IsManual", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Boolean)
        End Get
    End Property
    
    ''' <summary>
    ''' Only a getter is shadowed for this count, so the wrapper offers no direct way to set it.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ResponderCount")>  _
     Public ReadOnly Property ResponderCount() As Integer
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ResponderCount@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_ResponderCount", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Integer)
        End Get
    End Property
    
    ''' <summary>
    ''' Writing here goes through the target's set_IsExcluded accessor and whatever that accessor
    ''' does, unlike the _isExcluded shadow further down, which writes storage directly.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsExcluded")>  _
     Public Property IsExcluded() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsExcluded@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_IsExcluded", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Boolean)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_IsExcluded@1")> Set
            Dim oArgumentTypes as Type() = New Type(0) {}
            Dim oArgumentArray as Object() = New Object(0) {}
            oArgumentTypes(0) = GetType(Boolean)
            oArgumentArray(0) = value
            m_privateObject.Invoke("set_IsExcluded", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
        End Set
    End Property
    
    ''' <summary>
    ''' Only a getter is shadowed; no set_IsDirty is available through this wrapper.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsDirty")>  _
     Public ReadOnly Property IsDirty() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsDirty@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_IsDirty", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Boolean)
        End Get
    End Property
    
    ''' <summary>
    ''' Get and set both move whole SortedList references; the setter hands the caller's list to
    ''' set_LMSProperties, and whether the target keeps that reference or copies it is decided by
    ''' the target's setter.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LMSProperties")>  _
     Public Property LMSProperties() As SortedList(Of String, String)
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_LMSProperties@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_LMSProperties", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),SortedList(Of String, String))
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_LMSProperties@1")> Set
            Dim oArgumentTypes as Type() = New Type(0) {}
            Dim oArgumentArray as Object() = New Object(0) {}
            oArgumentTypes(0) = GetType(SortedList(Of String, String))
            oArgumentArray(0) = value
            m_privateObject.Invoke("set_LMSProperties", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
        End Set
    End Property
    
    ''' <summary>
    ''' The square brackets are Visual Basic name escaping and do not change the name; the call
    ''' reaches the target member literally named get_LMSProperty with one String argument.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_LMSProperty@1")>  _
     Public Function [get_LMSProperty](ByVal name As String) As String
        Dim oArgumentTypes as Type() = New Type(0) {}
        Dim oArgumentArray as Object() = New Object(0) {}
        oArgumentTypes(0) = GetType(String)
        oArgumentArray(0) = name
        Return CType(m_privateObject.Invoke("get_LMSProperty", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),String)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_LMSProperty@2")>  _
     Public Sub [set_LMSProperty](ByVal name As String, ByVal value As String)
        Dim oArgumentTypes as Type() = New Type(1) {}
        Dim oArgumentArray as Object() = New Object(1) {}
        oArgumentTypes(0) = GetType(String)
        oArgumentTypes(1) = GetType(String)
        oArgumentArray(0) = name
        oArgumentArray(1) = value
        m_privateObject.Invoke("set_LMSProperty", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
    End Sub
    
    ''' <summary>
    ''' Declared as Nullable(Of Date) so a test can read or assign Nothing; in the getter, a Nothing
    ''' result converts to a Nullable that has no value.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LastUpload")>  _
     Public Property LastUpload() As Global.System.Nullable(Of Date)
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_LastUpload@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_LastUpload", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Global.System.Nullable(Of Date))
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_LastUpload@1")> Set
            Dim oArgumentTypes as Type() = New Type(0) {}
            Dim oArgumentArray as Object() = New Object(0) {}
            ' Boxing a Nullable with no value puts Nothing in the argument slot, and the explicit
            ' type in slot 0 is what still lets Invoke find the setter, since a Nothing argument
            ' carries no type of its own.
            oArgumentTypes(0) = GetType(Global.System.Nullable(Of Date))
            oArgumentArray(0) = value
            m_privateObject.Invoke("set_LastUpload", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
        End Set
    End Property
    
    ''' <summary>
    ''' Takes no arguments and returns nothing, so whatever it changes can only be checked through
    ''' other members afterwards.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("MakeDirty@0")>  _
     Public Sub MakeDirty()
        Dim oArgumentTypes as Type() = New Type(-1) {}
        Dim oArgumentArray as Object() = New Object(-1) {}
        m_privateObject.Invoke("MakeDirty", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
    End Sub
    
    ''' <summary>
    ''' Same shape as MakeDirty; the wrapper imposes no order between the two calls.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("MakeClean@0")>  _
     Public Sub MakeClean()
        Dim oArgumentTypes as Type() = New Type(-1) {}
        Dim oArgumentArray as Object() = New Object(-1) {}
        m_privateObject.Invoke("MakeClean", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("UpdateableScores")>  _
     Public Property UpdateableScores() As Integer
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_UpdateableScores@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            ' Member names travel as plain strings, so renaming a member on either side breaks the
            ' call at run time rather than at build time; spelling must match the target exactly.
            Return CType(m_privateObject.Invoke("get_UpdateableScores", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Integer)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_UpdateableScores@1")> Set
            Dim oArgumentTypes as Type() = New Type(0) {}
            Dim oArgumentArray as Object() = New Object(0) {}
            oArgumentTypes(0) = GetType(Integer)
            oArgumentArray(0) = value
            m_privateObject.Invoke("set_UpdateableScores", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
        End Set
    End Property
    
    ''' <summary>
    ''' TTGradeEntry is referenced directly rather than through a shadow, so the entry passed in and
    ''' the one returned are real target objects that need no unwrapping.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("UnassignDevice@1")>  _
     Public Function UnassignDevice(ByVal oSource As TTGradeEntry) As TTGradeEntry
        Dim oArgumentTypes as Type() = New Type(0) {}
        Dim oArgumentArray as Object() = New Object(0) {}
        oArgumentTypes(0) = GetType(TTGradeEntry)
        oArgumentArray(0) = oSource
        Return CType(m_privateObject.Invoke("UnassignDevice", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),TTGradeEntry)
    End Function
    
    ''' <summary>
    ''' Both parameters have the same type, so the lookup cannot tell them apart: slot 0 must be the
    ''' unassigned entry and slot 1 the participant entry, and swapping them still matches the
    ''' signature.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AssignDeviceToParticipant@2")>  _
     Public Function AssignDeviceToParticipant(ByVal oUnassigned As TTGradeEntry, ByVal oParticipant As TTGradeEntry) As TTGradeEntry
        Dim oArgumentTypes as Type() = New Type(1) {}
        Dim oArgumentArray as Object() = New Object(1) {}
        oArgumentTypes(0) = GetType(TTGradeEntry)
        oArgumentTypes(1) = GetType(TTGradeEntry)
        oArgumentArray(0) = oUnassigned
        oArgumentArray(1) = oParticipant
        Return CType(m_privateObject.Invoke("AssignDeviceToParticipant", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),TTGradeEntry)
    End Function
    
    ''' <summary>
    ''' The enumerable is returned unevaluated; if the target produces it lazily, each iteration
    ''' sees the target's state at the moment it runs, not at the moment of this call.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GradeEntries")>  _
     Public ReadOnly Property GradeEntries() As IEnumerable(Of TTGradeEntry)
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_GradeEntries@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_GradeEntries", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),IEnumerable(Of TTGradeEntry))
        End Get
    End Property
    
    ''' <summary>
    ''' This overload and the Integer one below carry the same shadow tag, get_GradeEntry@1; Invoke
    ''' tells them apart only by the type in slot 0, String here and Integer there.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_GradeEntry@1")>  _
     Public Function [get_GradeEntry](ByVal oID As String) As TTGradeEntry
        Dim oArgumentTypes as Type() = New Type(0) {}
        Dim oArgumentArray as Object() = New Object(0) {}
        oArgumentTypes(0) = GetType(String)
        oArgumentArray(0) = oID
        Return CType(m_privateObject.Invoke("get_GradeEntry", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),TTGradeEntry)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GradeEntryCount")>  _
     Public ReadOnly Property GradeEntryCount() As Integer
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_GradeEntryCount@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_GradeEntryCount", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Integer)
        End Get
    End Property
    
    ''' <summary>
    ''' Selects the Integer-keyed overload by putting GetType(Integer) in slot 0; the index value
    ''' arrives boxed, and any range rule on it is enforced inside the target.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_GradeEntry@1")>  _
     Public Function [get_GradeEntry](ByVal index As Integer) As TTGradeEntry
        Dim oArgumentTypes as Type() = New Type(0) {}
        Dim oArgumentArray as Object() = New Object(0) {}
        oArgumentTypes(0) = GetType(Integer)
        oArgumentArray(0) = index
        Return CType(m_privateObject.Invoke("get_GradeEntry", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),TTGradeEntry)
    End Function
    
    ''' <summary>
    ''' If the target returns Nothing, CType passes it through unchanged, so a test gets Nothing
    ''' back instead of an exception and should check for it.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("FindUnassignedGradeEntry@1")>  _
     Public Function FindUnassignedGradeEntry(ByVal sDeviceID As String) As TTGradeEntry
        Dim oArgumentTypes as Type() = New Type(0) {}
        Dim oArgumentArray as Object() = New Object(0) {}
        oArgumentTypes(0) = GetType(String)
        oArgumentArray(0) = sDeviceID
        Return CType(m_privateObject.Invoke("FindUnassignedGradeEntry", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),TTGradeEntry)
    End Function
    
    ''' <summary>
    ''' Shares the single-String argument shape of FindUnassignedGradeEntry but calls a different
    ''' target method, chosen by name only.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("FindGradeEntryByDeviceID@1")>  _
     Public Function FindGradeEntryByDeviceID(ByVal sDeviceID As String) As TTGradeEntry
        Dim oArgumentTypes as Type() = New Type(0) {}
        Dim oArgumentArray as Object() = New Object(0) {}
        oArgumentTypes(0) = GetType(String)
        oArgumentArray(0) = sDeviceID
        Return CType(m_privateObject.Invoke("FindGradeEntryByDeviceID", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),TTGradeEntry)
    End Function
    
    ''' <summary>
    ''' Two AddGradeEntry overloads share the tag and differ only by slot-0 type, TTParticipant here
    ''' and TTGradeEntry below; a literal Nothing argument must be cast to one of those types, or
    ''' Visual Basic reports an ambiguous call.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddGradeEntry@1")>  _
     Public Function AddGradeEntry(ByVal oPart As TTParticipant) As TTGradeEntry
        Dim oArgumentTypes as Type() = New Type(0) {}
        Dim oArgumentArray as Object() = New Object(0) {}
        oArgumentTypes(0) = GetType(TTParticipant)
        oArgumentArray(0) = oPart
        Return CType(m_privateObject.Invoke("AddGradeEntry", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),TTGradeEntry)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddGradeEntry@1")>  _
     Public Function AddGradeEntry(ByVal oGradeEntry As TTGradeEntry) As TTGradeEntry
        Dim oArgumentTypes as Type() = New Type(0) {}
        Dim oArgumentArray as Object() = New Object(0) {}
        oArgumentTypes(0) = GetType(TTGradeEntry)
        oArgumentArray(0) = oGradeEntry
        Return CType(m_privateObject.Invoke("AddGradeEntry", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),TTGradeEntry)
    End Function
    
    ''' <summary>
    ''' Passes the given entry object to the target as is; which stored entry matches it is decided
    ''' by the target's own comparison.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RemoveGradeEntry@1")>  _
     Public Sub RemoveGradeEntry(ByVal oGradeEntry As TTGradeEntry)
        Dim oArgumentTypes as Type() = New Type(0) {}
        Dim oArgumentArray as Object() = New Object(0) {}
        oArgumentTypes(0) = GetType(TTGradeEntry)
        oArgumentArray(0) = oGradeEntry
        m_privateObject.Invoke("RemoveGradeEntry", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
    End Sub
    
    ''' <summary>
    ''' Read-only through this wrapper; the count is computed or stored wholly on the target side.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ActiveParticipantsCount")>  _
     Public ReadOnly Property ActiveParticipantsCount() As Integer
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ActiveParticipantsCount@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_ActiveParticipantsCount", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Integer)
        End Get
    End Property
    
    ''' <summary>
    ''' Write-only here because only the setter is shadowed; the _instructorSeatCount field shadow
    ''' near the end is the readable route to the stored number.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("InstructorSeatCount")>  _
     Public WriteOnly Property InstructorSeatCount() As Integer
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_InstructorSeatCount@1")> Set
            Dim oArgumentTypes as Type() = New Type(0) {}
            Dim oArgumentArray as Object() = New Object(0) {}
            oArgumentTypes(0) = GetType(Integer)
            oArgumentArray(0) = value
            m_privateObject.Invoke("set_InstructorSeatCount", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
        End Set
    End Property
    
    ''' <summary>
    ''' Argument order follows the parameter list, the master participant list first and then the
    ''' seat count as an Integer; the count is passed unchecked, so any range rule lives in the
    ''' target.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AllocateInstructorSeats@2")>  _
     Public Sub AllocateInstructorSeats(ByVal masterList As TTParticipantList, ByVal seatCount As Integer)
        Dim oArgumentTypes as Type() = New Type(1) {}
        Dim oArgumentArray as Object() = New Object(1) {}
        oArgumentTypes(0) = GetType(TTParticipantList)
        oArgumentTypes(1) = GetType(Integer)
        oArgumentArray(0) = masterList
        oArgumentArray(1) = seatCount
        m_privateObject.Invoke("AllocateInstructorSeats", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
    End Sub
    
    ''' <summary>
    ''' Forwards a single grade entry; the result of the call is visible only through other members,
    ''' since nothing is returned.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("UnallocateSeat@1")>  _
     Public Sub UnallocateSeat(ByVal oGradeEntry As TTGradeEntry)
        Dim oArgumentTypes as Type() = New Type(0) {}
        Dim oArgumentArray as Object() = New Object(0) {}
        oArgumentTypes(0) = GetType(TTGradeEntry)
        oArgumentArray(0) = oGradeEntry
        m_privateObject.Invoke("UnallocateSeat", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
    End Sub
    
    ''' <summary>
    ''' Doubles come back boxed and are unboxed by CType; a Nothing result would convert to 0.0
    ''' under Visual Basic conversion rules.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TotalPoints")>  _
     Public ReadOnly Property TotalPoints() As Double
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_TotalPoints@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_TotalPoints", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Double)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Points")>  _
     Public ReadOnly Property Points() As Double
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Points@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_Points", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Double)
        End Get
    End Property
    
    ''' <summary>
    ''' Threshold and the points property below are plain get and set pairs of Doubles forwarded by
    ''' name; no validation happens in the wrapper.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ParticipationThreshold")>  _
     Public Property ParticipationThreshold() As Double
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ParticipationThreshold@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_ParticipationThreshold", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Double)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_ParticipationThreshold@1")> Set
            Dim oArgumentTypes as Type() = New Type(0) {}
            Dim oArgumentArray as Object() = New Object(0) {}
            oArgumentTypes(0) = GetType(Double)
            oArgumentArray(0) = value
            m_privateObject.Invoke("set_ParticipationThreshold", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ParticipationPoints")>  _
     Public Property ParticipationPoints() As Double
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ParticipationPoints@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_ParticipationPoints", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Double)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_ParticipationPoints@1")> Set
            Dim oArgumentTypes as Type() = New Type(0) {}
            Dim oArgumentArray as Object() = New Object(0) {}
            oArgumentTypes(0) = GetType(Double)
            oArgumentArray(0) = value
            m_privateObject.Invoke("set_ParticipationPoints", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
        End Set
    End Property
    
    ''' <summary>
    ''' Passes the Double as given, and UnsetMaxPoints below takes no arguments; the wrapper keeps
    ''' no state of its own between the two calls.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("OverrideMaxPoints@1")>  _
     Public Sub OverrideMaxPoints(ByVal dValue As Double)
        Dim oArgumentTypes as Type() = New Type(0) {}
        Dim oArgumentArray as Object() = New Object(0) {}
        oArgumentTypes(0) = GetType(Double)
        oArgumentArray(0) = dValue
        m_privateObject.Invoke("OverrideMaxPoints", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("UnsetMaxPoints@0")>  _
     Public Sub UnsetMaxPoints()
        Dim oArgumentTypes as Type() = New Type(-1) {}
        Dim oArgumentArray as Object() = New Object(-1) {}
        m_privateObject.Invoke("UnsetMaxPoints", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
    End Sub
    
    ''' <summary>
    ''' Averages are read-only here, so a test sets up entries or points through other members
    ''' before reading them.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AveragePoints")>  _
     Public ReadOnly Property AveragePoints() As Double
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_AveragePoints@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_AveragePoints", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Double)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AverageScore")>  _
     Public ReadOnly Property AverageScore() As Double
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_AverageScore@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_AverageScore", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Double)
        End Get
    End Property
    
    ''' <summary>
    ''' The session argument is a real TTSession object, not a shadow, and is passed straight
    ''' through.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Update@1")>  _
     Public Sub Update(ByVal oSession As TTSession)
        Dim oArgumentTypes as Type() = New Type(0) {}
        Dim oArgumentArray as Object() = New Object(0) {}
        oArgumentTypes(0) = GetType(TTSession)
        oArgumentArray(0) = oSession
        m_privateObject.Invoke("Update", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
    End Sub
    
    ''' <summary>
    ''' Returns a SortedList produced by the target; the wrapper neither copies nor retains it.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CopyQuestionListSource@0")>  _
     Public Function CopyQuestionListSource() As SortedList(Of String, String)
        Dim oArgumentTypes as Type() = New Type(-1) {}
        Dim oArgumentArray as Object() = New Object(-1) {}
        Return CType(m_privateObject.Invoke("CopyQuestionListSource", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),SortedList(Of String, String))
    End Function
    
    ''' <summary>
    ''' The empty type list selects the parameterless Save overload; the wrapper keeps no reference
    ''' to the returned MemoryStream, so disposing it falls to the caller.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@0")>  _
     Public Function Save() As IO.MemoryStream
        Dim oArgumentTypes as Type() = New Type(-1) {}
        Dim oArgumentArray as Object() = New Object(-1) {}
        Return CType(m_privateObject.Invoke("Save", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),IO.MemoryStream)
    End Function
    
    ''' <summary>
    ''' The XmlWriter is passed ByRef, so the target may replace it; the updated reference is copied
    ''' back into the caller's variable after the call.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@1")>  _
     Public Sub Save(ByRef xWriter As Xml.XmlWriter)
        Dim oArgumentTypes as Type() = New Type(0) {}
        Dim oArgumentArray as Object() = New Object(0) {}
        ' A ByRef parameter has a distinct reflected type, so the lookup must use the ByRef form
        ' of XmlWriter; with the plain type the ByRef overload of Save would not be found.
        oArgumentTypes(0) = BaseShadow.MakeByRefType(GetType(Xml.XmlWriter))
        oArgumentArray(0) = xWriter
        m_privateObject.Invoke("Save", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
        ' Reflection writes ByRef results back into the argument array, so slot 0 now holds
        ' whatever writer the target left there; copying it out completes the ByRef contract for
        ' the caller.
        xWriter = CType(oArgumentArray(0),Xml.XmlWriter)
    End Sub
    
    ''' <summary>
    ''' Returns the target's Boolean result, converting a Nothing result to False; the stream is
    ''' passed as given, so its position and disposal stay with the caller.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LoadFile@1")>  _
     Public Function LoadFile(ByVal sData As IO.Stream) As Boolean
        Dim oArgumentTypes as Type() = New Type(0) {}
        Dim oArgumentArray as Object() = New Object(0) {}
        oArgumentTypes(0) = GetType(IO.Stream)
        oArgumentArray(0) = sData
        Return CType(m_privateObject.Invoke("LoadFile", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Boolean)
    End Function
    
    ''' <summary>
    ''' Takes an XmlReader ByVal, unlike Save, so no value is copied back; the reader's position
    ''' after the call is wherever the target leaves it.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Load@1")>  _
     Public Sub Load(ByVal srData As Xml.XmlReader)
        Dim oArgumentTypes as Type() = New Type(0) {}
        Dim oArgumentArray as Object() = New Object(0) {}
        oArgumentTypes(0) = GetType(Xml.XmlReader)
        oArgumentArray(0) = srData
        m_privateObject.Invoke("Load", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
    End Sub
    
    ''' <summary>
    ''' Guid is a value type, so the getter unboxes a copy and the setter boxes the given value; the
    ''' stored Guid changes only through this setter.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RepositoryGUID")>  _
     Public Property RepositoryGUID() As Guid
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_RepositoryGUID@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_RepositoryGUID", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Guid)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_RepositoryGUID@1")> Set
            Dim oArgumentTypes as Type() = New Type(0) {}
            Dim oArgumentArray as Object() = New Object(0) {}
            oArgumentTypes(0) = GetType(Guid)
            oArgumentArray(0) = value
            m_privateObject.Invoke("set_RepositoryGUID", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
        End Set
    End Property
    
    ''' <summary>
    ''' Name and Description are plain String pairs forwarded by name; Nothing passes through
    ''' unchanged in both directions.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Name")>  _
     Public Property Name() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Name@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_Name", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),String)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_Name@1")> Set
            Dim oArgumentTypes as Type() = New Type(0) {}
            Dim oArgumentArray as Object() = New Object(0) {}
            oArgumentTypes(0) = GetType(String)
            oArgumentArray(0) = value
            m_privateObject.Invoke("set_Name", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Description")>  _
     Public Property Description() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Description@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_Description", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),String)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_Description@1")> Set
            Dim oArgumentTypes as Type() = New Type(0) {}
            Dim oArgumentArray as Object() = New Object(0) {}
            oArgumentTypes(0) = GetType(String)
            oArgumentArray(0) = value
            m_privateObject.Invoke("set_Description", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
        End Set
    End Property
    
    ''' <summary>
    ''' Date is stored and returned as a value, unlike LastUpload, so this property cannot represent
    ''' "no value" and a Nothing result becomes the default Date.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DateCreated")>  _
     Public Property DateCreated() As Date
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_DateCreated@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_DateCreated", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Date)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_DateCreated@1")> Set
            Dim oArgumentTypes as Type() = New Type(0) {}
            Dim oArgumentArray as Object() = New Object(0) {}
            oArgumentTypes(0) = GetType(Date)
            oArgumentArray(0) = value
            m_privateObject.Invoke("set_DateCreated", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CourseID")>  _
     Public Property CourseID() As Guid
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_CourseID@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_CourseID", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Guid)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_CourseID@1")> Set
            Dim oArgumentTypes as Type() = New Type(0) {}
            Dim oArgumentArray as Object() = New Object(0) {}
            oArgumentTypes(0) = GetType(Guid)
            oArgumentArray(0) = value
            m_privateObject.Invoke("set_CourseID", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
        End Set
    End Property
    
    ''' <summary>
    ''' Both accessors forward; whether other members honour the flag is decided inside the target,
    ''' and the wrapper itself never checks it.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsReadOnly")>  _
     Public Property IsReadOnly() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsReadOnly@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_IsReadOnly", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Boolean)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_IsReadOnly@1")> Set
            Dim oArgumentTypes as Type() = New Type(0) {}
            Dim oArgumentArray as Object() = New Object(0) {}
            oArgumentTypes(0) = GetType(Boolean)
            oArgumentArray(0) = value
            m_privateObject.Invoke("set_IsReadOnly", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
        End Set
    End Property
    
    ''' <summary>
    ''' TTSessionType is used directly, not through a shadow, so enum values pass to and from the
    ''' target without wrapping.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SessionType")>  _
     Public Property SessionType() As TTSessionType
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_SessionType@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_SessionType", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),TTSessionType)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_SessionType@1")> Set
            Dim oArgumentTypes as Type() = New Type(0) {}
            Dim oArgumentArray as Object() = New Object(0) {}
            oArgumentTypes(0) = GetType(TTSessionType)
            oArgumentArray(0) = value
            m_privateObject.Invoke("set_SessionType", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("QuestionListGUID")>  _
     Public Property QuestionListGUID() As Guid
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_QuestionListGUID@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_QuestionListGUID", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Guid)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_QuestionListGUID@1")> Set
            Dim oArgumentTypes as Type() = New Type(0) {}
            Dim oArgumentArray as Object() = New Object(0) {}
            oArgumentTypes(0) = GetType(Guid)
            oArgumentArray(0) = value
            m_privateObject.Invoke("set_QuestionListGUID", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
        End Set
    End Property
    
    ''' <summary>
    ''' QuestionCount and PerformancePoints are plain get and set pairs; the wrapper adds no range
    ''' checks on the Integer or the Double.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("QuestionCount")>  _
     Public Property QuestionCount() As Integer
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_QuestionCount@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_QuestionCount", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Integer)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_QuestionCount@1")> Set
            Dim oArgumentTypes as Type() = New Type(0) {}
            Dim oArgumentArray as Object() = New Object(0) {}
            oArgumentTypes(0) = GetType(Integer)
            oArgumentArray(0) = value
            m_privateObject.Invoke("set_QuestionCount", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("PerformancePoints")>  _
     Public Property PerformancePoints() As Double
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_PerformancePoints@0")> Get
            Dim oArgumentTypes as Type() = New Type(-1) {}
            Dim oArgumentArray as Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_PerformancePoints", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Double)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_PerformancePoints@1")> Set
            Dim oArgumentTypes as Type() = New Type(0) {}
            Dim oArgumentArray as Object() = New Object(0) {}
            oArgumentTypes(0) = GetType(Double)
            oArgumentArray(0) = value
            m_privateObject.Invoke("set_PerformancePoints", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
        End Set
    End Property
    
    ''' <summary>
    ''' From here on, members shadow fields rather than properties: GetField and SetField read and
    ''' write storage by name, so the target's property code and any bookkeeping tied to it are
    ''' skipped.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_isExcluded")>  _
     Public Property _isExcluded() As Boolean
        Get
            ' GetField reads the field regardless of its access level; a Nothing result converts
            ' to False.
            Return CType(m_privateObject.GetField("_isExcluded"),Boolean)
        End Get
        Set
            ' The value is boxed and stored as it is; SetField performs no conversion, so its type
            ' has to match the field's declared type.
            m_privateObject.SetField("_isExcluded", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_isManual")>  _
     Public Property _isManual() As Boolean
        Get
            Return CType(m_privateObject.GetField("_isManual"),Boolean)
        End Get
        Set
            m_privateObject.SetField("_isManual", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_isDirty")>  _
     Public Property _isDirty() As Boolean
        Get
            Return CType(m_privateObject.GetField("_isDirty"),Boolean)
        End Get
        Set
            m_privateObject.SetField("_isDirty", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_isOverriden")>  _
     Public Property _isOverriden() As Boolean
        Get
            Return CType(m_privateObject.GetField("_isOverriden"),Boolean)
        End Get
        Set
            m_privateObject.SetField("_isOverriden", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_lmsProperties")>  _
     Public Property _lmsProperties() As SortedList(Of String, String)
        Get
            ' The field is fetched as Object first so it can be rewrapped when its declared type
            ' is itself a shadow class; otherwise the object is returned as it is.
            Dim value As Object = m_privateObject.GetField("_lmsProperties")
            Dim shadowType as Type = GetType(SortedList(Of String, String)) 
            ' The check only rewraps when the declared type derives from BaseShadow; for
            ' SortedList(Of String, String) the raw field object goes straight to the cast below.
            If shadowType.IsSubclassOf(GetType(Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim attachMethod as System.Reflection.MethodInfo = shadowType.GetMethod("AttachShadow")
                value = attachMethod.Invoke(Nothing, New Object(0) { value })
            End If
            Return CType(value,SortedList(Of String, String))
        End Get
        Set
            ' Replaces the field's reference with the given list; the previous list is no longer
            ' held by the target, and no target code runs.
            m_privateObject.SetField("_lmsProperties", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_questionListSource")>  _
     Public Property _questionListSource() As SortedList(Of String, String)
        Get
            Dim value As Object = m_privateObject.GetField("_questionListSource")
            Dim shadowType as Type = GetType(SortedList(Of String, String)) 
            If shadowType.IsSubclassOf(GetType(Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim attachMethod as System.Reflection.MethodInfo = shadowType.GetMethod("AttachShadow")
                value = attachMethod.Invoke(Nothing, New Object(0) { value })
            End If
            Return CType(value,SortedList(Of String, String))
        End Get
        Set
            m_privateObject.SetField("_questionListSource", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_tags")>  _
     Public Property _tags() As List(Of String)
        Get
            Dim value As Object = m_privateObject.GetField("_tags")
            Dim shadowType as Type = GetType(List(Of String)) 
            If shadowType.IsSubclassOf(GetType(Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim attachMethod as System.Reflection.MethodInfo = shadowType.GetMethod("AttachShadow")
                value = attachMethod.Invoke(Nothing, New Object(0) { value })
            End If
            Return CType(value,List(Of String))
        End Get
        Set
            m_privateObject.SetField("_tags", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_participationThreshold")>  _
     Public Property _participationThreshold() As Double
        Get
            Return CType(m_privateObject.GetField("_participationThreshold"),Double)
        End Get
        Set
            m_privateObject.SetField("_participationThreshold", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_participationPoints")>  _
     Public Property _participationPoints() As Double
        Get
            Return CType(m_privateObject.GetField("_participationPoints"),Double)
        End Get
        Set
            m_privateObject.SetField("_participationPoints", value)
        End Set
    End Property
    
    ''' <summary>
    ''' Write-only because only a setter is shadowed here; the LastUpload property above is the
    ''' readable counterpart through the target's getter.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_lastUploadTime")>  _
     Public WriteOnly Property _lastUploadTime() As Global.System.Nullable(Of Date)
        Set
            m_privateObject.SetField("_lastUploadTime", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_updatableScores")>  _
     Public Property _updatableScores() As Integer
        Get
            Return CType(m_privateObject.GetField("_updatableScores"),Integer)
        End Get
        Set
            m_privateObject.SetField("_updatableScores", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_overridenPoints")>  _
     Public Property _overridenPoints() As Double
        Get
            Return CType(m_privateObject.GetField("_overridenPoints"),Double)
        End Get
        Set
            m_privateObject.SetField("_overridenPoints", value)
        End Set
    End Property
    
    ''' <summary>
    ''' The setters for _gradeEntries, _idLookup and _deviceLookup are independent: each replaces
    ''' only its own field, so swapping one collection leaves the other two as they were.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_gradeEntries")>  _
     Public Property _gradeEntries() As List(Of TTGradeEntry)
        Get
            Dim value As Object = m_privateObject.GetField("_gradeEntries")
            Dim shadowType as Type = GetType(List(Of TTGradeEntry)) 
            If shadowType.IsSubclassOf(GetType(Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim attachMethod as System.Reflection.MethodInfo = shadowType.GetMethod("AttachShadow")
                value = attachMethod.Invoke(Nothing, New Object(0) { value })
            End If
            Return CType(value,List(Of TTGradeEntry))
        End Get
        Set
            m_privateObject.SetField("_gradeEntries", value)
        End Set
    End Property
    
    ''' <summary>
    ''' Keyed by String and holding real TTGradeEntry objects, so entries returned here are the same
    ''' objects the target stores.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_idLookup")>  _
     Public Property _idLookup() As SortedList(Of String, TTGradeEntry)
        Get
            Dim value As Object = m_privateObject.GetField("_idLookup")
            Dim shadowType as Type = GetType(SortedList(Of String, TTGradeEntry)) 
            If shadowType.IsSubclassOf(GetType(Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim attachMethod as System.Reflection.MethodInfo = shadowType.GetMethod("AttachShadow")
                value = attachMethod.Invoke(Nothing, New Object(0) { value })
            End If
            Return CType(value,SortedList(Of String, TTGradeEntry))
        End Get
        Set
            m_privateObject.SetField("_idLookup", value)
        End Set
    End Property
    
    ''' <summary>
    ''' Same shape as _idLookup; reading it through the getter returns the live list object rather
    ''' than a snapshot.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_deviceLookup")>  _
     Public Property _deviceLookup() As SortedList(Of String, TTGradeEntry)
        Get
            Dim value As Object = m_privateObject.GetField("_deviceLookup")
            Dim shadowType as Type = GetType(SortedList(Of String, TTGradeEntry)) 
            If shadowType.IsSubclassOf(GetType(Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim attachMethod as System.Reflection.MethodInfo = shadowType.GetMethod("AttachShadow")
                value = attachMethod.Invoke(Nothing, New Object(0) { value })
            End If
            Return CType(value,SortedList(Of String, TTGradeEntry))
        End Get
        Set
            m_privateObject.SetField("_deviceLookup", value)
        End Set
    End Property
    
    ''' <summary>
    ''' Read and written directly, which skips the target's set_InstructorSeatCount accessor that
    ''' the InstructorSeatCount property uses.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_instructorSeatCount")>  _
     Public Property _instructorSeatCount() As Integer
        Get
            Return CType(m_privateObject.GetField("_instructorSeatCount"),Integer)
        End Get
        Set
            m_privateObject.SetField("_instructorSeatCount", value)
        End Set
    End Property
    
    ''' <summary>
    ''' The element type is this wrapper's nested LicenseSeat shadow, while the field holds the
    ''' target's own LicenseSeat type.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("instructorSeatList")>  _
     Public Property instructorSeatList() As List(Of LicenseSeat)
        Get
            Dim value As Object = m_privateObject.GetField("instructorSeatList")
            ' The subclass test uses the target's list type, which does not derive from
            ' BaseShadow, so the value goes to the cast below without rewrapping.
            Dim shadowType as Type = GetType(List(Of TTSessionMetaData.LicenseSeat)) 
            If shadowType.IsSubclassOf(GetType(Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim attachMethod as System.Reflection.MethodInfo = shadowType.GetMethod("AttachShadow")
                value = attachMethod.Invoke(Nothing, New Object(0) { value })
            End If
            Return CType(value,List(Of LicenseSeat))
        End Get
        Set
            ' Any shadow passed in is swapped for its Target before storing, so the field receives
            ' a target object; a value that is not a shadow is stored as is.
            Dim fieldValue As Object = value
            If TypeOf fieldValue Is BaseShadow Then
                fieldValue = CType(fieldValue, BaseShadow).Target
            End If
            m_privateObject.SetField("instructorSeatList", fieldValue)
        End Set
    End Property
    
    ''' <summary>
    ''' Wraps the target's nested delegate type so tests can call it by name; each method forwards
    ''' to the delegate's own BeginInvoke, EndInvoke or Invoke.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSessionMetaData+UploadStatusChangedEventHandler")>  _
    Public Class UploadStatusChangedEventHandler
        Inherits BaseShadow
        
        ''' <summary>
        ''' This nearer field hides the outer class's m_privateType, so AttachShadow and
        ''' ShadowedType in this class bind to the delegate type, not to the session metadata type.
        ''' </summary>
        Protected Shared m_privateType As PrivateType
        
        Shared Sub New()
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSessionMetaData+UploadStatusChangedEventHandler")
        End Sub
        
        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub
        
        Public Shared ReadOnly Property ShadowedType() As PrivateType
            Get
                Return m_privateType
            End Get
        End Property
        
        Public Shared Function AttachShadow(ByVal o As Object) As UploadStatusChangedEventHandler
            ' Wraps an existing delegate instance; the wrapper does not create or copy the
            ' delegate, so calls run the handlers that instance already holds.
            Return New UploadStatusChangedEventHandler(New PrivateObject(o, m_privateType))
        End Function
        
        ''' <summary>
        ''' Follows the delegate asynchronous pattern: the session, the completion callback and a
        ''' state object go in, and the IAsyncResult returned must later be passed to EndInvoke.
        ''' </summary>
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BeginInvoke@3")>  _
         Public Overridable Function BeginInvoke(ByVal session As TTSessionMetaData, ByVal DelegateCallback As Global.System.AsyncCallback, ByVal DelegateAsyncState As Object) As Global.System.IAsyncResult
            Dim oArgumentTypes as Type() = New Type(2) {}
            Dim oArgumentArray as Object() = New Object(2) {}
            oArgumentTypes(0) = GetType(TTSessionMetaData)
            oArgumentTypes(1) = GetType(Global.System.AsyncCallback)
            oArgumentTypes(2) = GetType(Object)
            oArgumentArray(0) = session
            oArgumentArray(1) = DelegateCallback
            oArgumentArray(2) = DelegateAsyncState
            ' A state object that is itself a shadow is swapped for its Target, so the callback
            ' receives the target object; other state objects pass through as they are.
            If TypeOf DelegateAsyncState Is BaseShadow Then
                oArgumentArray(2) = CType(DelegateAsyncState, BaseShadow).Target
            End If
            Return CType(m_privateObject.Invoke("BeginInvoke", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Global.System.IAsyncResult)
        End Function
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EndInvoke@1")>  _
         Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As Global.System.IAsyncResult)
            Dim oArgumentTypes as Type() = New Type(0) {}
            Dim oArgumentArray as Object() = New Object(0) {}
            oArgumentTypes(0) = GetType(Global.System.IAsyncResult)
            oArgumentArray(0) = DelegateAsyncResult
            m_privateObject.Invoke("EndInvoke", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
        End Sub
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Invoke@1")>  _
         Public Overridable Sub Invoke(ByVal session As TTSessionMetaData)
            Dim oArgumentTypes as Type() = New Type(0) {}
            Dim oArgumentArray as Object() = New Object(0) {}
            oArgumentTypes(0) = GetType(TTSessionMetaData)
            oArgumentArray(0) = session
            m_privateObject.Invoke("Invoke", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
        End Sub
    End Class
    
    ''' <summary>
    ''' Same shape as UploadStatusChangedEventHandler, but the delegate receives a session Guid
    ''' instead of a session object.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSessionMetaData+MassChangeStartEventHandler")>  _
    Public Class MassChangeStartEventHandler
        Inherits BaseShadow
        
        Protected Shared m_privateType As PrivateType
        
        Shared Sub New()
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSessionMetaData+MassChangeStartEventHandler")
        End Sub
        
        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub
        
        Public Shared ReadOnly Property ShadowedType() As PrivateType
            Get
                Return m_privateType
            End Get
        End Property
        
        Public Shared Function AttachShadow(ByVal o As Object) As MassChangeStartEventHandler
            Return New MassChangeStartEventHandler(New PrivateObject(o, m_privateType))
        End Function
        
        ''' <summary>
        ''' The Guid is boxed into slot 0; the callback and state follow in slots 1 and 2, with the
        ''' same state unwrapping as in the other delegate shadows.
        ''' </summary>
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BeginInvoke@3")>  _
         Public Overridable Function BeginInvoke(ByVal sessionId As Guid, ByVal DelegateCallback As Global.System.AsyncCallback, ByVal DelegateAsyncState As Object) As Global.System.IAsyncResult
            Dim oArgumentTypes as Type() = New Type(2) {}
            Dim oArgumentArray as Object() = New Object(2) {}
            oArgumentTypes(0) = GetType(Guid)
            oArgumentTypes(1) = GetType(Global.System.AsyncCallback)
            oArgumentTypes(2) = GetType(Object)
            oArgumentArray(0) = sessionId
            oArgumentArray(1) = DelegateCallback
            oArgumentArray(2) = DelegateAsyncState
            If TypeOf DelegateAsyncState Is BaseShadow Then
                oArgumentArray(2) = CType(DelegateAsyncState, BaseShadow).Target
            End If
            Return CType(m_privateObject.Invoke("BeginInvoke", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Global.System.IAsyncResult)
        End Function
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EndInvoke@1")>  _
         Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As Global.System.IAsyncResult)
            Dim oArgumentTypes as Type() = New Type(0) {}
            Dim oArgumentArray as Object() = New Object(0) {}
            oArgumentTypes(0) = GetType(Global.System.IAsyncResult)
            oArgumentArray(0) = DelegateAsyncResult
            m_privateObject.Invoke("EndInvoke", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
        End Sub
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Invoke@1")>  _
         Public Overridable Sub Invoke(ByVal sessionId As Guid)
            Dim oArgumentTypes as Type() = New Type(0) {}
            Dim oArgumentArray as Object() = New Object(0) {}
            oArgumentTypes(0) = GetType(Guid)
            oArgumentArray(0) = sessionId
            m_privateObject.Invoke("Invoke", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
        End Sub
    End Class
    
    ''' <summary>
    ''' Mirrors MassChangeStartEventHandler exactly except for the delegate type it binds to through
    ''' its own m_privateType.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSessionMetaData+MassChangeEndEventHandler")>  _
    Public Class MassChangeEndEventHandler
        Inherits BaseShadow
        
        Protected Shared m_privateType As PrivateType
        
        Shared Sub New()
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSessionMetaData+MassChangeEndEventHandler")
        End Sub
        
        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub
        
        Public Shared ReadOnly Property ShadowedType() As PrivateType
            Get
                Return m_privateType
            End Get
        End Property
        
        Public Shared Function AttachShadow(ByVal o As Object) As MassChangeEndEventHandler
            Return New MassChangeEndEventHandler(New PrivateObject(o, m_privateType))
        End Function
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BeginInvoke@3")>  _
         Public Overridable Function BeginInvoke(ByVal sessionId As Guid, ByVal DelegateCallback As Global.System.AsyncCallback, ByVal DelegateAsyncState As Object) As Global.System.IAsyncResult
            Dim oArgumentTypes as Type() = New Type(2) {}
            Dim oArgumentArray as Object() = New Object(2) {}
            oArgumentTypes(0) = GetType(Guid)
            oArgumentTypes(1) = GetType(Global.System.AsyncCallback)
            oArgumentTypes(2) = GetType(Object)
            oArgumentArray(0) = sessionId
            oArgumentArray(1) = DelegateCallback
            oArgumentArray(2) = DelegateAsyncState
            ' Only the state object is checked for shadows; the callback is passed unchanged,
            ' since it is a delegate of the platform type, not a wrapper.
            If TypeOf DelegateAsyncState Is BaseShadow Then
                oArgumentArray(2) = CType(DelegateAsyncState, BaseShadow).Target
            End If
            Return CType(m_privateObject.Invoke("BeginInvoke", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Global.System.IAsyncResult)
        End Function
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EndInvoke@1")>  _
         Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As Global.System.IAsyncResult)
            Dim oArgumentTypes as Type() = New Type(0) {}
            Dim oArgumentArray as Object() = New Object(0) {}
            oArgumentTypes(0) = GetType(Global.System.IAsyncResult)
            oArgumentArray(0) = DelegateAsyncResult
            m_privateObject.Invoke("EndInvoke", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
        End Sub
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Invoke@1")>  _
         Public Overridable Sub Invoke(ByVal sessionId As Guid)
            Dim oArgumentTypes as Type() = New Type(0) {}
            Dim oArgumentArray as Object() = New Object(0) {}
            oArgumentTypes(0) = GetType(Guid)
            oArgumentArray(0) = sessionId
            m_privateObject.Invoke("Invoke", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
        End Sub
    End Class
    
    ''' <summary>
    ''' Wraps the target's nested seat type; implementing IComparable of this shadow lets lists of
    ''' shadows be sorted, with ordering decided by the target's CompareTo.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSessionMetaData+LicenseSeat")>  _
    Public Class LicenseSeat
        Inherits BaseShadow
        Implements IComparable(Of TTSessionMetaData_Accessor.LicenseSeat)
        
        Protected Shared m_privateType As PrivateType
        
        Shared Sub New()
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSessionMetaData+LicenseSeat")
        End Sub
        
        Public Sub New(ByVal o As PrivateObject)
            MyBase.New(o)
        End Sub
        
        Public Shared ReadOnly Property ShadowedType() As PrivateType
            Get
                Return m_privateType
            End Get
        End Property
        
        Public Shared Function AttachShadow(ByVal o As Object) As LicenseSeat
            Return New LicenseSeat(New PrivateObject(o, m_privateType))
        End Function
        
        ''' <summary>
        ''' Wrapper-to-wrapper comparison: the argument is unwrapped and the target's CompareTo
        ''' produces the result, so the sign and meaning follow the target's rules.
        ''' </summary>
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CompareTo@1")>  _
         Public Function CompareTo(ByVal other As TTSessionMetaData_Accessor.LicenseSeat) As Integer Implements IComparable(Of TTSessionMetaData_Accessor.LicenseSeat).CompareTo
            Dim oArgumentTypes as Type() = New Type(0) {}
            Dim oArgumentArray as Object() = New Object(0) {}
            ' The lookup uses the target's LicenseSeat type, not this shadow, because that is the
            ' declared parameter type of the target's CompareTo.
            oArgumentTypes(0) = GetType(TTSessionMetaData.LicenseSeat)
            ' A Nothing argument stays Nothing; otherwise its Target is passed so the target
            ' compares two of its own objects.
            oArgumentArray(0) = If((other) Is Nothing,Nothing,other.Target)
            Return CType(m_privateObject.Invoke("CompareTo", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),Integer)
        End Function
        
        ''' <summary>
        ''' Goes through the target's get_ and set_GradeEntry accessors, unlike Name and SeatType
        ''' below, which touch fields directly.
        ''' </summary>
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GradeEntry")>  _
         Public Property GradeEntry() As TTGradeEntry
            <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_GradeEntry@0")> Get
                Dim oArgumentTypes as Type() = New Type(-1) {}
                Dim oArgumentArray as Object() = New Object(-1) {}
                Return CType(m_privateObject.Invoke("get_GradeEntry", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object())),TTGradeEntry)
            End Get
            <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_GradeEntry@1")> Set
                Dim oArgumentTypes as Type() = New Type(0) {}
                Dim oArgumentArray as Object() = New Object(0) {}
                oArgumentTypes(0) = GetType(TTGradeEntry)
                oArgumentArray(0) = value
                m_privateObject.Invoke("set_GradeEntry", CType(oArgumentTypes,Type()), CType(oArgumentArray,Object()))
            End Set
        End Property
        
        ''' <summary>
        ''' Name is a field on the target seat, so GetField and SetField are used and no accessor
        ''' code runs.
        ''' </summary>
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Name")>  _
         Public Property Name() As String
            Get
                Return CType(m_privateObject.GetField("Name"),String)
            End Get
            Set
                m_privateObject.SetField("Name", value)
            End Set
        End Property
        
        ''' <summary>
        ''' The field holds the target's nested enum, which is not visible here, so values cross as
        ''' LicenseSeatType shadows around a boxed enum.
        ''' </summary>
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SeatType")>  _
         Public Property SeatType() As LicenseSeatType
            Get
                Dim value As Object = m_privateObject.GetField("SeatType")
                ' GetField returns a boxed copy of the enum, which AttachShadow then wraps;
                ' changing value__ on that shadow alters only the copy, so a change must be
                ' written back through this setter.
                Return CType(If((value) Is Nothing,value,LicenseSeatType.AttachShadow(value)),LicenseSeatType)
            End Get
            Set
                ' Unwraps the shadow to the boxed enum before storing; Nothing is passed through
                ' unchanged.
                m_privateObject.SetField("SeatType", If((value) Is Nothing,Nothing,value.Target))
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows an enum: value__ is the backing field every .NET enum carries, and the shared
        ''' properties below read its named members.
        ''' </summary>
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSessionMetaData+LicenseSeat+LicenseSeatType")>  _
        Public Class LicenseSeatType
            Inherits BaseShadow
            
            Protected Shared m_privateType As PrivateType
            
            Shared Sub New()
                m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSessionMetaData+LicenseSeat+LicenseSeatType")
            End Sub
            
            Public Sub New(ByVal o As PrivateObject)
                MyBase.New(o)
            End Sub
            
            ''' <summary>
            ''' Creates a new boxed instance of the enum with no constructor arguments, so it starts
            ''' at the enum's default underlying value.
            ''' </summary>
            Public Sub New()
                MyBase.New(New PrivateObject(m_privateType.ReferencedType, CType(Nothing, Object())))
            End Sub
            
            Public Shared ReadOnly Property ShadowedType() As PrivateType
                Get
                    Return m_privateType
                End Get
            End Property
            
            Public Shared Function AttachShadow(ByVal o As Object) As LicenseSeatType
                Return New LicenseSeatType(New PrivateObject(o, m_privateType))
            End Function
            
            ''' <summary>
            ''' Exposes the enum's underlying Integer; writing it changes only the boxed instance
            ''' this shadow wraps.
            ''' </summary>
            <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("value__")>  _
             Public Property value__() As Integer
                Get
                    Return CType(m_privateObject.GetField("value__"),Integer)
                End Get
                Set
                    m_privateObject.SetField("value__", value)
                End Set
            End Property
            
            ''' <summary>
            ''' Enum members are shared fields, so GetStaticField on the type handle reads them
            ''' without needing an instance; each read returns a freshly wrapped box.
            ''' </summary>
            <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Participant")>  _
             Public Shared ReadOnly Property Participant() As LicenseSeatType
                Get
                    Dim value As Object = m_privateType.GetStaticField("Participant")
                    Return CType(If((value) Is Nothing,value,LicenseSeatType.AttachShadow(value)),LicenseSeatType)
                End Get
            End Property
            
            <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Unassigned")>  _
             Public Shared ReadOnly Property Unassigned() As LicenseSeatType
                Get
                    ' Same pattern as Participant, reading a different named member; comparing
                    ' shadows should use value__, since each call returns a new wrapper object.
                    Dim value As Object = m_privateType.GetStaticField("Unassigned")
                    Return CType(If((value) Is Nothing,value,LicenseSeatType.AttachShadow(value)),LicenseSeatType)
                End Get
            End Property
            
            <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Removed")>  _
             Public Shared ReadOnly Property Removed() As LicenseSeatType
                Get
                    ' Same pattern again; the Nothing check mirrors the other members, passing a
                    ' Nothing result through unwrapped.
                    Dim value As Object = m_privateType.GetStaticField("Removed")
                    Return CType(If((value) Is Nothing,value,LicenseSeatType.AttachShadow(value)),LicenseSeatType)
                End Get
            End Property
        End Class
    End Class
End Class
