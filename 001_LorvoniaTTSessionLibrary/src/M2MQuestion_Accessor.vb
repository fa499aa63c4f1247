' Exposes the library's M2MQuestion, including members that are not public, to test code by
' reflection. Each instance member forwards to the wrapped object through m_privateObject, and the
' one shared field goes through m_privateType. Fields are read and written by name, while methods
' and property accessors, called as get_ and set_ methods, are invoked with an explicit array of
' parameter types. The class extends TTQuestion_Accessor and overrides its question-type, scoring,
' results, response and XML load/save members, so calls made through a base-accessor reference
' reach the M2MQuestion implementations. A nested M2MTag accessor exposes a tag's fields in the
' same way.
Option Strict Off
Option Explicit On

''' <summary>
''' The attribute names the shadowed type by its full name. Each member attribute below pairs a
''' member name with its parameter count after the @, for example AddTag@2 for the two-argument
''' AddTag.
''' </summary>
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.M2MQuestion")>  _
Public Class M2MQuestion_Accessor
    Inherits Lorvonia.TTSessionLibrary.TTQuestion_Accessor
    
    ''' <summary>
    ''' This redeclares the base accessor's field of the same name. This class therefore keeps its
    ''' own PrivateType for M2MQuestion, TTQuestion_Accessor keeps its own, and code in this class
    ''' sees this one.
    ''' </summary>
    Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
    
    Shared Sub New()
        m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.M2MQuestion")
    End Sub
    
    Public Sub New(ByVal o As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
        ' The base constructor stores the PrivateObject in m_privateObject, which every instance
        ' member here relies on.
        MyBase.New(o)
    End Sub
    
    Public Shared Shadows ReadOnly Property ShadowedType() As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    ''' <summary>
    ''' The PrivateObject is built with this class's M2MQuestion PrivateType, so members resolve
    ''' against M2MQuestion even when the object arrives through a reference of a base type.
    ''' </summary>
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As M2MQuestion_Accessor
        Return New M2MQuestion_Accessor(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("M2M_VALID_RESPONSES")>  _
    Public Shared ReadOnly Property M2M_VALID_RESPONSES() As String
        Get
            ' This is a shared field rather than a property, so it is read through the PrivateType
            ' and needs no instance. CType converts the object result to String.
            Return CType(m_privateType.GetStaticField("M2M_VALID_RESPONSES"),String)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddTag@2")>  _
    Public Sub AddTag(ByVal sName As String, ByVal iPeriod As Integer)
        ' The tag name and period are passed in that order, typed String and Integer. This
        ' accessor checks neither value, so any rule on duplicate names or invalid periods is the
        ' target's own.
        Dim args(1) As Object
        args(0)=sName
        args(1)=iPeriod
        Dim types(1) As System.Type
        types(0) = GetType(String)
        types(1) = GetType(Integer)
        m_privateObject.Invoke("AddTag", types, args)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RemoveTag@1")>  _
    Public Sub RemoveTag(ByVal sName As String)
        Dim args(0) As Object
        args(0)=sName
        Dim types(0) As System.Type
        types(0) = GetType(String)
        m_privateObject.Invoke("RemoveTag", types, args)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Tags")>  _
    Public ReadOnly Property Tags() As Generic.IEnumerable(Of M2MQuestion.M2MTag)
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Tags@0")>  _
        Get
            ' Zero-length arrays (upper bound -1) tell Invoke that the getter takes no parameters.
            ' The result is cast to an IEnumerable of the library's real M2MTag type and is not
            ' wrapped in the nested accessor below.
            Dim args(-1) As Object
            Dim types(-1) As System.Type
            Return CType(m_privateObject.Invoke("get_Tags", types, args),Generic.IEnumerable(Of M2MQuestion.M2MTag))
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("FindTag@1")>  _
    Public Function FindTag(ByVal sName As String) As M2MQuestion.M2MTag
        ' The target has both a String and an Integer FindTag. The String entry in types makes
        ' Invoke choose the name lookup, and a Nothing name still resolves to this overload.
        Dim args(0) As Object
        args(0)=sName
        Dim types(0) As System.Type
        types(0) = GetType(String)
        Return CType(m_privateObject.Invoke("FindTag", types, args),M2MQuestion.M2MTag)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("FindTag@1")>  _
    Public Function FindTag(ByVal iPeriod As Integer) As M2MQuestion.M2MTag
        Dim args(0) As Object
        args(0)=iPeriod
        Dim types(0) As System.Type
        ' Both overloads share the name FindTag and take one parameter. GetType(Integer) is the
        ' only thing that selects the period lookup for the boxed number.
        types(0) = GetType(Integer)
        Return CType(m_privateObject.Invoke("FindTag", types, args),M2MQuestion.M2MTag)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("PeriodLength")>  _
    Public Property PeriodLength() As Integer
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_PeriodLength@0")>  _
        Get
            Dim args(-1) As Object
            Dim types(-1) As System.Type
            Return CType(m_privateObject.Invoke("get_PeriodLength", types, args),Integer)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_PeriodLength@1")>  _
        Set
            ' Value is boxed into the argument array and set_PeriodLength is invoked, so any logic
            ' in the target's setter runs. Writing the _periodLength field further down skips that
            ' logic.
            Dim args(0) As Object
            args(0)=Value
            Dim types(0) As System.Type
            types(0) = GetType(Integer)
            m_privateObject.Invoke("set_PeriodLength", types, args)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TPQuestionType")>  _
    Public Overrides ReadOnly Property TPQuestionType() As TTQuestionType
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_TPQuestionType@0")>  _
        Get
            Dim args(-1) As Object
            Dim types(-1) As System.Type
            Return CType(m_privateObject.Invoke("get_TPQuestionType", types, args),TTQuestionType)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BaseQuestionType")>  _
    Public Overrides ReadOnly Property BaseQuestionType() As TTQuestionType
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_BaseQuestionType@0")>  _
        Get
            Dim args(-1) As Object
            Dim types(-1) As System.Type
            Return CType(m_privateObject.Invoke("get_BaseQuestionType", types, args),TTQuestionType)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetResults@1")>  _
    Public Overrides Function GetResults(ByVal oList As Generic.ICollection(Of TTParticipant)) As TTResults
        Dim args(0) As Object
        ' GetResults has one overload that takes a participant collection and one that takes
        ' nothing. The ICollection entry keeps this call on the one-argument overload even when
        ' oList is Nothing.
        args(0)=oList
        Dim types(0) As System.Type
        types(0) = GetType(Generic.ICollection(Of TTParticipant))
        Return CType(m_privateObject.Invoke("GetResults", types, args),TTResults)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetResults@0")>  _
    Public Overrides Function GetResults() As TTResults
        ' Empty argument and type arrays select the parameterless GetResults overload.
        Dim args(-1) As Object
        Dim types(-1) As System.Type
        Return CType(m_privateObject.Invoke("GetResults", types, args),TTResults)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetM2MResults@0")>  _
    Public Function GetM2MResults() As Generic.List(Of Double)
        Dim args(-1) As Object
        Dim types(-1) As System.Type
        ' CType on the returned list makes no copy, so the caller gets the same List object the
        ' target returned.
        Return CType(m_privateObject.Invoke("GetM2MResults", types, args),Generic.List(Of Double))
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("InternalScore@1")>  _
    Public Overrides Function InternalScore(ByVal response As TTResponse) As Double
        Dim args(0) As Object
        args(0)=response
        Dim types(0) As System.Type
        types(0) = GetType(TTResponse)
        Return CType(m_privateObject.Invoke("InternalScore", types, args),Double)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("HighestPeriod")>  _
    Public ReadOnly Property HighestPeriod() As Integer
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_HighestPeriod@0")>  _
        Get
            Dim args(-1) As Object
            Dim types(-1) As System.Type
            Return CType(m_privateObject.Invoke("get_HighestPeriod", types, args),Integer)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddResponse@3")>  _
    Public Overrides Function AddResponse(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As Date) As TTResponse
        ' The arguments go in the order device ID, response text, timestamp. The Date is boxed
        ' into the array, and the returned TTResponse comes back as the library's type without any
        ' accessor wrapper.
        Dim args(2) As Object
        args(0)=deviceID
        args(1)=response
        args(2)=timeStamp
        Dim types(2) As System.Type
        types(0) = GetType(String)
        types(1) = GetType(String)
        types(2) = GetType(Date)
        Return CType(m_privateObject.Invoke("AddResponse", types, args),TTResponse)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("M2MResponses")>  _
    Default Public ReadOnly Property M2MResponses(ByVal deviceID As String) As M2MResponse
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_M2MResponses@1")>  _
        Get
            Dim args(0) As Object
            args(0)=deviceID
            Dim types(0) As System.Type
            types(0) = GetType(String)
            Return CType(m_privateObject.Invoke("get_M2MResponses", types, args),M2MResponse)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RunningResults@0")>  _
    Public Sub RunningResults()
        Dim args(-1) As Object
        Dim types(-1) As System.Type
        ' This sub has no return value, so tests observe its effect by reading the wrapped
        ' object's state afterward.
        m_privateObject.Invoke("RunningResults", types, args)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CalcResults@0")>  _
    Public Sub CalcResults()
        Dim args(-1) As Object
        Dim types(-1) As System.Type
        m_privateObject.Invoke("CalcResults", types, args)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LoadM2MHistory@1")>  _
    Public Overridable Sub LoadM2MHistory(ByVal srData As Xml.XmlReader)
        Dim args(0) As Object
        args(0)=srData
        Dim types(0) As System.Type
        types(0) = GetType(Xml.XmlReader)
        ' The reader is passed by reference, so whatever the target consumes advances the same
        ' XmlReader the caller holds. LoadChild and Load behave the same way.
        m_privateObject.Invoke("LoadM2MHistory", types, args)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LoadChild@1")>  _
    Public Overrides Function LoadChild(ByVal srData As Xml.XmlReader) As Boolean
        Dim args(0) As Object
        args(0)=srData
        Dim types(0) As System.Type
        types(0) = GetType(Xml.XmlReader)
        Return CType(m_privateObject.Invoke("LoadChild", types, args),Boolean)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Load@1")>  _
    Public Overrides Sub Load(ByVal srData As Xml.XmlReader)
        Dim args(0) As Object
        args(0)=srData
        Dim types(0) As System.Type
        types(0) = GetType(Xml.XmlReader)
        m_privateObject.Invoke("Load", types, args)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@2")>  _
    Public Overrides Sub Save(ByRef xWriter As Xml.XmlWriter, Optional ByVal bQuestionList As Boolean = False)
        Dim args(1) As Object
        args(0)=xWriter
        ' The optional flag is always passed explicitly, using this accessor's default of False
        ' when omitted. A reflective call would not apply a default declared on the target.
        args(1)=bQuestionList
        Dim types(1) As System.Type
        ' MakeByRefType marks the writer parameter as ByRef, so Invoke can match the target's
        ' ByRef signature. A plain GetType(XmlWriter) would not match it.
        types(0) = Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow.MakeByRefType(GetType(Xml.XmlWriter))
        types(1) = GetType(Boolean)
        m_privateObject.Invoke("Save", types, args)
        ' Reflection writes a ByRef result back into the args array. Copying args(0) out passes
        ' any writer the target assigned back to the caller's variable.
        xWriter = CType(args(0),Xml.XmlWriter)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SaveM2MHistory@1")>  _
    Public Sub SaveM2MHistory(ByRef xWriter As Xml.XmlWriter)
        Dim args(0) As Object
        args(0)=xWriter
        Dim types(0) As System.Type
        ' Same ByRef handling as Save: the type is marked by reference here, and args(0) is copied
        ' back after the call.
        types(0) = Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow.MakeByRefType(GetType(Xml.XmlWriter))
        m_privateObject.Invoke("SaveM2MHistory", types, args)
        xWriter = CType(args(0),Xml.XmlWriter)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsLegacy")>  _
    Public Property IsLegacy() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsLegacy@0")>  _
        Get
            Dim args(-1) As Object
            Dim types(-1) As System.Type
            Return CType(m_privateObject.Invoke("get_IsLegacy", types, args),Boolean)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_IsLegacy@1")>  _
        Set
            Dim args(0) As Object
            args(0)=Value
            Dim types(0) As System.Type
            types(0) = GetType(Boolean)
            m_privateObject.Invoke("set_IsLegacy", types, args)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LegacyData")>  _
    Public Property LegacyData() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_LegacyData@0")>  _
        Get
            Dim args(-1) As Object
            Dim types(-1) As System.Type
            Return CType(m_privateObject.Invoke("get_LegacyData", types, args),String)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_LegacyData@1")>  _
        Set
            Dim args(0) As Object
            args(0)=Value
            Dim types(0) As System.Type
            types(0) = GetType(String)
            m_privateObject.Invoke("set_LegacyData", types, args)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("PeriodCount")>  _
    Public Property PeriodCount() As Integer
        Get
            ' PeriodCount is a field on the target, not a property. It is read with GetField and
            ' written with SetField directly, so no target logic runs when it changes.
            Return CType(m_privateObject.GetField("PeriodCount"),Integer)
        End Get
        Set
            m_privateObject.SetField("PeriodCount", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Results")>  _
    Public Property Results() As Generic.List(Of Double)
        Get
            ' Reads the target's Results field by name. The List that comes back is the question's
            ' own object, so changes to it alter the stored results.
            Dim fieldValue As Object = m_privateObject.GetField("Results")
            Dim fieldType As System.Type = GetType(Generic.List(Of Double))
            If fieldType.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim attachMethod As System.Reflection.MethodInfo = fieldType.GetMethod("AttachShadow")
                Dim attachArgs(0) As Object
                attachArgs(0) = fieldValue
                fieldValue = attachMethod.Invoke(Nothing, attachArgs)
            End If
            Return CType(fieldValue,Generic.List(Of Double))
        End Get
        Set
            ' SetField replaces the list object outright. A caller still holding the previous list
            ' no longer reaches the question's results through it.
            m_privateObject.SetField("Results", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_periodLength")>  _
    Public Property _periodLength() As Integer
        Get
            Return CType(m_privateObject.GetField("_periodLength"),Integer)
        End Get
        Set
            ' This writes the stored period length directly, without passing through the
            ' PeriodLength setter above.
            m_privateObject.SetField("_periodLength", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_loaded")>  _
    Public Property _loaded() As Boolean
        Get
            Return CType(m_privateObject.GetField("_loaded"),Boolean)
        End Get
        Set
            ' Setting this raw flag changes the target's loaded state without running any load.
            m_privateObject.SetField("_loaded", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_tags")>  _
    Public Property _tags() As Generic.List(Of M2MQuestion.M2MTag)
        Get
            ' Returns the target's own tag list, typed with the library's M2MTag, so tests can
            ' inspect or change tags without going through AddTag or RemoveTag.
            Dim fieldValue As Object = m_privateObject.GetField("_tags")
            Dim fieldType As System.Type = GetType(Generic.List(Of M2MQuestion.M2MTag))
            If fieldType.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim attachMethod As System.Reflection.MethodInfo = fieldType.GetMethod("AttachShadow")
                Dim attachArgs(0) As Object
                attachArgs(0) = fieldValue
                fieldValue = attachMethod.Invoke(Nothing, attachArgs)
            End If
            Return CType(fieldValue,Generic.List(Of M2MQuestion.M2MTag))
        End Get
        Set
            m_privateObject.SetField("_tags", value)
        End Set
    End Property

''' <summary>
''' The + in the type name is reflection's separator for a nested type, so this resolves the M2MTag
''' declared inside M2MQuestion.
''' </summary>
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.M2MQuestion+M2MTag")>  _
Public Class M2MTag
    Inherits Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
    
    ''' <summary>
    ''' This field is separate from the outer accessor's m_privateType. The nested static
    ''' constructor sets it to the M2MTag type.
    ''' </summary>
    Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
    
    Shared Sub New()
        m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.M2MQuestion+M2MTag")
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
    ''' Wrap a real M2MTag here, such as one returned by FindTag or Tags, to reach its fields. Those
    ''' members return the library type, so wrapping is a step the caller must take.
    ''' </summary>
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As M2MQuestion_Accessor.M2MTag
        Return New M2MQuestion_Accessor.M2MTag(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Name")>  _
    Public Property Name() As String
        Get
            ' Name, Period and Description are plain fields of the tag, so each is read and
            ' written with GetField and SetField rather than through accessor methods.
            Return CType(m_privateObject.GetField("Name"),String)
        End Get
        Set
            m_privateObject.SetField("Name", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Period")>  _
    Public Property Period() As Integer
        Get
            Return CType(m_privateObject.GetField("Period"),Integer)
        End Get
        Set
            m_privateObject.SetField("Period", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Description")>  _
    Public Property Description() As String
        Get
            Return CType(m_privateObject.GetField("Description"),String)
        End Get
        Set
            m_privateObject.SetField("Description", value)
        End Set
    End Property
End Class
End Class
