' Gives test code reach into the library's PriorityRankingQuestion type through MSTest's
' PrivateObject and PrivateType reflection helpers. The shared constructor resolves the target
' type once, and AttachShadow wraps an existing target object in a new accessor. Each instance
' member fills a parameter-type array and an argument array, then forwards to
' m_privateObject.Invoke, GetField or SetField by member name. The shared MaxWeight and MinWeight
' properties go through the shared PrivateType instead. The accessor keeps no state of its own
' beyond the wrapped object, so every read, write and call lands on the target.
Option Strict Off
Option Explicit On

'''<summary>
'''Proxy class for type PriorityRankingQuestion
'''</summary>
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.PriorityRankingQuestion")> _
Public Class PriorityRankingQuestion_Accessor
    Inherits MultiChoiceQuestion_Accessor

#Region "Fields"
    Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Runs once, before the first shared member access or instance creation, so m_privateType is
    ''' already set whenever AttachShadow or the static-field properties use it. The assembly
    ''' display name and full type name must match the library exactly for the lookup to succeed.
    ''' </summary>
    Shared Sub New()
        m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.PriorityRankingQuestion")
    End Sub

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
    ''' The PrivateObject is typed by m_privateType, so members are looked up on
    ''' PriorityRankingQuestion even when o arrives as Object. Each call returns a new accessor, and
    ''' accessors built over the same o act on that same object.
    ''' </summary>
    Public Shared Function AttachShadow(ByVal o As Object) As PriorityRankingQuestion_Accessor
        Return New PriorityRankingQuestion_Accessor(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ResponseLimit")> _
    Public Overrides Property ResponseLimit() As Integer
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ResponseLimit@0")> _
        Get
            ' An upper bound of -1 gives a zero-length array, which makes Invoke match the
            ' parameterless getter. The number after @ in each ShadowingAttribute counts
            ' parameters the same way.
            Dim paramTypes(-1) As System.Type
            Dim args(-1) As Object
            ' DirectCast only unboxes, so the target must hand back a boxed Integer exactly.
            Return DirectCast(m_privateObject.Invoke("get_ResponseLimit", paramTypes, args), Integer)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_ResponseLimit@1")> _
        Set(ByVal value As Integer)
            Dim paramTypes(0) As System.Type
            Dim args(0) As Object
            paramTypes(0) = GetType(Integer)
            args(0) = value
            m_privateObject.Invoke("set_ResponseLimit", paramTypes, args)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TPQuestionType")> _
    Public Overrides ReadOnly Property TPQuestionType() As TTQuestionType
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_TPQuestionType@0")> _
        Get
            Dim paramTypes(-1) As System.Type
            Dim args(-1) As Object
            Return DirectCast(m_privateObject.Invoke("get_TPQuestionType", paramTypes, args), TTQuestionType)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ResponseWeight")> _
    Default Public Property ResponseWeight(ByVal weightIndex As Integer) As Integer
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ResponseWeight@1")> _
        Get
            Dim paramTypes(0) As System.Type
            Dim args(0) As Object
            paramTypes(0) = GetType(Integer)
            args(0) = weightIndex
            Return DirectCast(m_privateObject.Invoke("get_ResponseWeight", paramTypes, args), Integer)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_ResponseWeight@2")> _
        Set(ByVal value As Integer)
            Dim paramTypes(1) As System.Type
            Dim args(1) As Object
            paramTypes(0) = GetType(Integer)
            paramTypes(1) = GetType(Integer)
            ' The index goes first and the value last, which is the parameter order of a .NET
            ' indexed-property setter. Swapping them would store weightIndex at position value.
            args(0) = weightIndex
            args(1) = value
            m_privateObject.Invoke("set_ResponseWeight", paramTypes, args)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LoadChild@1")> _
    Public Overrides Function LoadChild(ByVal srData As Global.System.Xml.XmlReader) As Boolean
        Dim paramTypes(0) As System.Type
        Dim args(0) As Object
        paramTypes(0) = GetType(Global.System.Xml.XmlReader)
        args(0) = srData
        Return DirectCast(m_privateObject.Invoke("LoadChild", paramTypes, args), Boolean)
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LoadWeights@1")> _
    Public Sub LoadWeights(ByVal srData As Global.System.Xml.XmlReader)
        Dim paramTypes(0) As System.Type
        Dim args(0) As Object
        paramTypes(0) = GetType(Global.System.Xml.XmlReader)
        args(0) = srData
        m_privateObject.Invoke("LoadWeights", paramTypes, args)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SaveWeights@1")> _
    Public Sub SaveWeights(ByRef xWriter As Global.System.Xml.XmlWriter)
        Dim paramTypes(0) As System.Type
        Dim args(0) As Object
        ' SaveWeights takes its writer ByRef, so the type entry must be the by-reference XmlWriter
        ' type from MakeByRefType. A plain GetType(XmlWriter) would not match the signature.
        paramTypes(0) = Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow.MakeByRefType(GetType(System.Xml.XmlWriter))
        args(0) = xWriter
        m_privateObject.Invoke("SaveWeights", paramTypes, args)
        ' Reflection stores whatever the target assigns to a ByRef parameter back into args.
        ' Copying args(0) out lets the caller see a writer the target replaced.
        xWriter = CType(args(0), System.Xml.XmlWriter)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@2")> _
    Public Overrides Sub Save(ByRef xWriter As Global.System.Xml.XmlWriter, Optional ByVal bQuestionList As Boolean = False)
        Dim paramTypes(1) As System.Type
        Dim args(1) As Object
        ' The writer gets the same ByRef treatment as in SaveWeights. bQuestionList is ByVal, and
        ' its False default is what gets forwarded when the caller omits it.
        paramTypes(0) = Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow.MakeByRefType(GetType(System.Xml.XmlWriter))
        paramTypes(1) = GetType(Boolean)
        args(0) = xWriter
        args(1) = bQuestionList
        m_privateObject.Invoke("Save", paramTypes, args)
        xWriter = CType(args(0), System.Xml.XmlWriter)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Load@1")> _
    Public Overrides Sub Load(ByVal srData As Global.System.Xml.XmlReader)
        Dim paramTypes(0) As System.Type
        Dim args(0) As Object
        paramTypes(0) = GetType(Global.System.Xml.XmlReader)
        args(0) = srData
        m_privateObject.Invoke("Load", paramTypes, args)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetResults@0")> _
    Public Overrides Function GetResults() As TTResults
        ' An empty type array selects the parameterless GetResults. The overload below selects the
        ' one taking ICollection(Of TTParticipant).
        Dim paramTypes(-1) As System.Type
        Dim args(-1) As Object
        Return DirectCast(m_privateObject.Invoke("GetResults", paramTypes, args), TTResults)
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetResults@1")> _
    Public Overrides Function GetResults(ByVal oList As Global.System.Collections.Generic.ICollection(Of TTParticipant)) As TTResults
        Dim paramTypes(0) As System.Type
        Dim args(0) As Object
        ' The declared interface type picks the overload, not oList's runtime type, so a List(Of
        ' TTParticipant) still matches.
        paramTypes(0) = GetType(Global.System.Collections.Generic.ICollection(Of TTParticipant))
        args(0) = oList
        Return DirectCast(m_privateObject.Invoke("GetResults", paramTypes, args), TTResults)
    End Function

#End Region

#Region "Fields"
    ''' <summary>
    ''' Reads and writes the target's private array field directly, bypassing the ResponseWeight
    ''' accessors.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("iaWeights")> _
    Public Property iaWeights() As Integer()
        Get
            Dim fieldValue As Object = m_privateObject.GetField("iaWeights")
            If fieldValue Is Nothing Then
                fieldValue = CType(fieldValue, Integer())
            End If
            Return CType(fieldValue, Integer())
        End Get
        Set(ByVal value As Integer())
            m_privateObject.SetField("iaWeights", value)
        End Set
    End Property

    ''' <summary>
    ''' MaxWeight and MinWeight are static fields, reached through m_privateType rather than any
    ''' instance. A value set here holds for every PriorityRankingQuestion in the application
    ''' domain, so a test that changes it affects later tests unless it restores it.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("MaxWeight")> _
    Public Shared Property MaxWeight() As Integer
        Get
            Return DirectCast(m_privateType.GetStaticField("MaxWeight"), Integer)
        End Get
        Set(ByVal value As Integer)
            m_privateType.SetStaticField("MaxWeight", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("MinWeight")> _
    Public Shared Property MinWeight() As Integer
        Get
            Return DirectCast(m_privateType.GetStaticField("MinWeight"), Integer)
        End Get
        Set(ByVal value As Integer)
            m_privateType.SetStaticField("MinWeight", value)
        End Set
    End Property

#End Region


End Class
