' Gives unit tests reflective access to Lorvonia.TTSessionLibrary.NumericResponseQuestion,
' including its private backing fields. It does this by forwarding member calls to a PrivateObject
' wrapped around a live instance of that type. A shared PrivateType is resolved once from the
' assembly display name, and AttachShadow or the constructor pairs a target object with it. Each
' shadowed member packs the parameter types into a Type array and the values into an Object array,
' calls Invoke with the real member name, and converts the boxed result back. The underscore
' properties read or write fields directly, so they skip whatever the target's own getters and
' setters do.
Imports System.Xml
Imports Microsoft.VisualStudio.TestTools.UnitTesting

<Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.NumericResponseQuestion")>  _
Public Class NumericResponseQuestion_Accessor
    Inherits TTQuestion_Accessor

    ''' <summary>
    ''' Shared by every instance of this accessor. The static constructor sets it once, and
    ''' AttachShadow uses it to bind target objects to NumericResponseQuestion.
    ''' </summary>
    Protected Shared m_privateType As PrivateType
    
    Shared Sub New()
        ' The assembly display name and the full type name must both resolve when this class is
        ' first used. If either fails, the exception escapes the shared constructor, and the
        ' runtime reports a TypeInitializationException on every later use of the class.
        m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.NumericResponseQuestion")
    End Sub
    
    ''' <summary>
    ''' This is the only constructor; there is no parameterless one. A NumericResponseQuestion must
    ''' already exist and be wrapped, either here or through AttachShadow.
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
    ''' o must be a NumericResponseQuestion, because the PrivateObject is tied to m_privateType. The
    ''' accessor works on that same object, so state changed through it is seen by code holding o.
    ''' </summary>
    Public Shared Function AttachShadow(ByVal o As Object) As NumericResponseQuestion_Accessor
        Return New NumericResponseQuestion_Accessor(New PrivateObject(o, m_privateType))
    End Function
    
    ''' <summary>
    ''' In these attributes the number after @ is the parameter count. For example,
    ''' get_AcceptableValue@0 takes nothing and set_AcceptableValue@1 takes the one value.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AcceptableValue")>  _
    Public Property AcceptableValue() As Double
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_AcceptableValue@0")>  _
        Get
            ' New Type(-1) {} is the VB form of a zero-length array: an upper bound of -1 gives 0
            ' slots. The empty sig tells Invoke to match the getter that takes no parameters.
            Dim sig As Type() = New Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_AcceptableValue", sig, args),Double)
        End Get
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_AcceptableValue@1")>  _
        Set
            ' New Type(0) {} has upper bound 0, so it holds one slot, for the setter's single
            ' Double. sig and args must line up position by position for Invoke to find
            ' set_AcceptableValue.
            Dim sig As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            sig(0) = GetType(Double)
            args(0) = value
            m_privateObject.Invoke("set_AcceptableValue", sig, args)
        End Set
    End Property
    
    ''' <summary>
    ''' Same forwarding as AcceptableValue. Going through set_MinimumValue runs whatever the
    ''' target's setter does, unlike writing _minimumValue further down.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("MinimumValue")>  _
    Public Property MinimumValue() As Double
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_MinimumValue@0")>  _
        Get
            Dim sig As Type() = New Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_MinimumValue", sig, args),Double)
        End Get
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_MinimumValue@1")>  _
        Set
            Dim sig As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            sig(0) = GetType(Double)
            args(0) = value
            m_privateObject.Invoke("set_MinimumValue", sig, args)
        End Set
    End Property
    
    ''' <summary>
    ''' MaximumValue follows the same get@0/set@1 pattern; only the member name changes.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("MaximumValue")>  _
    Public Property MaximumValue() As Double
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_MaximumValue@0")>  _
        Get
            Dim sig As Type() = New Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_MaximumValue", sig, args),Double)
        End Get
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_MaximumValue@1")>  _
        Set
            Dim sig As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            sig(0) = GetType(Double)
            args(0) = value
            m_privateObject.Invoke("set_MaximumValue", sig, args)
        End Set
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("NumericValueType")>  _
    Public Property NumericValueType() As NumericResponseValueType
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_NumericValueType@0")>  _
        Get
            Dim sig As Type() = New Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_NumericValueType", sig, args),NumericResponseValueType)
        End Get
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_NumericValueType@1")>  _
        Set
            Dim sig As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            ' sig(0) must be the enum type itself, not Integer, so that reflection matches the
            ' parameter of set_NumericValueType.
            sig(0) = GetType(NumericResponseValueType)
            args(0) = value
            m_privateObject.Invoke("set_NumericValueType", sig, args)
        End Set
    End Property
    
    ''' <summary>
    ''' This overrides the base accessor's property, so code holding a TTQuestion_Accessor reference
    ''' reaches this forwarder. Invoke then runs get_MaxPoints on the wrapped
    ''' NumericResponseQuestion.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("MaxPoints")>  _
    Public Overrides ReadOnly Property MaxPoints() As Double
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_MaxPoints@0")>  _
        Get
            Dim sig As Type() = New Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_MaxPoints", sig, args),Double)
        End Get
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsGraded")>  _
    Public Overrides ReadOnly Property IsGraded() As Boolean
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsGraded@0")>  _
        Get
            Dim sig As Type() = New Type(-1) {}
            Dim args As Object() = New Object(-1) {}
            Return CType(m_privateObject.Invoke("get_IsGraded", sig, args),Boolean)
        End Get
    End Property
    
    ''' <summary>
    ''' TPQuestionType and BaseQuestionType are separate getters on the target. Each value is
    ''' returned unchanged, so tests can compare it with the TTQuestionType members.
    ''' </summary>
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
    
    ''' <summary>
    ''' With three parameters, both arrays are sized (2): upper bound 2 gives slots 0, 1 and 2 for
    ''' deviceID, response and timeStamp, matching AddResponse@3.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddResponse@3")>  _
    Public Overrides Function AddResponse(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As DateTime) As TTResponse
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
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetNewResponseObject@0")>  _
    Public Overrides Function GetNewResponseObject() As TTResponse
        Dim sig As Type() = New Type(-1) {}
        Dim args As Object() = New Object(-1) {}
        Return CType(m_privateObject.Invoke("GetNewResponseObject", sig, args),TTResponse)
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Load@1")>  _
    Public Overrides Sub Load(ByVal srData As XmlReader)
        Dim sig As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        sig(0) = GetType(XmlReader)
        args(0) = srData
        m_privateObject.Invoke("Load", sig, args)
    End Sub
    
    ''' <summary>
    ''' xWriter is ByRef, so sig(0) uses the by-reference form of XmlWriter. A plain
    ''' GetType(XmlWriter) would not match the target's Save signature.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@2")>  _
    Public Overrides Sub Save(ByRef xWriter As XmlWriter, <System.Runtime.InteropServices.Optional()> Optional ByVal bQuestionList As Boolean = false)
        Dim sig As Type() = New Type(1) {}
        Dim args As Object() = New Object(1) {}
        sig(0) = BaseShadow.MakeByRefType(GetType(XmlWriter))
        sig(1) = GetType(Boolean)
        args(0) = xWriter
        ' Reflection does not fill in optional parameters here, so bQuestionList is always passed
        ' explicitly, as False when the caller omits it.
        args(1) = bQuestionList
        m_privateObject.Invoke("Save", sig, args)
        ' After the call, reflection leaves any reassigned ByRef value in args(0). Copying it into
        ' xWriter gives the caller the writer the target left there.
        xWriter = CType(args(0),XmlWriter)
    End Sub
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SetAnswers@1")>  _
    Public Sub SetAnswers(ByVal saAnswers As String())
        Dim sig As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        sig(0) = GetType(String())
        args(0) = saAnswers
        m_privateObject.Invoke("SetAnswers", sig, args)
    End Sub
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("InternalScore@1")>  _
    Public Overrides Function InternalScore(ByVal response As TTResponse) As Double
        Dim sig As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        sig(0) = GetType(TTResponse)
        args(0) = response
        Return CType(m_privateObject.Invoke("InternalScore", sig, args),Double)
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetKeywordValue@1")>  _
    Public Function GetKeywordValue(ByVal response As TTResponse) As Double
        Dim sig As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        sig(0) = GetType(TTResponse)
        args(0) = response
        Return CType(m_privateObject.Invoke("GetKeywordValue", sig, args),Double)
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetResults@1")>  _
    Public Overrides Function GetResults(ByVal oList As ICollection(Of TTParticipant)) As TTResults
        Dim sig As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        sig(0) = GetType(ICollection(Of TTParticipant))
        args(0) = oList
        Return CType(m_privateObject.Invoke("GetResults", sig, args),TTResults)
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetResults@0")>  _
    Public Overrides Function GetResults() As TTResults
        Dim sig As Type() = New Type(-1) {}
        Dim args As Object() = New Object(-1) {}
        Return CType(m_privateObject.Invoke("GetResults", sig, args),TTResults)
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetMatchCount@1")>  _
    Public Function GetMatchCount(ByVal results As TTResults) As Integer
        Dim sig As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        sig(0) = GetType(TTResults)
        args(0) = results
        Return CType(m_privateObject.Invoke("GetMatchCount", sig, args),Integer)
    End Function
    
    ''' <summary>
    ''' Reads and writes the private field with GetField and SetField, so a test can plant a value
    ''' without running set_AcceptableValue.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_acceptableValue")>  _
    Public Property _acceptableValue() As Double
        Get
            Return CType(m_privateObject.GetField("_acceptableValue"),Double)
        End Get
        Set
            m_privateObject.SetField("_acceptableValue", value)
        End Set
    End Property
    
    ''' <summary>
    ''' No setter sits in between, so nothing here stops a test from leaving _minimumValue above
    ''' _maximumValue, for example 10 against 5.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_minimumValue")>  _
    Public Property _minimumValue() As Double
        Get
            Return CType(m_privateObject.GetField("_minimumValue"),Double)
        End Get
        Set
            m_privateObject.SetField("_minimumValue", value)
        End Set
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_maximumValue")>  _
    Public Property _maximumValue() As Double
        Get
            Return CType(m_privateObject.GetField("_maximumValue"),Double)
        End Get
        Set
            m_privateObject.SetField("_maximumValue", value)
        End Set
    End Property
    
    ''' <summary>
    ''' SetField stores the boxed NumericResponseValueType straight into the field and bypasses
    ''' set_NumericValueType.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_numericValueType")>  _
    Public Property _numericValueType() As NumericResponseValueType
        Get
            Return CType(m_privateObject.GetField("_numericValueType"),NumericResponseValueType)
        End Get
        Set
            m_privateObject.SetField("_numericValueType", value)
        End Set
    End Property
    
End Class
