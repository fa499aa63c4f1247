''' <summary>
''' Lets unit tests reach the non-public state and members of TTParticipantList through reflection
''' instead of direct calls. The shared constructor resolves the target type by assembly-qualified
''' name into m_privateType. AttachShadow then wraps a live list in a PrivateObject bound to that
''' type. Every instance member packs its arguments into parallel Type and Object arrays, forwards
''' them by member name to Invoke, GetField or SetField, and casts the result back with CType.
''' Shared constant getters use m_privateType alone and need no instance, and three nested classes
''' apply the same scheme to delegate types declared inside the list.
''' </summary>
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTParticipantList")> _
Public Class TTParticipantList_Accessor
    Inherits Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
    ''' <summary>
    ''' Holds the reflection handle for the shadowed type. The shared constructor fills it once, and
    ''' ShadowedType, AttachShadow and every shared constant getter read it, so none of them can
    ''' work if the type cannot be resolved.
    ''' </summary>
    Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

    Shared Sub New()
        ' The type is found by assembly display name plus full type name. If no assembly with that
        ' identity can be loaded, this initializer throws, and every later use of the class fails
        ' with a TypeInitializationException that wraps the load error.
        m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTParticipantList")
    End Sub

    ''' <summary>
    ''' Takes a PrivateObject that is already bound to a list. The base class keeps it as
    ''' m_privateObject, the single handle through which every instance property, method and field
    ''' accessor below forwards its call.
    ''' </summary>
    Public Sub New(ByVal o As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
        MyBase.New(o)
    End Sub

    ''' <summary>
    ''' Exposes the same PrivateType handle the accessor uses internally, so a test can pass the
    ''' resolved type on to other reflection helpers. Reading it also forces the shared constructor
    ''' to run.
    ''' </summary>
    Public Shared ReadOnly Property ShadowedType() As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        Get
            Return TTParticipantList_Accessor.m_privateType
        End Get
    End Property

    ''' <summary>
    ''' Wraps an existing list for testing. The PrivateObject is built with the PrivateType resolved
    ''' in the shared constructor, so member lookups by name are made against that type. This is the
    ''' usual way to get an instance before calling any non-shared member.
    ''' </summary>
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As TTParticipantList_Accessor
        Return New TTParticipantList_Accessor(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, TTParticipantList_Accessor.m_privateType))
    End Function

    ''' <summary>
    ''' Properties are reached through their compiled getter name, here get_HasUserInformation. The
    ''' zero-length arrays, declared with an upper bound of -1, tell Invoke to match the getter that
    ''' takes no arguments, and CType converts the Object that Invoke returns back to Boolean.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("HasUserInformation")> _
    Public Shadows ReadOnly Property HasUserInformation() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_HasUserInformation@0")> _
        Get
            Dim argTypes(-1) As Global.System.Type
            Dim args(-1) As Object
            Return CType(Me.m_privateObject.Invoke("get_HasUserInformation", argTypes, args), Boolean)
        End Get
    End Property

    ''' <summary>
    ''' This getter and the indexed one below share the name get_Headers, and only the argument-type
    ''' array tells them apart. Here the empty array selects the parameterless overload, which
    ''' yields the whole header sequence.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Headers")> _
    Public Shadows ReadOnly Property Headers() As Global.System.Collections.Generic.IEnumerable(Of TTParticipantHeader)
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Headers@0")> _
        Get
            Dim argTypes(-1) As Global.System.Type
            Dim args(-1) As Object
            Return CType(Me.m_privateObject.Invoke("get_Headers", argTypes, args), Global.System.Collections.Generic.IEnumerable(Of TTParticipantHeader))
        End Get
    End Property

    ''' <summary>
    ''' Calling Headers(2) sends argTypes = {Integer} and args = {2}, which selects the
    ''' one-parameter get_Headers overload. Each argTypes(i) must describe the args(i) at the same
    ''' position, or Invoke looks for a different signature.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Headers")> _
    Public Shadows ReadOnly Property Headers(ByVal index As Integer) As TTParticipantHeader
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Headers@1")> _
        Get
            Dim argTypes(0) As Global.System.Type
            Dim args(0) As Object
            argTypes(0) = GetType(Integer)
            args(0) = index
            Return CType(Me.m_privateObject.Invoke("get_Headers", argTypes, args), TTParticipantHeader)
        End Get
    End Property

    ''' <summary>
    ''' The lookup name is declared as String in argTypes, so the String overload of get_Header is
    ''' chosen. A Nothing name still matches, because the overload is picked from argTypes rather
    ''' than from the runtime type of the value, which a null does not have.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Header")> _
    Public Shadows ReadOnly Property Header(ByVal lookupName As String) As TTParticipantHeader
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Header@1")> _
        Get
            Dim argTypes(0) As Global.System.Type
            Dim args(0) As Object
            argTypes(0) = GetType(String)
            args(0) = lookupName
            Return CType(Me.m_privateObject.Invoke("get_Header", argTypes, args), TTParticipantHeader)
        End Get
    End Property

    ''' <summary>
    ''' Forwards to get_HeaderCount with no arguments. Every accessor call goes to the same wrapped
    ''' object, so reading this after AddHeader, RemoveHeader or ClearHeaders shows their effect on
    ''' that list.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("HeaderCount")> _
    Public Shadows ReadOnly Property HeaderCount() As Integer
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_HeaderCount@0")> _
        Get
            Dim argTypes(-1) As Global.System.Type
            Dim args(-1) As Object
            Return CType(Me.m_privateObject.Invoke("get_HeaderCount", argTypes, args), Integer)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("FindHeader@1")> _
    Public Shadows Function FindHeader(ByVal headerName As String) As Integer
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(String)
        args(0) = headerName
        Return CType(Me.m_privateObject.Invoke("FindHeader", argTypes, args), Integer)
    End Function

    ''' <summary>
    ''' As a Sub, it discards whatever Invoke returns, so a test can only observe the result through
    ''' the list's state afterward.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ClearHeaders@0")> _
    Public Shadows Sub ClearHeaders()
        Dim argTypes(-1) As Global.System.Type
        Dim args(-1) As Object
        Me.m_privateObject.Invoke("ClearHeaders", argTypes, args)
    End Sub

    ''' <summary>
    ''' Both slots of argTypes hold GetType(String). Invoke passes the arguments by position, so the
    ''' old name must come first and the new name second. Swapping the two in args would rename in
    ''' the opposite direction without any type error.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RenameHeader@2")> _
    Public Shadows Sub RenameHeader(ByVal oldName As String, ByVal newName As String)
        Dim argTypes(1) As Global.System.Type
        Dim args(1) As Object
        argTypes(0) = GetType(String)
        argTypes(1) = GetType(String)
        args(0) = oldName
        args(1) = newName
        Me.m_privateObject.Invoke("RenameHeader", argTypes, args)
    End Sub

    ''' <summary>
    ''' An indexed property becomes a getter that takes the index as its parameter, so the String
    ''' key travels as the single argument of get_HeaderExists.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("HeaderExists")> _
    Public Shadows ReadOnly Property HeaderExists(ByVal headerKey As String) As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_HeaderExists@1")> _
        Get
            Dim argTypes(0) As Global.System.Type
            Dim args(0) As Object
            argTypes(0) = GetType(String)
            args(0) = headerKey
            Return CType(Me.m_privateObject.Invoke("get_HeaderExists", argTypes, args), Boolean)
        End Get
    End Property

    ''' <summary>
    ''' argTypes names the real TTParticipantList type, not this accessor, so a test must pass a
    ''' list object itself. When the source is wrapped in another accessor, its Target is what
    ''' belongs here.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("MergeHeaders@1")> _
    Public Shadows Sub MergeHeaders(ByVal oSource As TTParticipantList)
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(TTParticipantList)
        args(0) = oSource
        Me.m_privateObject.Invoke("MergeHeaders", argTypes, args)
    End Sub

    ''' <summary>
    ''' The accessor adds no wrapping to the result, so the caller receives a plain
    ''' TTParticipantHeader exactly as the target method returns it.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CopyHeader@1")> _
    Public Shadows Function CopyHeader(ByVal oSource As TTParticipantHeader) As TTParticipantHeader
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(TTParticipantHeader)
        args(0) = oSource
        Return CType(Me.m_privateObject.Invoke("CopyHeader", argTypes, args), TTParticipantHeader)
    End Function

    ''' <summary>
    ''' Forwards the name and returns the header the target produces for it. Any rule about
    ''' duplicate or empty names is applied inside the target method; this method only passes the
    ''' name through.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddHeader@1")> _
    Public Shadows Function AddHeader(ByVal headerName As String) As TTParticipantHeader
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(String)
        args(0) = headerName
        Return CType(Me.m_privateObject.Invoke("AddHeader", argTypes, args), TTParticipantHeader)
    End Function

    ''' <summary>
    ''' [checked] is an Optional Boolean that defaults to Nothing, and for Boolean that means False.
    ''' So AddGroupHeader("Group") still calls the two-parameter overload, with args = {"Group",
    ''' False}; this accessor never asks for a one-parameter AddGroupHeader.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddGroupHeader@2")> _
    Public Shadows Function AddGroupHeader(ByVal headerName As String, Optional ByVal [checked] As Boolean = Nothing) As TTParticipantHeader
        Dim argTypes(1) As Global.System.Type
        Dim args(1) As Object
        argTypes(0) = GetType(String)
        argTypes(1) = GetType(Boolean)
        args(0) = headerName
        args(1) = [checked]
        Return CType(Me.m_privateObject.Invoke("AddGroupHeader", argTypes, args), TTParticipantHeader)
    End Function

    ''' <summary>
    ''' Removes by name rather than by position. Because argTypes is fixed to String, the String
    ''' overload of RemoveHeader is the only one this accessor can reach.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RemoveHeader@1")> _
    Public Shadows Sub RemoveHeader(ByVal headerName As String)
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(String)
        args(0) = headerName
        Me.m_privateObject.Invoke("RemoveHeader", argTypes, args)
    End Sub

    ''' <summary>
    ''' Forwards two Integer positions in order, old index first. For example, MoveHeader(0, 2)
    ''' sends args = {0, 2}, and any range check on either index happens inside the target.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("MoveHeader@2")> _
    Public Shadows Sub MoveHeader(ByVal oldIndex As Integer, ByVal newIndex As Integer)
        Dim argTypes(1) As Global.System.Type
        Dim args(1) As Object
        argTypes(0) = GetType(Integer)
        argTypes(1) = GetType(Integer)
        args(0) = oldIndex
        args(1) = newIndex
        Me.m_privateObject.Invoke("MoveHeader", argTypes, args)
    End Sub

    ''' <summary>
    ''' Takes no arguments and returns nothing, so a test checks its effect through members such as
    ''' Count or Participants afterward.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("StripUnassignedParticipants@0")> _
    Public Shadows Sub StripUnassignedParticipants()
        Dim argTypes(-1) As Global.System.Type
        Dim args(-1) As Object
        Me.m_privateObject.Invoke("StripUnassignedParticipants", argTypes, args)
    End Sub

    ''' <summary>
    ''' keepAssignments is boxed into args(0), and argTypes names Boolean, so the single-parameter
    ''' MakeCopy is matched. The returned object is a real TTParticipantList, and AttachShadow can
    ''' wrap it to inspect the copy's private fields as well.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("MakeCopy@1")> _
    Public Shadows Function MakeCopy(ByVal keepAssignments As Boolean) As TTParticipantList
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(Boolean)
        args(0) = keepAssignments
        Return CType(Me.m_privateObject.Invoke("MakeCopy", argTypes, args), TTParticipantList)
    End Function

    ''' <summary>
    ''' Two Load overloads are shadowed. This one sends argTypes = {Stream}, so a MemoryStream or
    ''' FileStream argument still reaches the Stream overload, because the declared type in
    ''' argTypes, not the runtime type of the value, drives the match.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Load@1")> _
    Public Shadows Function Load(ByVal sData As Global.System.IO.Stream) As Boolean
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(Global.System.IO.Stream)
        args(0) = sData
        Return CType(Me.m_privateObject.Invoke("Load", argTypes, args), Boolean)
    End Function

    ''' <summary>
    ''' The optional node name defaults to Nothing, so Load(reader) sends a null String and still
    ''' targets the two-parameter overload. How a null node name is treated is decided inside the
    ''' target.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Load@2")> _
    Public Shadows Function Load(ByVal srData As Global.System.Xml.XmlReader, Optional ByVal sNodeName As String = Nothing) As Boolean
        Dim argTypes(1) As Global.System.Type
        Dim args(1) As Object
        argTypes(0) = GetType(Global.System.Xml.XmlReader)
        argTypes(1) = GetType(String)
        args(0) = srData
        args(1) = sNodeName
        Return CType(Me.m_privateObject.Invoke("Load", argTypes, args), Boolean)
    End Function

    ''' <summary>
    ''' Passes the reader and the header name, in that order. The same reader object goes through,
    ''' so after the call it stands wherever the target left it, and a test reading on must take
    ''' that into account.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LoadHeader@2")> _
    Public Shadows Sub LoadHeader(ByVal srData As Global.System.Xml.XmlReader, ByVal headerName As String)
        Dim argTypes(1) As Global.System.Type
        Dim args(1) As Object
        argTypes(0) = GetType(Global.System.Xml.XmlReader)
        argTypes(1) = GetType(String)
        args(0) = srData
        args(1) = headerName
        Me.m_privateObject.Invoke("LoadHeader", argTypes, args)
    End Sub

    ''' <summary>
    ''' Lets a test drive header parsing on its own by passing a reader it has already positioned,
    ''' without going through either public Load overload.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LoadHeaders@1")> _
    Public Shadows Sub LoadHeaders(ByVal srData As Global.System.Xml.XmlReader)
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(Global.System.Xml.XmlReader)
        args(0) = srData
        Me.m_privateObject.Invoke("LoadHeaders", argTypes, args)
    End Sub

    ''' <summary>
    ''' Same shape as LoadHeaders, for the participant entries. The single XmlReader argument is
    ''' sent with its declared type.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LoadParticipants@1")> _
    Public Shadows Sub LoadParticipants(ByVal srData As Global.System.Xml.XmlReader)
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(Global.System.Xml.XmlReader)
        args(0) = srData
        Me.m_privateObject.Invoke("LoadParticipants", argTypes, args)
    End Sub

    ''' <summary>
    ''' The writer is passed ByVal here, unlike in SaveHeader below, so argTypes holds the plain
    ''' XmlWriter type and nothing is copied back after the call.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SaveDemoHeader@2")> _
    Public Shadows Sub SaveDemoHeader(ByVal xWriter As Global.System.Xml.XmlWriter, ByVal oHeader As TTParticipantHeader)
        Dim argTypes(1) As Global.System.Type
        Dim args(1) As Object
        argTypes(0) = GetType(Global.System.Xml.XmlWriter)
        argTypes(1) = GetType(TTParticipantHeader)
        args(0) = xWriter
        args(1) = oHeader
        Me.m_privateObject.Invoke("SaveDemoHeader", argTypes, args)
    End Sub

    ''' <summary>
    ''' The target's writer parameter is ByRef, so argTypes(0) is built with MakeByRefType to
    ''' describe XmlWriter&amp;; a plain GetType(XmlWriter) would not match that signature. Invoke
    ''' leaves any reassignment in args(0), and the last line copies it back to the caller's
    ''' variable. Without that copy, a writer replaced by the target would be lost to the test.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SaveHeader@2")> _
    Public Shadows Sub SaveHeader(ByRef xWriter As Global.System.Xml.XmlWriter, ByVal header As TTParticipantHeader)
        Dim argTypes(1) As Global.System.Type
        Dim args(1) As Object
        argTypes(0) = Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow.MakeByRefType(GetType(Global.System.Xml.XmlWriter))
        argTypes(1) = GetType(TTParticipantHeader)
        args(0) = xWriter
        args(1) = header
        Me.m_privateObject.Invoke("SaveHeader", argTypes, args)
        xWriter = CType(args(0), Global.System.Xml.XmlWriter)
    End Sub

    ''' <summary>
    ''' Writes all headers through the given writer. It is ByVal, so no copy-back is needed, and the
    ''' caller keeps its own writer variable unchanged.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SaveHeaders@1")> _
    Public Shadows Sub SaveHeaders(ByVal xWriter As Global.System.Xml.XmlWriter)
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(Global.System.Xml.XmlWriter)
        args(0) = xWriter
        Me.m_privateObject.Invoke("SaveHeaders", argTypes, args)
    End Sub

    ''' <summary>
    ''' Same forwarding as SaveHeaders, for the participant entries. The output goes wherever the
    ''' supplied writer is directed.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SaveParticipants@1")> _
    Public Shadows Sub SaveParticipants(ByVal xWriter As Global.System.Xml.XmlWriter)
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(Global.System.Xml.XmlWriter)
        args(0) = xWriter
        Me.m_privateObject.Invoke("SaveParticipants", argTypes, args)
    End Sub

    ''' <summary>
    ''' Uses the same ByRef pattern as SaveHeader for the writer. Both optionals default to Nothing,
    ''' so Save(w) sends {w, Nothing, False}: a null node name and a false template flag, always to
    ''' the three-parameter Save.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@3")> _
    Public Shadows Sub Save(ByRef xWriter As Global.System.Xml.XmlWriter, Optional ByVal sNodeName As String = Nothing, Optional ByVal bSaveAsTemplate As Boolean = Nothing)
        Dim argTypes(2) As Global.System.Type
        Dim args(2) As Object
        argTypes(0) = Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow.MakeByRefType(GetType(Global.System.Xml.XmlWriter))
        argTypes(1) = GetType(String)
        argTypes(2) = GetType(Boolean)
        args(0) = xWriter
        args(1) = sNodeName
        args(2) = bSaveAsTemplate
        Me.m_privateObject.Invoke("Save", argTypes, args)
        xWriter = CType(args(0), Global.System.Xml.XmlWriter)
    End Sub

    ''' <summary>
    ''' Returns the SortedList the target builds, which holds a list of participants for each String
    ''' key. The accessor only casts the result, so an empty or Nothing result reaches the test
    ''' exactly as the target produced it.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RemoveDuplicateDeviceRegistrations@0")> _
    Public Shadows Function RemoveDuplicateDeviceRegistrations() As Global.System.Collections.Generic.SortedList(Of String, Global.System.Collections.Generic.List(Of TTParticipant))
        Dim argTypes(-1) As Global.System.Type
        Dim args(-1) As Object
        Return CType(Me.m_privateObject.Invoke("RemoveDuplicateDeviceRegistrations", argTypes, args), Global.System.Collections.Generic.SortedList(Of String, Global.System.Collections.Generic.List(Of TTParticipant)))
    End Function

    ''' <summary>
    ''' Sends the device identifier as a String. What counts as a registration for that device is
    ''' decided inside the target method.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RemoveRegistrationsForDevice@1")> _
    Public Shadows Sub RemoveRegistrationsForDevice(ByVal newDeviceId As String)
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(String)
        args(0) = newDeviceId
        Me.m_privateObject.Invoke("RemoveRegistrationsForDevice", argTypes, args)
    End Sub

    ''' <summary>
    ''' Read-only in this accessor. No set_OnTheFly call is offered here, so a test that needs
    ''' another value must write a field directly, and doing that runs no setter logic.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("OnTheFly")> _
    Public Shadows ReadOnly Property OnTheFly() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_OnTheFly@0")> _
        Get
            Dim argTypes(-1) As Global.System.Type
            Dim args(-1) As Object
            Return CType(Me.m_privateObject.Invoke("get_OnTheFly", argTypes, args), Boolean)
        End Get
    End Property

    ''' <summary>
    ''' All three Participants members forward to get_Participants, and the Type array picks the
    ''' overload: empty here for the whole sequence, Integer below for a position, and String below
    ''' for a device identifier.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Participants")> _
    Public Shadows ReadOnly Property Participants() As Global.System.Collections.Generic.IEnumerable(Of TTParticipant)
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Participants@0")> _
        Get
            Dim argTypes(-1) As Global.System.Type
            Dim args(-1) As Object
            Return CType(Me.m_privateObject.Invoke("get_Participants", argTypes, args), Global.System.Collections.Generic.IEnumerable(Of TTParticipant))
        End Get
    End Property

    ''' <summary>
    ''' Participants(0) sends GetType(Integer) and reaches the positional overload.
    ''' Participants("0") sends GetType(String) and reaches the device-identifier overload, even
    ''' though both accessors carry the same attribute text.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Participants")> _
    Public Shadows ReadOnly Property Participants(ByVal index As Integer) As TTParticipant
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Participants@1")> _
        Get
            Dim argTypes(0) As Global.System.Type
            Dim args(0) As Object
            argTypes(0) = GetType(Integer)
            args(0) = index
            Return CType(Me.m_privateObject.Invoke("get_Participants", argTypes, args), TTParticipant)
        End Get
    End Property

    ''' <summary>
    ''' A Nothing device identifier is still declared as String in argTypes, so it can never fall
    ''' through to the Integer overload above.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Participants")> _
    Public Shadows ReadOnly Property Participants(ByVal deviceID As String) As TTParticipant
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Participants@1")> _
        Get
            Dim argTypes(0) As Global.System.Type
            Dim args(0) As Object
            argTypes(0) = GetType(String)
            args(0) = deviceID
            Return CType(Me.m_privateObject.Invoke("get_Participants", argTypes, args), TTParticipant)
        End Get
    End Property

    ''' <summary>
    ''' The count comes straight from get_Count on the wrapped list with no arguments. It is the
    ''' natural check after AddParticipant, InsertParticipant, Clear or StripUnassignedParticipants.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Count")> _
    Public Shadows ReadOnly Property Count() As Integer
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Count@0")> _
        Get
            Dim argTypes(-1) As Global.System.Type
            Dim args(-1) As Object
            Return CType(Me.m_privateObject.Invoke("get_Count", argTypes, args), Integer)
        End Get
    End Property

    ''' <summary>
    ''' Read-only flag fetched through get_IsLocked. The accessor exposes no way to set it.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsLocked")> _
    Public Shadows ReadOnly Property IsLocked() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsLocked@0")> _
        Get
            Dim argTypes(-1) As Global.System.Type
            Dim args(-1) As Object
            Return CType(Me.m_privateObject.Invoke("get_IsLocked", argTypes, args), Boolean)
        End Get
    End Property

    ''' <summary>
    ''' Reading calls get_LmsUrl with no arguments, and assigning calls set_LmsUrl with the new
    ''' String, so any validation or side effect in the target's setter runs. Writing the _lmsurl
    ''' field below changes that field alone, without any setter.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LmsUrl")> _
    Public Shadows Property LmsUrl() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_LmsUrl@0")> _
        Get
            Dim argTypes(-1) As Global.System.Type
            Dim args(-1) As Object
            Return CType(Me.m_privateObject.Invoke("get_LmsUrl", argTypes, args), String)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_LmsUrl@1")> _
        Set(ByVal value As String)
            Dim argTypes(0) As Global.System.Type
            Dim args(0) As Object
            argTypes(0) = GetType(String)
            args(0) = value
            Me.m_privateObject.Invoke("set_LmsUrl", argTypes, args)
        End Set
    End Property

    ''' <summary>
    ''' Evaluated by the target on each read; the accessor caches nothing, so two reads around a
    ''' change can differ.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsValid")> _
    Public Shadows ReadOnly Property IsValid() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsValid@0")> _
        Get
            Dim argTypes(-1) As Global.System.Type
            Dim args(-1) As Object
            Return CType(Me.m_privateObject.Invoke("get_IsValid", argTypes, args), Boolean)
        End Get
    End Property

    ''' <summary>
    ''' The four FindParticipantBy methods each send one String, and only the method name differs. A
    ''' not-found result is whatever the target returns, and CType passes Nothing through as a null
    ''' TTParticipant.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("FindParticipantByID@1")> _
    Public Shadows Function FindParticipantByID(ByVal sID As String) As TTParticipant
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(String)
        args(0) = sID
        Return CType(Me.m_privateObject.Invoke("FindParticipantByID", argTypes, args), TTParticipant)
    End Function

    ''' <summary>
    ''' Takes no arguments. Its effect shows afterward through members such as
    ''' Participants(deviceID) or the lookup fields below.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ClearDeviceAssignments@0")> _
    Public Shadows Sub ClearDeviceAssignments()
        Dim argTypes(-1) As Global.System.Type
        Dim args(-1) As Object
        Me.m_privateObject.Invoke("ClearDeviceAssignments", argTypes, args)
    End Sub

    ''' <summary>
    ''' Sends the user identifier with the same one-String pattern as FindParticipantByID. Only the
    ''' target method name differs.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("FindParticipantByUserID@1")> _
    Public Shadows Function FindParticipantByUserID(ByVal sUserID As String) As TTParticipant
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(String)
        args(0) = sUserID
        Return CType(Me.m_privateObject.Invoke("FindParticipantByUserID", argTypes, args), TTParticipant)
    End Function

    ''' <summary>
    ''' Matching rules such as case sensitivity belong to the target. The accessor forwards the
    ''' display name unchanged.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("FindParticipantByDisplayName@1")> _
    Public Shadows Function FindParticipantByDisplayName(ByVal sDisplayName As String) As TTParticipant
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(String)
        args(0) = sDisplayName
        Return CType(Me.m_privateObject.Invoke("FindParticipantByDisplayName", argTypes, args), TTParticipant)
    End Function

    ''' <summary>
    ''' Sends the email address as the only String argument and returns the target's result cast to
    ''' TTParticipant.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("FindParticipantByEmail@1")> _
    Public Shadows Function FindParticipantByEmail(ByVal email As String) As TTParticipant
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(String)
        args(0) = email
        Return CType(Me.m_privateObject.Invoke("FindParticipantByEmail", argTypes, args), TTParticipant)
    End Function

    ''' <summary>
    ''' Takes the participant object itself, so argTypes names TTParticipant and the test passes an
    ''' instance rather than an identifier.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DisassociateFromAllButAssignedDeviceID@1")> _
    Public Shadows Sub DisassociateFromAllButAssignedDeviceID(ByVal oPart As TTParticipant)
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(TTParticipant)
        args(0) = oPart
        Me.m_privateObject.Invoke("DisassociateFromAllButAssignedDeviceID", argTypes, args)
    End Sub

    ''' <summary>
    ''' ignoreMatching defaults to Nothing, which is False, so AddParticipant(responder) sends
    ''' {responder, False} to the two-parameter overload. AddParticipant() with no arguments
    ''' resolves to the parameterless overload below instead, because responder is not optional.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddParticipant@2")> _
    Public Shadows Function AddParticipant(ByVal responder As TTResponder, Optional ByVal ignoreMatching As Boolean = Nothing) As TTParticipant
        Dim argTypes(1) As Global.System.Type
        Dim args(1) As Object
        argTypes(0) = GetType(TTResponder)
        argTypes(1) = GetType(Boolean)
        args(0) = responder
        args(1) = ignoreMatching
        Return CType(Me.m_privateObject.Invoke("AddParticipant", argTypes, args), TTParticipant)
    End Function

    ''' <summary>
    ''' Empty arrays select the parameterless AddParticipant on the target. The participant it
    ''' creates is returned cast to TTParticipant.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddParticipant@0")> _
    Public Shadows Function AddParticipant() As TTParticipant
        Dim argTypes(-1) As Global.System.Type
        Dim args(-1) As Object
        Return CType(Me.m_privateObject.Invoke("AddParticipant", argTypes, args), TTParticipant)
    End Function

    ''' <summary>
    ''' The position is sent as an Integer. Which positions are accepted, for example 0 or Count, is
    ''' checked by the target.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("InsertParticipant@1")> _
    Public Shadows Function InsertParticipant(ByVal position As Integer) As TTParticipant
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(Integer)
        args(0) = position
        Return CType(Me.m_privateObject.Invoke("InsertParticipant", argTypes, args), TTParticipant)
    End Function

    ''' <summary>
    ''' Returns the target's Boolean answer for the device identifier without adding anything.
    ''' CheckAddParticipant below is the variant that returns a participant.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CanAddParticipant@1")> _
    Public Shadows Function CanAddParticipant(ByVal deviceID As String) As Boolean
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(String)
        args(0) = deviceID
        Return CType(Me.m_privateObject.Invoke("CanAddParticipant", argTypes, args), Boolean)
    End Function

    ''' <summary>
    ''' Same single String argument as CanAddParticipant, but the target returns a TTParticipant,
    ''' which may be Nothing and is passed through CType unchanged.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CheckAddParticipant@1")> _
    Public Shadows Function CheckAddParticipant(ByVal deviceID As String) As TTParticipant
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(String)
        args(0) = deviceID
        Return CType(Me.m_privateObject.Invoke("CheckAddParticipant", argTypes, args), TTParticipant)
    End Function

    ''' <summary>
    ''' Calls the target's raiser method directly with the given participant. The accessor attaches
    ''' no handlers, so a test must subscribe on the real list beforehand to observe anything.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RaiseEventParticipantAdded@1")> _
    Public Shadows Sub RaiseEventParticipantAdded(ByVal oParticipant As TTParticipant)
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(TTParticipant)
        args(0) = oParticipant
        Me.m_privateObject.Invoke("RaiseEventParticipantAdded", argTypes, args)
    End Sub

    ''' <summary>
    ''' Same direct call as RaiseEventParticipantAdded, for the info-changed raiser. The participant
    ''' argument is sent as TTParticipant.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RaiseEventParticipantInfoChanged@1")> _
    Public Shadows Sub RaiseEventParticipantInfoChanged(ByVal participant As TTParticipant)
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(TTParticipant)
        args(0) = participant
        Me.m_privateObject.Invoke("RaiseEventParticipantInfoChanged", argTypes, args)
    End Sub

    ''' <summary>
    ''' Same direct call for the removal raiser. Calling it does not remove anything by itself from
    ''' this accessor's side.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RaiseEventRemovedParticipant@1")> _
    Public Shadows Sub RaiseEventRemovedParticipant(ByVal participant As TTParticipant)
        Dim argTypes(0) As Global.System.Type
        Dim args(0) As Object
        argTypes(0) = GetType(TTParticipant)
        args(0) = participant
        Me.m_privateObject.Invoke("RaiseEventRemovedParticipant", argTypes, args)
    End Sub

    ''' <summary>
    ''' Clears the list by forwarding to the target's parameterless Clear. Compare with ClearHeaders
    ''' and ClearDeviceAssignments, which are separate calls.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Clear@0")> _
    Public Shadows Sub Clear()
        Dim argTypes(-1) As Global.System.Type
        Dim args(-1) As Object
        Me.m_privateObject.Invoke("Clear", argTypes, args)
    End Sub

    ''' <summary>
    ''' Boolean read through get_HasDemographics with no arguments. Compare it with Demographics
    ''' below when testing RefreshDemographicData.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("HasDemographics")> _
    Public Shadows ReadOnly Property HasDemographics() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_HasDemographics@0")> _
        Get
            Dim argTypes(-1) As Global.System.Type
            Dim args(-1) As Object
            Return CType(Me.m_privateObject.Invoke("get_HasDemographics", argTypes, args), Boolean)
        End Get
    End Property

    ''' <summary>
    ''' Takes no arguments. Its effect is checked through Demographics, Demographic(name) or the
    ''' _demographics field.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RefreshDemographicData@0")> _
    Public Shadows Sub RefreshDemographicData()
        Dim argTypes(-1) As Global.System.Type
        Dim args(-1) As Object
        Me.m_privateObject.Invoke("RefreshDemographicData", argTypes, args)
    End Sub

    ''' <summary>
    ''' Returns the List the target's getter hands back, cast to List(Of TTDemographic). This is a
    ''' different path from reading the _demographics field directly.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Demographics")> _
    Public Shadows ReadOnly Property Demographics() As Global.System.Collections.Generic.List(Of TTDemographic)
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Demographics@0")> _
        Get
            Dim argTypes(-1) As Global.System.Type
            Dim args(-1) As Object
            Return CType(Me.m_privateObject.Invoke("get_Demographics", argTypes, args), Global.System.Collections.Generic.List(Of TTDemographic))
        End Get
    End Property

    ''' <summary>
    ''' The name goes as the single String argument to get_Demographic. A missing name yields
    ''' whatever the target returns, and Nothing passes through CType.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Demographic")> _
    Public Shadows ReadOnly Property Demographic(ByVal sName As String) As TTDemographic
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Demographic@1")> _
        Get
            Dim argTypes(0) As Global.System.Type
            Dim args(0) As Object
            argTypes(0) = GetType(String)
            args(0) = sName
            Return CType(Me.m_privateObject.Invoke("get_Demographic", argTypes, args), TTDemographic)
        End Get
    End Property

    ''' <summary>
    ''' Guid is a structure, so it is boxed into args(0) on set and unboxed by CType on get. The
    ''' test therefore always works with a copy of the identifier.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GUID")> _
    Public Shadows Property GUID() As Global.System.Guid
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_GUID@0")> _
        Get
            Dim argTypes(-1) As Global.System.Type
            Dim args(-1) As Object
            Return CType(Me.m_privateObject.Invoke("get_GUID", argTypes, args), Global.System.Guid)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_GUID@1")> _
        Set(ByVal value As Global.System.Guid)
            Dim argTypes(0) As Global.System.Type
            Dim args(0) As Object
            argTypes(0) = GetType(Global.System.Guid)
            args(0) = value
            Me.m_privateObject.Invoke("set_GUID", argTypes, args)
        End Set
    End Property

    ''' <summary>
    ''' Forwards both directions through get_Name and set_Name, each with the String value as the
    ''' only payload.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Name")> _
    Public Shadows Property Name() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Name@0")> _
        Get
            Dim argTypes(-1) As Global.System.Type
            Dim args(-1) As Object
            Return CType(Me.m_privateObject.Invoke("get_Name", argTypes, args), String)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_Name@1")> _
        Set(ByVal value As String)
            Dim argTypes(0) As Global.System.Type
            Dim args(0) As Object
            argTypes(0) = GetType(String)
            args(0) = value
            Me.m_privateObject.Invoke("set_Name", argTypes, args)
        End Set
    End Property

    ''' <summary>
    ''' Same get and set pattern as Name. The value is forwarded unchanged.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LMSSource")> _
    Public Shadows Property LMSSource() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_LMSSource@0")> _
        Get
            Dim argTypes(-1) As Global.System.Type
            Dim args(-1) As Object
            Return CType(Me.m_privateObject.Invoke("get_LMSSource", argTypes, args), String)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_LMSSource@1")> _
        Set(ByVal value As String)
            Dim argTypes(0) As Global.System.Type
            Dim args(0) As Object
            argTypes(0) = GetType(String)
            args(0) = value
            Me.m_privateObject.Invoke("set_LMSSource", argTypes, args)
        End Set
    End Property

    ''' <summary>
    ''' DateTime is a structure, so the same boxing and unboxing applies as for GUID. No time-zone
    ''' conversion happens in the accessor.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CreationDate")> _
    Public Shadows Property CreationDate() As Global.System.DateTime
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_CreationDate@0")> _
        Get
            Dim argTypes(-1) As Global.System.Type
            Dim args(-1) As Object
            Return CType(Me.m_privateObject.Invoke("get_CreationDate", argTypes, args), Global.System.DateTime)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_CreationDate@1")> _
        Set(ByVal value As Global.System.DateTime)
            Dim argTypes(0) As Global.System.Type
            Dim args(0) As Object
            argTypes(0) = GetType(Global.System.DateTime)
            args(0) = value
            Me.m_privateObject.Invoke("set_CreationDate", argTypes, args)
        End Set
    End Property

    ''' <summary>
    ''' Identical pattern to CreationDate. A test setting it should expect any target-side logic in
    ''' set_ModifiedDate to run.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ModifiedDate")> _
    Public Shadows Property ModifiedDate() As Global.System.DateTime
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ModifiedDate@0")> _
        Get
            Dim argTypes(-1) As Global.System.Type
            Dim args(-1) As Object
            Return CType(Me.m_privateObject.Invoke("get_ModifiedDate", argTypes, args), Global.System.DateTime)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_ModifiedDate@1")> _
        Set(ByVal value As Global.System.DateTime)
            Dim argTypes(0) As Global.System.Type
            Dim args(0) As Object
            argTypes(0) = GetType(Global.System.DateTime)
            args(0) = value
            Me.m_privateObject.Invoke("set_ModifiedDate", argTypes, args)
        End Set
    End Property

    ''' <summary>
    ''' Read and written through the target's property accessors. The shared
    ''' DEFAULT_ORIGINAL_VERSION getter below can be read without an instance.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("OriginalVersion")> _
    Public Shadows Property OriginalVersion() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_OriginalVersion@0")> _
        Get
            Dim argTypes(-1) As Global.System.Type
            Dim args(-1) As Object
            Return CType(Me.m_privateObject.Invoke("get_OriginalVersion", argTypes, args), String)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_OriginalVersion@1")> _
        Set(ByVal value As String)
            Dim argTypes(0) As Global.System.Type
            Dim args(0) As Object
            argTypes(0) = GetType(String)
            args(0) = value
            Me.m_privateObject.Invoke("set_OriginalVersion", argTypes, args)
        End Set
    End Property

    ''' <summary>
    ''' The Boolean is boxed on set and converted back on get. Both directions go through the
    ''' target's property methods, not a field.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EnforceParticipantList")> _
    Public Shadows Property EnforceParticipantList() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_EnforceParticipantList@0")> _
        Get
            Dim argTypes(-1) As Global.System.Type
            Dim args(-1) As Object
            Return CType(Me.m_privateObject.Invoke("get_EnforceParticipantList", argTypes, args), Boolean)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_EnforceParticipantList@1")> _
        Set(ByVal value As Boolean)
            Dim argTypes(0) As Global.System.Type
            Dim args(0) As Object
            argTypes(0) = GetType(Boolean)
            args(0) = value
            Me.m_privateObject.Invoke("set_EnforceParticipantList", argTypes, args)
        End Set
    End Property

    ''' <summary>
    ''' Forwards like any other String property. The accessor neither masks nor transforms the value
    ''' in either direction.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Password")> _
    Public Shadows Property Password() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Password@0")> _
        Get
            Dim argTypes(-1) As Global.System.Type
            Dim args(-1) As Object
            Return CType(Me.m_privateObject.Invoke("get_Password", argTypes, args), String)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_Password@1")> _
        Set(ByVal value As String)
            Dim argTypes(0) As Global.System.Type
            Dim args(0) As Object
            argTypes(0) = GetType(String)
            args(0) = value
            Me.m_privateObject.Invoke("set_Password", argTypes, args)
        End Set
    End Property

    ''' <summary>
    ''' Fields are read and written by name through GetField and SetField, which bypasses any
    ''' property logic on the target. A misspelled or renamed field is found only at run time.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_headers")> _
    Public Shadows Property _headers() As Global.System.Collections.Generic.List(Of TTParticipantHeader)
        Get
            Dim retVal As Object = Me.m_privateObject.GetField("_headers")
            Dim t As Global.System.Type = GetType(Global.System.Collections.Generic.List(Of TTParticipantHeader))
            ' If the field's declared type were itself a shadow accessor, its static AttachShadow
            ' would wrap the raw object. For List(Of TTParticipantHeader) the check is false, so
            ' the raw collection is returned as is.
            If t.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim attachShadow As Global.System.Reflection.MethodInfo = t.GetMethod("AttachShadow")
                Dim shadowArgs(0) As Object
                shadowArgs(0) = retVal
                retVal = attachShadow.Invoke(Nothing, shadowArgs)
            End If
            ' The cast only narrows the Object returned by GetField. A Nothing field comes back as
            ' Nothing.
            Return CType(retVal, Global.System.Collections.Generic.List(Of TTParticipantHeader))
        End Get
        Set(ByVal value As Global.System.Collections.Generic.List(Of TTParticipantHeader))
            ' SetField replaces the whole field value. Other fields in the target are not touched,
            ' so a test that swaps one collection is responsible for the state of the others.
            Me.m_privateObject.SetField("_headers", value)
        End Set
    End Property

    ''' <summary>
    ''' The same GetField, shadow-check and cast sequence as _headers, keyed by String with one
    ''' TTParticipant per key.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_participantDeviceLookup")> _
    Public Shadows Property _participantDeviceLookup() As Global.System.Collections.Generic.Dictionary(Of String, TTParticipant)
        Get
            Dim retVal As Object = Me.m_privateObject.GetField("_participantDeviceLookup")
            Dim t As Global.System.Type = GetType(Global.System.Collections.Generic.Dictionary(Of String, TTParticipant))
            If t.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim attachShadow As Global.System.Reflection.MethodInfo = t.GetMethod("AttachShadow")
                Dim shadowArgs(0) As Object
                shadowArgs(0) = retVal
                retVal = attachShadow.Invoke(Nothing, shadowArgs)
            End If
            Return CType(retVal, Global.System.Collections.Generic.Dictionary(Of String, TTParticipant))
        End Get
        Set(ByVal value As Global.System.Collections.Generic.Dictionary(Of String, TTParticipant))
            Me.m_privateObject.SetField("_participantDeviceLookup", value)
        End Set
    End Property

    ''' <summary>
    ''' Direct access to the participant list field. Compare it with the Participants property,
    ''' which goes through the target's getter instead.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_participants")> _
    Public Shadows Property _participants() As Global.System.Collections.Generic.List(Of TTParticipant)
        Get
            Dim retVal As Object = Me.m_privateObject.GetField("_participants")
            Dim t As Global.System.Type = GetType(Global.System.Collections.Generic.List(Of TTParticipant))
            If t.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim attachShadow As Global.System.Reflection.MethodInfo = t.GetMethod("AttachShadow")
                Dim shadowArgs(0) As Object
                shadowArgs(0) = retVal
                retVal = attachShadow.Invoke(Nothing, shadowArgs)
            End If
            Return CType(retVal, Global.System.Collections.Generic.List(Of TTParticipant))
        End Get
        Set(ByVal value As Global.System.Collections.Generic.List(Of TTParticipant))
            Me.m_privateObject.SetField("_participants", value)
        End Set
    End Property

    ''' <summary>
    ''' A String-to-TTParticipant dictionary read and written by field name. Replacing it affects
    ''' only this field.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_participantIDLookup")> _
    Public Shadows Property _participantIDLookup() As Global.System.Collections.Generic.Dictionary(Of String, TTParticipant)
        Get
            Dim retVal As Object = Me.m_privateObject.GetField("_participantIDLookup")
            Dim t As Global.System.Type = GetType(Global.System.Collections.Generic.Dictionary(Of String, TTParticipant))
            If t.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim attachShadow As Global.System.Reflection.MethodInfo = t.GetMethod("AttachShadow")
                Dim shadowArgs(0) As Object
                shadowArgs(0) = retVal
                retVal = attachShadow.Invoke(Nothing, shadowArgs)
            End If
            Return CType(retVal, Global.System.Collections.Generic.Dictionary(Of String, TTParticipant))
        End Get
        Set(ByVal value As Global.System.Collections.Generic.Dictionary(Of String, TTParticipant))
            Me.m_privateObject.SetField("_participantIDLookup", value)
        End Set
    End Property

    ''' <summary>
    ''' Maps String keys to Integer counts. The shadow check is false for a Dictionary, so the raw
    ''' dictionary is returned.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_existingDeviceIDCounts")> _
    Public Shadows Property _existingDeviceIDCounts() As Global.System.Collections.Generic.Dictionary(Of String, Integer)
        Get
            Dim retVal As Object = Me.m_privateObject.GetField("_existingDeviceIDCounts")
            Dim t As Global.System.Type = GetType(Global.System.Collections.Generic.Dictionary(Of String, Integer))
            If t.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim attachShadow As Global.System.Reflection.MethodInfo = t.GetMethod("AttachShadow")
                Dim shadowArgs(0) As Object
                shadowArgs(0) = retVal
                retVal = attachShadow.Invoke(Nothing, shadowArgs)
            End If
            Return CType(retVal, Global.System.Collections.Generic.Dictionary(Of String, Integer))
        End Get
        Set(ByVal value As Global.System.Collections.Generic.Dictionary(Of String, Integer))
            Me.m_privateObject.SetField("_existingDeviceIDCounts", value)
        End Set
    End Property

    ''' <summary>
    ''' Each String key maps to a list of participants rather than a single one, unlike the two
    ''' single-participant dictionaries above.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_multiParticipantLookup")> _
    Public Shadows Property _multiParticipantLookup() As Global.System.Collections.Generic.Dictionary(Of String, Global.System.Collections.Generic.List(Of TTParticipant))
        Get
            Dim retVal As Object = Me.m_privateObject.GetField("_multiParticipantLookup")
            Dim t As Global.System.Type = GetType(Global.System.Collections.Generic.Dictionary(Of String, Global.System.Collections.Generic.List(Of TTParticipant)))
            If t.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim attachShadow As Global.System.Reflection.MethodInfo = t.GetMethod("AttachShadow")
                Dim shadowArgs(0) As Object
                shadowArgs(0) = retVal
                retVal = attachShadow.Invoke(Nothing, shadowArgs)
            End If
            Return CType(retVal, Global.System.Collections.Generic.Dictionary(Of String, Global.System.Collections.Generic.List(Of TTParticipant)))
        End Get
        Set(ByVal value As Global.System.Collections.Generic.Dictionary(Of String, Global.System.Collections.Generic.List(Of TTParticipant)))
            Me.m_privateObject.SetField("_multiParticipantLookup", value)
        End Set
    End Property

    ''' <summary>
    ''' A SortedList of participant lists per String key, the same shape that
    ''' RemoveDuplicateDeviceRegistrations returns.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_userIdLookup")> _
    Public Shadows Property _userIdLookup() As Global.System.Collections.Generic.SortedList(Of String, Global.System.Collections.Generic.List(Of TTParticipant))
        Get
            Dim retVal As Object = Me.m_privateObject.GetField("_userIdLookup")
            Dim t As Global.System.Type = GetType(Global.System.Collections.Generic.SortedList(Of String, Global.System.Collections.Generic.List(Of TTParticipant)))
            If t.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim attachShadow As Global.System.Reflection.MethodInfo = t.GetMethod("AttachShadow")
                Dim shadowArgs(0) As Object
                shadowArgs(0) = retVal
                retVal = attachShadow.Invoke(Nothing, shadowArgs)
            End If
            Return CType(retVal, Global.System.Collections.Generic.SortedList(Of String, Global.System.Collections.Generic.List(Of TTParticipant)))
        End Get
        Set(ByVal value As Global.System.Collections.Generic.SortedList(Of String, Global.System.Collections.Generic.List(Of TTParticipant)))
            Me.m_privateObject.SetField("_userIdLookup", value)
        End Set
    End Property

    ''' <summary>
    ''' Read-only here: there is no SetField path, so a test can inspect this collection but cannot
    ''' replace it through the accessor.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_demographics")> _
    Public Shadows ReadOnly Property _demographics() As Global.System.Collections.Generic.List(Of TTDemographic)
        Get
            Dim retVal As Object = Me.m_privateObject.GetField("_demographics")
            Dim t As Global.System.Type = GetType(Global.System.Collections.Generic.List(Of TTDemographic))
            If t.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim attachShadow As Global.System.Reflection.MethodInfo = t.GetMethod("AttachShadow")
                Dim shadowArgs(0) As Object
                shadowArgs(0) = retVal
                retVal = attachShadow.Invoke(Nothing, shadowArgs)
            End If
            Return CType(retVal, Global.System.Collections.Generic.List(Of TTDemographic))
        End Get
    End Property

    ''' <summary>
    ''' No shadow check: the field is cast straight to TTSession, so the test receives the session
    ''' object exactly as stored.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_session")> _
    Public Shadows Property _session() As TTSession
        Get
            Return CType(Me.m_privateObject.GetField("_session"), TTSession)
        End Get
        Set(ByVal value As TTSession)
            Me.m_privateObject.SetField("_session", value)
        End Set
    End Property

    ''' <summary>
    ''' Although the name looks like a property, it is reached through GetField, so the target must
    ''' declare it as a field for this to resolve.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LongName")> _
    Public Shadows Property LongName() As String
        Get
            Return CType(Me.m_privateObject.GetField("LongName"), String)
        End Get
        Set(ByVal value As String)
            Me.m_privateObject.SetField("LongName", value)
        End Set
    End Property

    ''' <summary>
    ''' The Integer comes back from GetField as an Object and is converted by CType. Setting it
    ''' writes the field without running any target logic.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("NextAnonymousIndex")> _
    Public Shadows Property NextAnonymousIndex() As Integer
        Get
            Return CType(Me.m_privateObject.GetField("NextAnonymousIndex"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me.m_privateObject.SetField("NextAnonymousIndex", value)
        End Set
    End Property

    ''' <summary>
    ''' A Boolean field read and written directly by name, with no property logic in either
    ''' direction.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_autoList")> _
    Public Shadows Property _autoList() As Boolean
        Get
            Return CType(Me.m_privateObject.GetField("_autoList"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me.m_privateObject.SetField("_autoList", value)
        End Set
    End Property

    ''' <summary>
    ''' Same direct field access as _autoList, for the second Boolean flag.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_anonymousList")> _
    Public Shadows Property _anonymousList() As Boolean
        Get
            Return CType(Me.m_privateObject.GetField("_anonymousList"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me.m_privateObject.SetField("_anonymousList", value)
        End Set
    End Property

    ''' <summary>
    ''' A direct field path, separate from the LmsUrl property above, which goes through the
    ''' target's get_ and set_ methods.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_lmsurl")> _
    Public Shadows Property _lmsurl() As String
        Get
            Return CType(Me.m_privateObject.GetField("_lmsurl"), String)
        End Get
        Set(ByVal value As String)
            Me.m_privateObject.SetField("_lmsurl", value)
        End Set
    End Property

    ''' <summary>
    ''' The field name is spelled _onThefly, and GetField and SetField need that exact spelling to
    ''' find it.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_onThefly")> _
    Public Shadows Property _onThefly() As Boolean
        Get
            Return CType(Me.m_privateObject.GetField("_onThefly"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me.m_privateObject.SetField("_onThefly", value)
        End Set
    End Property

    ''' <summary>
    ''' Shared: it reads a static field through m_privateType with GetStaticField, so it works
    ''' before any list is attached. Every constant getter down to DEFAULT_ORIGINAL_VERSION follows
    ''' this pattern.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DEVICE_ID")> _
    Public Shared ReadOnly Property DEVICE_ID() As String
        Get
            Return CType(TTParticipantList_Accessor.m_privateType.GetStaticField("DEVICE_ID"), String)
        End Get
    End Property

    ''' <summary>
    ''' Read-only static String read by field name. Like the others, it triggers the shared
    ''' constructor on first use.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("FIRST_NAME")> _
    Public Shared ReadOnly Property FIRST_NAME() As String
        Get
            Return CType(TTParticipantList_Accessor.m_privateType.GetStaticField("FIRST_NAME"), String)
        End Get
    End Property

    ''' <summary>
    ''' Same static-field read as FIRST_NAME. No instance or PrivateObject is involved.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LAST_NAME")> _
    Public Shared ReadOnly Property LAST_NAME() As String
        Get
            Return CType(TTParticipantList_Accessor.m_privateType.GetStaticField("LAST_NAME"), String)
        End Get
    End Property

    ''' <summary>
    ''' Static String fetched through the shared PrivateType. A test can compare it with header
    ''' names passed to Header or HeaderExists.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("USER_ID")> _
    Public Shared ReadOnly Property USER_ID() As String
        Get
            Return CType(TTParticipantList_Accessor.m_privateType.GetStaticField("USER_ID"), String)
        End Get
    End Property

    ''' <summary>
    ''' Static-field read by the exact name EMAIL_HEADER.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EMAIL_HEADER")> _
    Public Shared ReadOnly Property EMAIL_HEADER() As String
        Get
            Return CType(TTParticipantList_Accessor.m_privateType.GetStaticField("EMAIL_HEADER"), String)
        End Get
    End Property

    ''' <summary>
    ''' Another static String constant. CType converts the returned Object, and Nothing stays
    ''' Nothing.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("VOTING_WEIGHT")> _
    Public Shared ReadOnly Property VOTING_WEIGHT() As String
        Get
            Return CType(TTParticipantList_Accessor.m_privateType.GetStaticField("VOTING_WEIGHT"), String)
        End Get
    End Property

    ''' <summary>
    ''' Read by name from the shadowed type's static fields.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("INITIAL_POINTS")> _
    Public Shared ReadOnly Property INITIAL_POINTS() As String
        Get
            Return CType(TTParticipantList_Accessor.m_privateType.GetStaticField("INITIAL_POINTS"), String)
        End Get
    End Property

    ''' <summary>
    ''' Same static-field pattern as the constants above.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LORVONIA_ID")> _
    Public Shared ReadOnly Property LORVONIA_ID() As String
        Get
            Return CType(TTParticipantList_Accessor.m_privateType.GetStaticField("LORVONIA_ID"), String)
        End Get
    End Property

    ''' <summary>
    ''' Static String read through GetStaticField.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LMS_ID")> _
    Public Shared ReadOnly Property LMS_ID() As String
        Get
            Return CType(TTParticipantList_Accessor.m_privateType.GetStaticField("LMS_ID"), String)
        End Get
    End Property

    ''' <summary>
    ''' Static String read through GetStaticField, like LMS_ID above.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LMS_USERNAME")> _
    Public Shared ReadOnly Property LMS_USERNAME() As String
        Get
            Return CType(TTParticipantList_Accessor.m_privateType.GetStaticField("LMS_USERNAME"), String)
        End Get
    End Property

    ''' <summary>
    ''' Static-field read. No setter is offered for any of these constants.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ACTIVE_LICENSE")> _
    Public Shared ReadOnly Property ACTIVE_LICENSE() As String
        Get
            Return CType(TTParticipantList_Accessor.m_privateType.GetStaticField("ACTIVE_LICENSE"), String)
        End Get
    End Property

    ''' <summary>
    ''' Static String read by the name EXPIRATION.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EXPIRATION")> _
    Public Shared ReadOnly Property EXPIRATION() As String
        Get
            Return CType(TTParticipantList_Accessor.m_privateType.GetStaticField("EXPIRATION"), String)
        End Get
    End Property

    ''' <summary>
    ''' The only constant named as a default. It is read, like the rest, without an instance.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DEFAULT_ORIGINAL_VERSION")> _
    Public Shared ReadOnly Property DEFAULT_ORIGINAL_VERSION() As String
        Get
            Return CType(TTParticipantList_Accessor.m_privateType.GetStaticField("DEFAULT_ORIGINAL_VERSION"), String)
        End Get
    End Property

    ''' <summary>
    ''' Shadows a delegate type declared inside TTParticipantList. It has its own BaseShadow base
    ''' and its own type handle, so it works independently of the outer accessor.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTParticipantList+AddedParticipantEventHandler")> _
    Public Class AddedParticipantEventHandler
        Inherits Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
        ''' <summary>
        ''' Declared separately from the outer class's field, so each nested accessor resolves and
        ''' keeps its own type handle.
        ''' </summary>
        Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

        Shared Sub New()
            ' The plus sign in the type name is how reflection names a nested type, as in
            ' Outer+Inner. A dot would look for a top-level type instead.
            m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTParticipantList+AddedParticipantEventHandler")
        End Sub

        ''' <summary>
        ''' Takes a PrivateObject bound to a delegate instance; the base class stores it for Invoke,
        ''' BeginInvoke and EndInvoke.
        ''' </summary>
        Public Sub New(ByVal o As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
            MyBase.New(o)
        End Sub

        ''' <summary>
        ''' Returns the delegate type's handle, which differs from the outer accessor's
        ''' ShadowedType.
        ''' </summary>
        Public Shared ReadOnly Property ShadowedType() As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
            Get
                Return AddedParticipantEventHandler.m_privateType
            End Get
        End Property

        ''' <summary>
        ''' Wraps a delegate object of the shadowed type so its Invoke, BeginInvoke and EndInvoke
        ''' can be called by name.
        ''' </summary>
        Public Shared Shadows Function AttachShadow(ByVal o As Object) As TTParticipantList_Accessor.AddedParticipantEventHandler
            Return New TTParticipantList_Accessor.AddedParticipantEventHandler(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, AddedParticipantEventHandler.m_privateType))
        End Function

        ''' <summary>
        ''' Calls the delegate's BeginInvoke with the participant, the callback and the state
        ''' object. The three argTypes entries fix the signature regardless of null values.
        ''' </summary>
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BeginInvoke@3")> _
        Public Overridable Function BeginInvoke(ByVal oPart As TTParticipant, ByVal DelegateCallback As Global.System.AsyncCallback, ByVal DelegateAsyncState As Object) As Global.System.IAsyncResult
            Dim argTypes(2) As Global.System.Type
            Dim args(2) As Object
            argTypes(0) = GetType(TTParticipant)
            argTypes(1) = GetType(Global.System.AsyncCallback)
            argTypes(2) = GetType(Object)
            args(0) = oPart
            args(1) = DelegateCallback
            args(2) = DelegateAsyncState
            ' When the state object is itself a shadow accessor, its Target, the wrapped real
            ' object, is passed instead, so the callback later sees the real object rather than
            ' the accessor. Any other object goes through unchanged, and a Nothing state skips
            ' this block and stays Nothing.
            If (Not (DelegateAsyncState) Is Nothing) Then
                Dim temp As Object = args(2)
                Dim bs As Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow = TryCast(temp, Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)
                If TypeOf temp Is Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow Then
                    args(2) = bs.Target
                Else
                    args(2) = temp
                End If
            End If
            ' The IAsyncResult returned here is what EndInvoke below expects.
            Return CType(Me.m_privateObject.Invoke("BeginInvoke", argTypes, args), Global.System.IAsyncResult)
        End Function

        ''' <summary>
        ''' Pass the IAsyncResult from BeginInvoke on this same accessor. It is forwarded unchanged
        ''' to the delegate's EndInvoke.
        ''' </summary>
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EndInvoke@1")> _
        Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As Global.System.IAsyncResult)
            Dim argTypes(0) As Global.System.Type
            Dim args(0) As Object
            argTypes(0) = GetType(Global.System.IAsyncResult)
            args(0) = DelegateAsyncResult
            Me.m_privateObject.Invoke("EndInvoke", argTypes, args)
        End Sub

        ''' <summary>
        ''' Synchronous call of the delegate with one participant, sent with argTypes =
        ''' {TTParticipant}.
        ''' </summary>
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Invoke@1")> _
        Public Overridable Sub Invoke(ByVal oPart As TTParticipant)
            Dim argTypes(0) As Global.System.Type
            Dim args(0) As Object
            argTypes(0) = GetType(TTParticipant)
            args(0) = oPart
            Me.m_privateObject.Invoke("Invoke", argTypes, args)
        End Sub
    End Class

    ''' <summary>
    ''' Same structure as AddedParticipantEventHandler, for the delegate type behind
    ''' participant-info changes. Only the nested type name passed to PrivateType differs.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTParticipantList+ParticipantInfoChangedEventHandler")> _
    Public Class ParticipantInfoChangedEventHandler
        Inherits Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
        ''' <summary>
        ''' A separate shared handle, filled by this class's own shared constructor.
        ''' </summary>
        Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

        Shared Sub New()
            ' Resolves the nested delegate type with the plus-sign separator, like the other
            ' nested accessors.
            m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTParticipantList+ParticipantInfoChangedEventHandler")
        End Sub

        ''' <summary>
        ''' Stores the PrivateObject for this delegate instance in the base class.
        ''' </summary>
        Public Sub New(ByVal o As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
            MyBase.New(o)
        End Sub

        ''' <summary>
        ''' Exposes this nested class's own type handle.
        ''' </summary>
        Public Shared ReadOnly Property ShadowedType() As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
            Get
                Return ParticipantInfoChangedEventHandler.m_privateType
            End Get
        End Property

        ''' <summary>
        ''' Wraps a delegate object of the info-changed type for the calls below.
        ''' </summary>
        Public Shared Shadows Function AttachShadow(ByVal o As Object) As TTParticipantList_Accessor.ParticipantInfoChangedEventHandler
            Return New TTParticipantList_Accessor.ParticipantInfoChangedEventHandler(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, ParticipantInfoChangedEventHandler.m_privateType))
        End Function

        ''' <summary>
        ''' Argument order and types match the added-participant version: participant, callback,
        ''' state.
        ''' </summary>
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BeginInvoke@3")> _
        Public Overridable Function BeginInvoke(ByVal oPart As TTParticipant, ByVal DelegateCallback As Global.System.AsyncCallback, ByVal DelegateAsyncState As Object) As Global.System.IAsyncResult
            Dim argTypes(2) As Global.System.Type
            Dim args(2) As Object
            argTypes(0) = GetType(TTParticipant)
            argTypes(1) = GetType(Global.System.AsyncCallback)
            argTypes(2) = GetType(Object)
            args(0) = oPart
            args(1) = DelegateCallback
            args(2) = DelegateAsyncState
            ' The same unwrapping rule applies: a shadow accessor passed as state is replaced by
            ' its Target, and other values, including Nothing, pass through as given.
            If (Not (DelegateAsyncState) Is Nothing) Then
                Dim temp As Object = args(2)
                Dim bs As Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow = TryCast(temp, Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)
                If TypeOf temp Is Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow Then
                    args(2) = bs.Target
                Else
                    args(2) = temp
                End If
            End If
            ' Returns the delegate's IAsyncResult for use with EndInvoke on this accessor.
            Return CType(Me.m_privateObject.Invoke("BeginInvoke", argTypes, args), Global.System.IAsyncResult)
        End Function

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EndInvoke@1")> _
        Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As Global.System.IAsyncResult)
            Dim argTypes(0) As Global.System.Type
            Dim args(0) As Object
            argTypes(0) = GetType(Global.System.IAsyncResult)
            args(0) = DelegateAsyncResult
            Me.m_privateObject.Invoke("EndInvoke", argTypes, args)
        End Sub

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Invoke@1")> _
        Public Overridable Sub Invoke(ByVal oPart As TTParticipant)
            Dim argTypes(0) As Global.System.Type
            Dim args(0) As Object
            argTypes(0) = GetType(TTParticipant)
            args(0) = oPart
            Me.m_privateObject.Invoke("Invoke", argTypes, args)
        End Sub
    End Class

    ''' <summary>
    ''' Third delegate accessor, for participant removal. Its parameter is named participant instead
    ''' of oPart, which changes nothing, because Invoke binds arguments by position and type.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTParticipantList+RemovedParticipantEventHandler")> _
    Public Class RemovedParticipantEventHandler
        Inherits Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
        ''' <summary>
        ''' Own shared handle for the removal delegate type.
        ''' </summary>
        Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

        Shared Sub New()
            ' Resolves the removal delegate by its nested type name.
            m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTParticipantList+RemovedParticipantEventHandler")
        End Sub

        ''' <summary>
        ''' Stores the PrivateObject for a removal delegate instance.
        ''' </summary>
        Public Sub New(ByVal o As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
            MyBase.New(o)
        End Sub

        ''' <summary>
        ''' Exposes the removal delegate's type handle.
        ''' </summary>
        Public Shared ReadOnly Property ShadowedType() As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
            Get
                Return RemovedParticipantEventHandler.m_privateType
            End Get
        End Property

        ''' <summary>
        ''' Wraps a removal delegate object for the calls below.
        ''' </summary>
        Public Shared Shadows Function AttachShadow(ByVal o As Object) As TTParticipantList_Accessor.RemovedParticipantEventHandler
            Return New TTParticipantList_Accessor.RemovedParticipantEventHandler(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, RemovedParticipantEventHandler.m_privateType))
        End Function

        ''' <summary>
        ''' Same three-argument BeginInvoke forwarding as the other two nested accessors.
        ''' </summary>
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BeginInvoke@3")> _
        Public Overridable Function BeginInvoke(ByVal participant As TTParticipant, ByVal DelegateCallback As Global.System.AsyncCallback, ByVal DelegateAsyncState As Object) As Global.System.IAsyncResult
            Dim argTypes(2) As Global.System.Type
            Dim args(2) As Object
            argTypes(0) = GetType(TTParticipant)
            argTypes(1) = GetType(Global.System.AsyncCallback)
            argTypes(2) = GetType(Object)
            args(0) = participant
            args(1) = DelegateCallback
            args(2) = DelegateAsyncState
            ' Unwraps a shadow-accessor state to its Target before the call; all other states pass
            ' through unchanged.
            If (Not (DelegateAsyncState) Is Nothing) Then
                Dim temp As Object = args(2)
                Dim bs As Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow = TryCast(temp, Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)
                If TypeOf temp Is Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow Then
                    args(2) = bs.Target
                Else
                    args(2) = temp
                End If
            End If
            ' The returned IAsyncResult pairs with EndInvoke below.
            Return CType(Me.m_privateObject.Invoke("BeginInvoke", argTypes, args), Global.System.IAsyncResult)
        End Function

        ''' <summary>
        ''' Forwards the IAsyncResult unchanged to the delegate's EndInvoke.
        ''' </summary>
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("EndInvoke@1")> _
        Public Overridable Sub EndInvoke(ByVal DelegateAsyncResult As Global.System.IAsyncResult)
            Dim argTypes(0) As Global.System.Type
            Dim args(0) As Object
            argTypes(0) = GetType(Global.System.IAsyncResult)
            args(0) = DelegateAsyncResult
            Me.m_privateObject.Invoke("EndInvoke", argTypes, args)
        End Sub

        ''' <summary>
        ''' Synchronous call of the removal delegate with one participant.
        ''' </summary>
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Invoke@1")> _
        Public Overridable Sub Invoke(ByVal participant As TTParticipant)
            Dim argTypes(0) As Global.System.Type
            Dim args(0) As Object
            argTypes(0) = GetType(TTParticipant)
            args(0) = participant
            Me.m_privateObject.Invoke("Invoke", argTypes, args)
        End Sub
    End Class
End Class
