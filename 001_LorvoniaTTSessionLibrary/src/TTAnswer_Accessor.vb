' Exposes the library's TTAnswer type to test code, covering its text and HTML content, value
' type, points, file list, string-keyed properties, ID and owning question. Each member packs
' argument types and values into arrays and forwards them by name through the wrapped
' PrivateObject, so every read, write and call acts on the target answer. The Fields region skips
' the target's accessors and reads or writes its private fields directly. The PropertyChanged
' event registers and removes handlers on the target's own event, so the accessor implements
' INotifyPropertyChanged without holding any handler list of its own.
Option Strict Off
Option Explicit On

'''<summary>
'''Proxy class for type TTAnswer
'''</summary>
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTAnswer")> _
Public Class TTAnswer_Accessor
    Inherits Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
    Implements System.ComponentModel.INotifyPropertyChanged

#Region "Fields"
    ''' <summary>
    ''' Filled once by the shared constructor. AttachShadow uses it to bind wrapped objects to the
    ''' TTAnswer type.
    ''' </summary>
    Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Runs before the class is first used, so m_privateType is set by the time AttachShadow needs
    ''' it.
    ''' </summary>
    Shared Sub New()
        m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTAnswer")
    End Sub

    ''' <summary>
    ''' The PrivateObject passed in must wrap a TTAnswer. The base class stores it as
    ''' m_privateObject for every forwarding member.
    ''' </summary>
    Public Sub New(ByVal o As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
        MyBase.New(o)
    End Sub

#End Region

#Region "Properties"
    Public Shared ReadOnly Property ShadowedType() As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        Get
            Return m_privateType
        End Get
    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Creates a new accessor per call. Two accessors over the same o act on that same answer, so
    ''' their changes are visible to each other.
    ''' </summary>
    Public Shared Function AttachShadow(ByVal o As Object) As TTAnswer_Accessor
        Return New TTAnswer_Accessor(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Text")> _
    Public Property Text() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Text@0")> _
        Get
            ' Zero-length arrays (upper bound -1) match the parameterless get_Text. DirectCast
            ' then accepts a String or Nothing.
            Dim paramTypes(-1) As System.Type
            Dim args(-1) As Object
            Return DirectCast(m_privateObject.Invoke("get_Text", paramTypes, args), String)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_Text@1")> _
        Set(ByVal value As String)
            Dim paramTypes(0) As System.Type
            Dim args(0) As Object
            ' The single String type entry picks set_Text(String). value is forwarded unchanged,
            ' Nothing included, and any checks on it are the target's.
            paramTypes(0) = GetType(String)
            args(0) = value
            m_privateObject.Invoke("set_Text", paramTypes, args)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("HTML")> _
    Public Property HTML() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_HTML@0")> _
        Get
            Dim paramTypes(-1) As System.Type
            Dim args(-1) As Object
            Return DirectCast(m_privateObject.Invoke("get_HTML", paramTypes, args), String)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_HTML@1")> _
        Set(ByVal value As String)
            Dim paramTypes(0) As System.Type
            Dim args(0) As Object
            paramTypes(0) = GetType(String)
            args(0) = value
            m_privateObject.Invoke("set_HTML", paramTypes, args)
        End Set
    End Property

    ''' <summary>
    ''' Read-only, with only a getter forwarded. Its value comes entirely from the target's getter,
    ''' and the accessor does not derive it from HTML.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("HTMLWithFullImagePaths")> _
    Public ReadOnly Property HTMLWithFullImagePaths() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_HTMLWithFullImagePaths@0")> _
        Get
            Dim paramTypes(-1) As System.Type
            Dim args(-1) As Object
            Return DirectCast(m_privateObject.Invoke("get_HTMLWithFullImagePaths", paramTypes, args), String)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ValueType")> _
    Public Property ValueType() As TTValueType
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ValueType@0")> _
        Get
            Dim paramTypes(-1) As System.Type
            Dim args(-1) As Object
            Return DirectCast(m_privateObject.Invoke("get_ValueType", paramTypes, args), TTValueType)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_ValueType@1")> _
        Set(ByVal value As TTValueType)
            Dim paramTypes(0) As System.Type
            Dim args(0) As Object
            ' The TTValueType type entry picks the matching set_ValueType overload, and the value
            ' passes through as given.
            paramTypes(0) = GetType(TTValueType)
            args(0) = value
            m_privateObject.Invoke("set_ValueType", paramTypes, args)
        End Set
    End Property

    ''' <summary>
    ''' Calls the target's own NotifyPropertyChanged with info unchanged. A test can use it to fire
    ''' the target's PropertyChanged on demand and check handlers added through the event below.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("NotifyPropertyChanged@1")> _
    Public Sub NotifyPropertyChanged(ByVal info As String)
        Dim paramTypes(0) As System.Type
        Dim args(0) As Object
        paramTypes(0) = GetType(String)
        args(0) = info
        m_privateObject.Invoke("NotifyPropertyChanged", paramTypes, args)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Question")> _
    Public ReadOnly Property Question() As MultiChoiceQuestion
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Question@0")> _
        Get
            Dim paramTypes(-1) As System.Type
            Dim args(-1) As Object
            ' Returns the library's MultiChoiceQuestion object, not an accessor, so only its
            ' public members are reachable from the result.
            Return DirectCast(m_privateObject.Invoke("get_Question", paramTypes, args), MultiChoiceQuestion)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Files")> _
    Public ReadOnly Property Files() As System.Collections.Generic.IEnumerable(Of String)
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Files@0")> _
        Get
            Dim paramTypes(-1) As System.Type
            Dim args(-1) As Object
            ' Typed as IEnumerable(Of String). Callers can enumerate the result, and they change
            ' the file list through AddFile, DeleteFile and ClearFiles.
            Return DirectCast(m_privateObject.Invoke("get_Files", paramTypes, args), System.Collections.Generic.IEnumerable(Of String))
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddFile@1")> _
    Public Sub AddFile(ByVal sFile As String)
        Dim paramTypes(0) As System.Type
        Dim args(0) As Object
        paramTypes(0) = GetType(String)
        ' sFile goes through unchanged. How duplicates, missing names or Nothing are handled is up
        ' to the target's AddFile and DeleteFile.
        args(0) = sFile
        m_privateObject.Invoke("AddFile", paramTypes, args)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DeleteFile@1")> _
    Public Sub DeleteFile(ByVal sFile As String)
        Dim paramTypes(0) As System.Type
        Dim args(0) As Object
        paramTypes(0) = GetType(String)
        args(0) = sFile
        m_privateObject.Invoke("DeleteFile", paramTypes, args)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ClearFiles@0")> _
    Public Sub ClearFiles()
        Dim paramTypes(-1) As System.Type
        Dim args(-1) As Object
        m_privateObject.Invoke("ClearFiles", paramTypes, args)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TTProperty")> _
    Default Public Property TTProperty(ByVal key As String) As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_TTProperty@1")> _
        Get
            Dim paramTypes(0) As System.Type
            Dim args(0) As Object
            paramTypes(0) = GetType(String)
            args(0) = key
            Return DirectCast(m_privateObject.Invoke("get_TTProperty", paramTypes, args), String)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_TTProperty@2")> _
        Set(ByVal value As String)
            Dim paramTypes(1) As System.Type
            Dim args(1) As Object
            paramTypes(0) = GetType(String)
            paramTypes(1) = GetType(String)
            ' Key first and value last, the parameter order of a .NET indexed-property setter.
            ' Reversing them would use the new value as the key.
            args(0) = key
            args(1) = value
            m_privateObject.Invoke("set_TTProperty", paramTypes, args)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CopyAnswer@1")> _
    Public Sub CopyAnswer(ByVal oSource As TTAnswer)
        Dim paramTypes(0) As System.Type
        Dim args(0) As Object
        ' The parameter is the library's TTAnswer, not an accessor. A test must pass the real
        ' object, such as the one given to AttachShadow for another answer.
        paramTypes(0) = GetType(TTAnswer)
        args(0) = oSource
        m_privateObject.Invoke("CopyAnswer", paramTypes, args)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsCorrect")> _
    Public ReadOnly Property IsCorrect() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsCorrect@0")> _
        Get
            Dim paramTypes(-1) As System.Type
            Dim args(-1) As Object
            Return DirectCast(m_privateObject.Invoke("get_IsCorrect", paramTypes, args), Boolean)
        End Get
    End Property

    ''' <summary>
    ''' The property name IsOverriden and its get_IsOverriden target must match the target's member
    ''' spelling exactly for Invoke to find it. The backing field below is spelled _isOverridden, so
    ''' the two names differ.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsOverriden")> _
    Public ReadOnly Property IsOverriden() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsOverriden@0")> _
        Get
            Dim paramTypes(-1) As System.Type
            Dim args(-1) As Object
            Return DirectCast(m_privateObject.Invoke("get_IsOverriden", paramTypes, args), Boolean)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SetPoints@1")> _
    Public Sub SetPoints(ByVal newPoints As Double)
        Dim paramTypes(0) As System.Type
        Dim args(0) As Object
        ' The Double type entry picks SetPoints(Double). An Integer argument such as 3 widens to
        ' 3.0 at this call, before reflection runs, so the lookup still matches.
        paramTypes(0) = GetType(Double)
        args(0) = newPoints
        m_privateObject.Invoke("SetPoints", paramTypes, args)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("UnsetPoints@0")> _
    Public Sub UnsetPoints()
        ' No arguments, so empty arrays select the parameterless UnsetPoints on the target.
        Dim paramTypes(-1) As System.Type
        Dim args(-1) As Object
        m_privateObject.Invoke("UnsetPoints", paramTypes, args)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Points")> _
    Public ReadOnly Property Points() As Double
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Points@0")> _
        Get
            Dim paramTypes(-1) As System.Type
            Dim args(-1) As Object
            Return DirectCast(m_privateObject.Invoke("get_Points", paramTypes, args), Double)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ID")> _
    Public Property ID() As System.Guid
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ID@0")> _
        Get
            Dim paramTypes(-1) As System.Type
            Dim args(-1) As Object
            Return DirectCast(m_privateObject.Invoke("get_ID", paramTypes, args), System.Guid)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_ID@1")> _
        Set(ByVal value As System.Guid)
            Dim paramTypes(0) As System.Type
            Dim args(0) As Object
            ' Guid is a value type, so value is boxed into args(0). get_ID's result is unboxed by
            ' DirectCast and must be a Guid.
            paramTypes(0) = GetType(System.Guid)
            args(0) = value
            m_privateObject.Invoke("set_ID", paramTypes, args)
        End Set
    End Property

#End Region

#Region "Fields"
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_text")> _
    Public Property _text() As String
        Get
            ' Field access in this region goes straight to the target's private fields by name.
            ' Writing one runs none of the target's setters, such as set_Text or SetPoints.
            Return DirectCast(m_privateObject.GetField("_text"), String)
        End Get
        Set(ByVal value As String)
            m_privateObject.SetField("_text", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_html")> _
    Public Property _html() As String
        Get
            Return DirectCast(m_privateObject.GetField("_html"), String)
        End Get
        Set(ByVal value As String)
            m_privateObject.SetField("_html", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_points")> _
    Public Property _points() As Double
        Get
            ' DirectCast unboxes to Double only, so the field must hold a Double exactly.
            Return DirectCast(m_privateObject.GetField("_points"), Double)
        End Get
        Set(ByVal value As Double)
            m_privateObject.SetField("_points", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_isOverridden")> _
    Public Property _isOverridden() As Boolean
        Get
            ' _isOverridden is the stored field behind the IsOverriden property, under a different
            ' spelling. Both spellings must be used as written.
            Return DirectCast(m_privateObject.GetField("_isOverridden"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            m_privateObject.SetField("_isOverridden", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_valueType")> _
    Public Property _valueType() As TTValueType
        Get
            Return DirectCast(m_privateObject.GetField("_valueType"), TTValueType)
        End Get
        Set(ByVal value As TTValueType)
            m_privateObject.SetField("_valueType", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_question")> _
    Public Property _question() As MultiChoiceQuestion
        Get
            ' Returns the stored MultiChoiceQuestion reference. Setting it changes which question
            ' the target answer points to, without going through any target method.
            Return DirectCast(m_privateObject.GetField("_question"), MultiChoiceQuestion)
        End Get
        Set(ByVal value As MultiChoiceQuestion)
            m_privateObject.SetField("_question", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_properties")> _
    Public Property _properties() As System.Collections.Generic.SortedList(Of String, String)
        Get
            ' The key and value types of the field and of TTProperty are both String. Reading this
            ' gives the whole SortedList rather than one entry.
            Dim fieldValue As Object = m_privateObject.GetField("_properties")
            Dim fieldType As Global.System.Type = GetType(System.Collections.Generic.SortedList(Of String, String))
            If fieldType.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim privateMethodInfo As Global.System.Reflection.MethodInfo = fieldType.GetMethod("AttachShadow")
                Dim parameters(0) As Object
                parameters(0) = fieldValue
                fieldValue = privateMethodInfo.Invoke(Nothing, parameters)
            End If
            Return DirectCast(fieldValue, System.Collections.Generic.SortedList(Of String, String))
        End Get
        Set(ByVal value As System.Collections.Generic.SortedList(Of String, String))
            m_privateObject.SetField("_properties", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_files")> _
    Public Property _files() As System.Collections.Generic.List(Of String)
        Get
            ' The list is typed List(Of String), so unlike the Files property it allows direct
            ' edits. Replacing it through the setter swaps the target's whole list.
            Dim fieldValue As Object = m_privateObject.GetField("_files")
            Dim fieldType As Global.System.Type = GetType(System.Collections.Generic.List(Of String))
            If fieldType.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim privateMethodInfo As Global.System.Reflection.MethodInfo = fieldType.GetMethod("AttachShadow")
                Dim parameters(0) As Object
                parameters(0) = fieldValue
                fieldValue = privateMethodInfo.Invoke(Nothing, parameters)
            End If
            Return DirectCast(fieldValue, System.Collections.Generic.List(Of String))
        End Get
        Set(ByVal value As System.Collections.Generic.List(Of String))
            m_privateObject.SetField("_files", value)
        End Set
    End Property

#End Region

#Region "Events"
    ''' <summary>
    ''' Implements INotifyPropertyChanged by passing AddHandler and RemoveHandler on to the target's
    ''' add_PropertyChanged and remove_PropertyChanged. Handlers therefore live on the target
    ''' answer, not on the accessor.
    ''' </summary>
    Public Custom Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("add_PropertyChanged@1")> _
        AddHandler(ByVal obj As System.ComponentModel.PropertyChangedEventHandler)
            Dim paramTypes(0) As System.Type
            Dim args(0) As Object
            paramTypes(0) = GetType(System.ComponentModel.PropertyChangedEventHandler)
            args(0) = obj
            m_privateObject.Invoke("add_PropertyChanged", paramTypes, args)
        End AddHandler

        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("remove_PropertyChanged@1")> _
        RemoveHandler(ByVal obj As System.ComponentModel.PropertyChangedEventHandler)
            Dim paramTypes(0) As System.Type
            Dim args(0) As Object
            paramTypes(0) = GetType(System.ComponentModel.PropertyChangedEventHandler)
            args(0) = obj
            ' Removal passes the delegate back to the target. A handler is only taken off if it
            ' equals one previously added.
            m_privateObject.Invoke("remove_PropertyChanged", paramTypes, args)
        End RemoveHandler

        RaiseEvent(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        End RaiseEvent
    End Event

#End Region


End Class
