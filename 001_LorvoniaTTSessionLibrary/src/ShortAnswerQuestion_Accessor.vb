' Lets tests drive Lorvonia.TTSessionLibrary.ShortAnswerQuestion, including its non-public keyword
' list, through reflection on a PrivateObject around a real instance. The shared PrivateType is
' bound once by the static constructor, and AttachShadow or the constructor ties a target object
' to it. Each shadowed member fills a Type array with the parameter types and an Object array with
' the values, then invokes the real member by name and converts the result back. The keyword
' members all forward to the same wrapped object, and _keywords exposes the underlying field
' directly.
Imports System.Xml
Imports Microsoft.VisualStudio.TestTools.UnitTesting

<Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.ShortAnswerQuestion")>  _
Public Class ShortAnswerQuestion_Accessor
    Inherits TTQuestion_Accessor

    ''' <summary>
    ''' Declared in this class so that lookups made through this accessor resolve against
    ''' ShortAnswerQuestion.
    ''' </summary>
    Protected Shared m_privateType As PrivateType
    
    Shared Sub New()
        ' Runs once, before first use. An assembly or type name that does not resolve fails here
        ' and leaves the class unusable for the rest of the run as a TypeInitializationException.
        m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.ShortAnswerQuestion")
    End Sub
    
    ''' <summary>
    ''' There is no parameterless constructor, so tests need an existing ShortAnswerQuestion,
    ''' wrapped here or through AttachShadow.
    ''' </summary>
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub
    
    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    ''' <summary>
    ''' o must be a ShortAnswerQuestion. The accessor operates on that same object, so state set
    ''' through it is seen by the code under test.
    ''' </summary>
    Public Shared Function AttachShadow(ByVal o As Object) As ShortAnswerQuestion_Accessor
        Return New ShortAnswerQuestion_Accessor(New PrivateObject(o, m_privateType))
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("MaxPoints")>  _
    Public Overrides ReadOnly Property MaxPoints() As Double
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_MaxPoints@0")>  _
        Get
            Dim sig As Type() = New Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_MaxPoints", sig, args),Double)
        End Get
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddResponse@3")>  _
    Public Overrides Function AddResponse(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As DateTime) As TTResponse
        ' Each array gets three slots (upper bound 2) for deviceID, response and timeStamp,
        ' matching the three parameters in AddResponse@3.
        Dim sig As Type() = New Type(2) {}
        Dim args As Object() = New Object(2) {}
        sig(0) = GetType(String)
        sig(1) = GetType(String)
        sig(2) = GetType(DateTime)
        args(0) = deviceID
        args(1) = response
        args(2) = timeStamp
        Return CType(m_privateObject.Invoke("AddResponse", sig, args),TTResponse)
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsGraded")>  _
    Public Overrides ReadOnly Property IsGraded() As Boolean
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsGraded@0")>  _
        Get
            Dim sig As Type() = New Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_IsGraded", sig, args),Boolean)
        End Get
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@2")>  _
    Public Overrides Sub Save(ByRef xWriter As XmlWriter, <System.Runtime.InteropServices.Optional()> Optional ByVal bQuestionList As Boolean = false)
        Dim sig As Type() = New Type(1) {}
        Dim args As Object() = New Object(1) {}
        ' Lookup needs the by-reference XmlWriter type to match the ByRef parameter of Save.
        sig(0) = BaseShadow.MakeByRefType(GetType(XmlWriter))
        sig(1) = GetType(Boolean)
        args(0) = xWriter
        ' Reflection does not supply optional arguments, so bQuestionList is always sent
        ' explicitly.
        args(1) = bQuestionList
        m_privateObject.Invoke("Save", sig, args)
        ' Copies back whatever writer the target left in the ByRef slot.
        xWriter = CType(args(0),XmlWriter)
    End Sub
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LoadKeywords@1")>  _
    Public Sub LoadKeywords(ByVal srData As XmlReader)
        Dim sig As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        sig(0) = GetType(XmlReader)
        args(0) = srData
        m_privateObject.Invoke("LoadKeywords", sig, args)
    End Sub
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Load@1")>  _
    Public Overrides Sub Load(ByVal srData As XmlReader)
        Dim sig As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        sig(0) = GetType(XmlReader)
        args(0) = srData
        m_privateObject.Invoke("Load", sig, args)
    End Sub
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TPQuestionType")>  _
    Public Overrides ReadOnly Property TPQuestionType() As TTQuestionType
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_TPQuestionType@0")>  _
        Get
            Dim sig As Type() = New Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_TPQuestionType", sig, args),TTQuestionType)
        End Get
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BaseQuestionType")>  _
    Public Overrides ReadOnly Property BaseQuestionType() As TTQuestionType
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_BaseQuestionType@0")>  _
        Get
            Dim sig As Type() = New Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_BaseQuestionType", sig, args),TTQuestionType)
        End Get
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetResults@0")>  _
    Public Overrides Function GetResults() As TTResults
        Dim sig As Type() = New Type(-1) {}
        Dim args As Object() = New Object(-1) {}
        Return CType(m_privateObject.Invoke("GetResults", sig, args),TTResults)
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetResults@1")>  _
    Public Overrides Function GetResults(ByVal oList As ICollection(Of TTParticipant)) As TTResults
        Dim sig As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        sig(0) = GetType(ICollection(Of TTParticipant))
        args(0) = oList
        Return CType(m_privateObject.Invoke("GetResults", sig, args),TTResults)
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("InternalScore@1")>  _
    Public Overrides Function InternalScore(ByVal response As TTResponse) As Double
        Dim sig As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        sig(0) = GetType(TTResponse)
        args(0) = response
        Return CType(m_privateObject.Invoke("InternalScore", sig, args),Double)
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Keywords")>  _
    Public ReadOnly Property Keywords() As IEnumerable(Of String)
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Keywords@0")>  _
        Get
            Dim sig As Type() = New Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_Keywords", sig, args),IEnumerable(Of String))
        End Get
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Keywords")>  _
    Public ReadOnly Property Keywords(ByVal keywordsIndex As Integer) As String
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Keywords@1")>  _
        Get
            Dim sig As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            ' sig holds Integer, so Invoke resolves the get_Keywords overload that takes
            ' keywordsIndex, recorded as @1 in the attribute.
            sig(0) = GetType(Integer)
            args(0) = keywordsIndex
            Return CType(m_privateObject.Invoke("get_Keywords", sig, args),String)
        End Get
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("KeywordCount")>  _
    Public ReadOnly Property KeywordCount() As Integer
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_KeywordCount@0")>  _
        Get
            Dim sig As Type() = New Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_KeywordCount", sig, args),Integer)
        End Get
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddKeyword@1")>  _
    Public Sub AddKeyword(ByVal sKeyword As String)
        Dim sig As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        sig(0) = GetType(String)
        args(0) = sKeyword
        m_privateObject.Invoke("AddKeyword", sig, args)
    End Sub
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RemoveKeyword@1")>  _
    Public Sub RemoveKeyword(ByVal keywordsIndex As Integer)
        Dim sig As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        sig(0) = GetType(Integer)
        args(0) = keywordsIndex
        m_privateObject.Invoke("RemoveKeyword", sig, args)
    End Sub
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ClearKeywords@0")>  _
    Public Sub ClearKeywords()
        ' ClearKeywords takes no parameters, so both arrays are empty.
        Dim sig As Type() = New Type(-1) {}
        Dim args As Object() = New Object(-1) {}
        m_privateObject.Invoke("ClearKeywords", sig, args)
    End Sub
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SetKeywords@1")>  _
    Public Sub SetKeywords(ByVal saKeywords As String())
        Dim sig As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        sig(0) = GetType(String())
        args(0) = saKeywords
        m_privateObject.Invoke("SetKeywords", sig, args)
    End Sub
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetMatchCount@1")>  _
    Public Function GetMatchCount(ByVal results As TTResults) As Integer
        Dim sig As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        sig(0) = GetType(TTResults)
        args(0) = results
        Return CType(m_privateObject.Invoke("GetMatchCount", sig, args),Integer)
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsCaseSensitive")>  _
    Public Property IsCaseSensitive() As Boolean
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsCaseSensitive@0")>  _
        Get
            Dim sig As Type() = New Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_IsCaseSensitive", sig, args),Boolean)
        End Get
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_IsCaseSensitive@1")>  _
        Set
            Dim sig As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            sig(0) = GetType(Boolean)
            args(0) = value
            m_privateObject.Invoke("set_IsCaseSensitive", sig, args)
        End Set
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsWordCloud")>  _
    Public Property IsWordCloud() As Boolean
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsWordCloud@0")>  _
        Get
            Dim sig As Type() = New Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_IsWordCloud", sig, args),Boolean)
        End Get
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_IsWordCloud@1")>  _
        Set
            Dim sig As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            sig(0) = GetType(Boolean)
            args(0) = value
            m_privateObject.Invoke("set_IsWordCloud", sig, args)
        End Set
    End Property
    
    ''' <summary>
    ''' Reads the raw field, so the getter hands back the target's own List object. Changes made to
    ''' it bypass AddKeyword, RemoveKeyword and SetKeywords.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_keywords")>  _
    Public Property _keywords() As List(Of String)
        Get
            Dim var As Object = m_privateObject.GetField("_keywords")
            Dim cast As Type = GetType(List(Of String))
            If cast.IsSubclassOf(GetType(BaseShadow)) Then
                Dim cast_params As Reflection.MethodInfo = cast.GetMethod("AttachShadow")
                Dim args As Object() = New Object(0) {}
                args(0) = var
                var = cast_params.Invoke(Nothing, args)
            End If
            Return CType(var,List(Of String))
        End Get
        Set
            ' Replaces the whole list object on the target without calling SetKeywords or
            ' ClearKeywords.
            m_privateObject.SetField("_keywords", value)
        End Set
    End Property
    
End Class
