' Forwards session-watcher callbacks about new questions, new participants and error, warning and
' progress messages to an object of the library's ITTSessionWatcher type by reflection, so test
' code can make these calls through the ITTSessionWatcher_Accessor interface. The static
' constructor resolves the shared PrivateType once by assembly and type name. AttachShadow, or the
' constructor, wraps a live object in a PrivateObject. Each method then packs its arguments and
' their declared types into parallel arrays and lets PrivateObject.Invoke find the member by name.
Option Strict Off
Option Explicit On

Public Class ITTSessionWatcher_Impl
    Inherits Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
    Implements ITTSessionWatcher_Accessor
    
    ''' <summary>
    ''' Shared by every instance and set once by the static constructor. AttachShadow hands it to
    ''' each new PrivateObject, so members are looked up on the library's ITTSessionWatcher type.
    ''' </summary>
    Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
    
    Shared Sub New()
        ' The type is resolved by assembly display name and full type name. If either cannot be
        ' loaded, the type initializer fails and every later use of this class throws.
        m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.ITTSessionWatcher")
    End Sub
    
    Public Sub New(ByVal o As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
        MyBase.New(o)
    End Sub
    
    Public Shared Shadows ReadOnly Property ShadowedType() As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    ''' <summary>
    ''' Wraps an existing object and constructs nothing new. Later Invoke calls look members up on
    ''' m_privateType, so the object must be an instance of that type.
    ''' </summary>
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As ITTSessionWatcher_Impl
        Return New ITTSessionWatcher_Impl(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("NewQuestion@1")>  _
    Public Overridable Sub NewQuestion(ByVal question As TTQuestion) Implements ITTSessionWatcher_Accessor.NewQuestion
        ' The types array runs parallel to args and lets Invoke choose the overload by parameter
        ' types. Because of this, a Nothing question still resolves to the TTQuestion signature.
        Dim args(0) As Object
        args(0)=question
        Dim types(0) As System.Type
        types(0) = GetType(TTQuestion)
        m_privateObject.Invoke("NewQuestion", types, args)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("NewParticipant@1")>  _
    Public Overridable Sub NewParticipant(ByVal participant As TTParticipant) Implements ITTSessionWatcher_Accessor.NewParticipant
        Dim args(0) As Object
        args(0)=participant
        Dim types(0) As System.Type
        types(0) = GetType(TTParticipant)
        m_privateObject.Invoke("NewParticipant", types, args)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ErrorMessage@2")>  _
    Public Overridable Sub ErrorMessage(ByVal message As TTSessionCode, ByVal data As String) Implements ITTSessionWatcher_Accessor.ErrorMessage
        ' The code goes first and the data text second. The three message methods share this
        ' two-argument shape and differ only in the member name passed to Invoke.
        Dim args(1) As Object
        args(0)=message
        args(1)=data
        Dim types(1) As System.Type
        types(0) = GetType(TTSessionCode)
        types(1) = GetType(String)
        m_privateObject.Invoke("ErrorMessage", types, args)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("WarningMessage@2")>  _
    Public Overridable Sub WarningMessage(ByVal message As TTSessionCode, ByVal data As String) Implements ITTSessionWatcher_Accessor.WarningMessage
        Dim args(1) As Object
        args(0)=message
        args(1)=data
        Dim types(1) As System.Type
        types(0) = GetType(TTSessionCode)
        types(1) = GetType(String)
        m_privateObject.Invoke("WarningMessage", types, args)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ProgressMessage@2")>  _
    Public Overridable Sub ProgressMessage(ByVal message As TTSessionCode, ByVal data As String) Implements ITTSessionWatcher_Accessor.ProgressMessage
        Dim args(1) As Object
        args(0)=message
        args(1)=data
        Dim types(1) As System.Type
        types(0) = GetType(TTSessionCode)
        types(1) = GetType(String)
        m_privateObject.Invoke("ProgressMessage", types, args)
    End Sub
End Class
