' Gives unit tests access to the members of a TTQuestionGroup instance, including non-public ones,
' by reaching them through reflection instead of calling them directly. A shared PrivateType names
' the target type, and each accessor instance holds a PrivateObject wrapping one target object.
' Each method or property packs its arguments and their exact parameter types into parallel arrays
' and invokes the target member by name, so properties go through their get_ and set_ methods.
' Fields are read and written by name with GetField and SetField. Option Strict Off permits the
' late-bound conversions of the Object results that come back.
Option Strict Off
Imports System.Xml
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTQuestionGroup")>  _
Public Class TTQuestionGroup_Accessor
    Inherits Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
    
    ''' <summary>
    ''' Resolved once for the whole class and shared by every accessor instance, so AttachShadow can
    ''' wrap any object of the target type without resolving it again.
    ''' </summary>
    Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
    
    Shared Sub New()
        ' The type is found by assembly display name plus full type name; if that assembly cannot
        ' be resolved, the shared constructor fails and the accessor class cannot be used at all.
        m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTQuestionGroup")
    End Sub
    
    ''' <summary>
    ''' The wrapped PrivateObject is kept by the base class as m_privateObject, which every member
    ''' below uses to reach the target.
    ''' </summary>
    Public Sub New(ByVal o As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
        MyBase.New(o)
    End Sub
    
    Public Shared ReadOnly Property ShadowedType() As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    Public Shared Function AttachShadow(ByVal o As Object) As Lorvonia.TTSessionLibrary.TTQuestionGroup_Accessor
        ' Wraps an existing target object, pairing it with the shared PrivateType so member
        ' lookups run against the target type rather than the runtime type of o.
        Return New Lorvonia.TTSessionLibrary.TTQuestionGroup_Accessor(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddFile@1")>  _
    Public Sub AddFile(ByVal sFile As String)
        Dim args(0) As Object
        Dim types(0) As Global.System.Type
        args(0) = sFile
        ' The types array must match the target's parameter list exactly, because Invoke uses it
        ' to choose among overloads.
        types(0) = GetType(String)
        Me.m_privateObject.Invoke("AddFile", types, args)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Files")>  _
    Public ReadOnly Property Files() As System.Collections.Generic.IEnumerable(Of String)
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Files@0")>  _
        Get
            ' An upper bound of -1 declares a zero-length array, matching a getter that takes no
            ' parameters.
            Dim args(-1) As Object
            Dim types(-1) As Global.System.Type
            ' The Object returned by get_Files is cast back to the declared type; a Nothing result
            ' stays Nothing.
            Return CType(Me.m_privateObject.Invoke("get_Files", types, args),System.Collections.Generic.IEnumerable(Of String))
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("QuestionCount")>  _
    Public ReadOnly Property QuestionCount() As Integer
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_QuestionCount@0")>  _
        Get
            Dim args(-1) As Object
            Dim types(-1) As Global.System.Type
            ' CType on a Nothing result gives 0 here, since Integer is a value type.
            Return CType(Me.m_privateObject.Invoke("get_QuestionCount", types, args),Integer)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LoadFiles@1")>  _
    Public Sub LoadFiles(ByVal srData As Global.System.Xml.XmlReader)
        Dim args(0) As Object
        Dim types(0) As Global.System.Type
        args(0) = srData
        types(0) = GetType(Global.System.Xml.XmlReader)
        Me.m_privateObject.Invoke("LoadFiles", types, args)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LoadQuestions@1")>  _
    Public Sub LoadQuestions(ByVal srData As Global.System.Xml.XmlReader)
        Dim args(0) As Object
        Dim types(0) As Global.System.Type
        args(0) = srData
        types(0) = GetType(Global.System.Xml.XmlReader)
        Me.m_privateObject.Invoke("LoadQuestions", types, args)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SaveFiles@1")>  _
    Public Sub SaveFiles(ByVal xWriter As Global.System.Xml.XmlWriter)
        Dim args(0) As Object
        Dim types(0) As Global.System.Type
        args(0) = xWriter
        types(0) = GetType(Global.System.Xml.XmlWriter)
        Me.m_privateObject.Invoke("SaveFiles", types, args)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SaveQuestions@1")>  _
    Public Sub SaveQuestions(ByVal xWriter As Global.System.Xml.XmlWriter)
        Dim args(0) As Object
        Dim types(0) As Global.System.Type
        args(0) = xWriter
        types(0) = GetType(Global.System.Xml.XmlWriter)
        Me.m_privateObject.Invoke("SaveQuestions", types, args)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@2")>  _
    Public Sub Save(ByRef xWriter As Global.System.Xml.XmlWriter, ByVal Optional bQuestionList As Boolean = false)
        Dim args(1) As Object
        Dim types(1) As Global.System.Type
        args(0) = xWriter
        ' MakeByRefType marks the first parameter as ByRef so the signature matches a target that
        ' takes its XmlWriter by reference.
        types(0) = Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow.MakeByRefType(GetType(Global.System.Xml.XmlWriter))
        args(1) = bQuestionList
        types(1) = GetType(Boolean)
        Me.m_privateObject.Invoke("Save", types, args)
        ' Reflection writes any new value of a ByRef argument back into the args array, so copying
        ' args(0) back makes a replacement writer from the target visible to the caller.
        xWriter = CType(args(0),Global.System.Xml.XmlWriter)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Load@1")>  _
    Public Sub Load(ByVal srData As Global.System.Xml.XmlReader)
        Dim args(0) As Object
        Dim types(0) As Global.System.Type
        args(0) = srData
        types(0) = GetType(Global.System.Xml.XmlReader)
        Me.m_privateObject.Invoke("Load", types, args)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LoadChild@1")>  _
    Public Function LoadChild(ByVal srData As Global.System.Xml.XmlReader) As Boolean
        Dim args(0) As Object
        Dim types(0) As Global.System.Type
        args(0) = srData
        types(0) = GetType(Global.System.Xml.XmlReader)
        ' The Boolean returned by the target is passed through unchanged; a Nothing result would
        ' convert to False.
        Return CType(Me.m_privateObject.Invoke("LoadChild", types, args),Boolean)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SaveChildren@2")>  _
    Public Sub SaveChildren(ByRef xWriter As Global.System.Xml.XmlWriter, ByVal Optional bQuestionList As Boolean = false)
        Dim args(1) As Object
        Dim types(1) As Global.System.Type
        args(0) = xWriter
        types(0) = Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow.MakeByRefType(GetType(Global.System.Xml.XmlWriter))
        args(1) = bQuestionList
        types(1) = GetType(Boolean)
        Me.m_privateObject.Invoke("SaveChildren", types, args)
        xWriter = CType(args(0),Global.System.Xml.XmlWriter)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ID")>  _
    Public Property ID() As System.Guid
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ID@0")>  _
        Get
            Dim args(-1) As Object
            Dim types(-1) As Global.System.Type
            ' A Nothing result would convert to an empty Guid, since Guid is a value type.
            Return CType(Me.m_privateObject.Invoke("get_ID", types, args),System.Guid)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_ID@1")>  _
        Set
            Dim args(0) As Object
            Dim types(0) As Global.System.Type
            ' The value is boxed into the Object array; the Guid type entry lets Invoke find
            ' set_ID.
            args(0) = CType(value,System.Guid)
            types(0) = GetType(System.Guid)
            Me.m_privateObject.Invoke("set_ID", types, args)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Name")>  _
    Public Property Name() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Name@0")>  _
        Get
            Dim args(-1) As Object
            Dim types(-1) As Global.System.Type
            ' Name, ContentFile and Message all follow this getter and setter pattern, calling the
            ' get_ and set_ methods of the matching target property.
            Return CType(Me.m_privateObject.Invoke("get_Name", types, args),String)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_Name@1")>  _
        Set
            Dim args(0) As Object
            Dim types(0) As Global.System.Type
            args(0) = CType(value,String)
            types(0) = GetType(String)
            Me.m_privateObject.Invoke("set_Name", types, args)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ContentFile")>  _
    Public Property ContentFile() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ContentFile@0")>  _
        Get
            Dim args(-1) As Object
            Dim types(-1) As Global.System.Type
            Return CType(Me.m_privateObject.Invoke("get_ContentFile", types, args),String)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_ContentFile@1")>  _
        Set
            Dim args(0) As Object
            Dim types(0) As Global.System.Type
            args(0) = CType(value,String)
            types(0) = GetType(String)
            Me.m_privateObject.Invoke("set_ContentFile", types, args)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Message")>  _
    Public Property Message() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Message@0")>  _
        Get
            Dim args(-1) As Object
            Dim types(-1) As Global.System.Type
            Return CType(Me.m_privateObject.Invoke("get_Message", types, args),String)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_Message@1")>  _
        Set
            Dim args(0) As Object
            Dim types(0) As Global.System.Type
            args(0) = CType(value,String)
            types(0) = GetType(String)
            Me.m_privateObject.Invoke("set_Message", types, args)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_Session")>  _
    Public Property _Session() As Global.Lorvonia.TTSessionLibrary.TTSession
        Get
            ' Reads the field directly by name, so no property logic of the target runs on get or
            ' set.
            Return CType(Me.m_privateObject.GetField("_Session"),Global.Lorvonia.TTSessionLibrary.TTSession)
        End Get
        Set
            Me.m_privateObject.SetField("_Session", CType(value,Global.Lorvonia.TTSessionLibrary.TTSession))
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_files")>  _
    Public Property _files() As System.Collections.Generic.List(Of String)
        Get
            Dim ret As Object = Me.m_privateObject.GetField("_files")
            Dim t As Global.System.Type = GetType(System.Collections.Generic.List(Of String))
            ' The branch wraps the field value in its own accessor only when the declared type is
            ' itself a shadow class; List(Of String) does not derive from BaseShadow, so the field
            ' object itself is returned.
            If (t.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow))) Then
                Dim m As Global.System.Reflection.MethodInfo = t.GetMethod("AttachShadow")
                Dim args(0) As Object
                args(0) = ret
                ret = m.Invoke(Nothing, args)
            End If
            Return CType(ret,System.Collections.Generic.List(Of String))
        End Get
        Set
            ' Replaces the field's list reference on the target object, not the items of the list
            ' it held before.
            Me.m_privateObject.SetField("_files", CType(value,System.Collections.Generic.List(Of String)))
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_questions")>  _
    Public Property _questions() As System.Collections.Generic.List(Of Global.Lorvonia.TTSessionLibrary.TTQuestion)
        Get
            ' Same pattern as _files for the question list: read the field by name and return the
            ' list object it holds.
            Dim ret As Object = Me.m_privateObject.GetField("_questions")
            Dim t As Global.System.Type = GetType(System.Collections.Generic.List(Of Global.Lorvonia.TTSessionLibrary.TTQuestion))
            If (t.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow))) Then
                Dim m As Global.System.Reflection.MethodInfo = t.GetMethod("AttachShadow")
                Dim args(0) As Object
                args(0) = ret
                ret = m.Invoke(Nothing, args)
            End If
            Return CType(ret,System.Collections.Generic.List(Of Global.Lorvonia.TTSessionLibrary.TTQuestion))
        End Get
        Set
            ' Assigning a new list swaps the target's field reference outright, so any list
            ' obtained earlier from the getter is no longer the one the target holds.
            Me.m_privateObject.SetField("_questions", CType(value,System.Collections.Generic.List(Of Global.Lorvonia.TTSessionLibrary.TTQuestion)))
        End Set
    End Property
End Class
