' Gives tests reflection-based access to the library's TTResponse type, covering its response
' text, answers, points, removal and comparison, plus the raw fields behind them. Property and
' method wrappers invoke the target's own members, so its logic runs. Field wrappers such as
' _points, myResponse and _rawResponse read or write storage directly and skip that logic.
' Response, ReportResponse and StoredResponse are Overridable, so HotSpotResponse_Accessor can
' supply its own versions while sharing the rest of this class. The accessor also implements
' IComparable(Of TTResponse) by forwarding to the target's CompareTo.
Imports Microsoft.VisualStudio.TestTools.UnitTesting

<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTResponse")>  _
Public Class TTResponse_Accessor
    Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
    Implements System.IComparable(Of TTResponse)
    
    ''' <summary>
    ''' HotSpotResponse_Accessor declares its own Shadows copy of this field. Static lookups made
    ''' inside this class always use TTResponse.
    ''' </summary>
    Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
    
    Shared Sub New()
        m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTResponse")
    End Sub
    
    Public Sub New(ByVal o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
        MyBase.New(o)
    End Sub
    
    Public Shared ReadOnly Property ShadowedType() As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As TTResponse_Accessor
        ' Wraps the object as a TTResponse. A HotSpotResponse instance is accepted too, but
        ' lookups are limited to members visible on TTResponse.
        Return New TTResponse_Accessor(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Response")>  _
    Public Overridable Property Response() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Response@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            ' Calls the target's get_Response accessor method, so any processing inside it runs.
            ' The field myResponse gives the stored text without that processing.
            Return CType(Me.m_privateObject.Invoke("get_Response", paramTypes, args),String)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_Response@1")>  _
        Set
            Dim args(0) As Object
            Dim paramTypes(0) As System.Type
            paramTypes(0) = GetType(String)
            args(0) = value
            Me.m_privateObject.Invoke("set_Response", paramTypes, args)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ReportResponse")>  _
    Public Overridable ReadOnly Property ReportResponse() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ReportResponse@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            ' This property and StoredResponse have no setters and take their values from the
            ' target's own getters.
            Return CType(Me.m_privateObject.Invoke("get_ReportResponse", paramTypes, args),String)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("StoredResponse")>  _
    Public Overridable ReadOnly Property StoredResponse() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_StoredResponse@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            Return CType(Me.m_privateObject.Invoke("get_StoredResponse", paramTypes, args),String)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Answers")>  _
    Public Default ReadOnly Property Answers(ByVal adjustBulletsForVersion As Boolean, Optional ByVal htmlFormatted As Boolean = false, Optional ByVal bulletsOnly As Boolean = false, Optional ByVal includeBullets As Boolean = false) As String()
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Answers@4")>  _
        Get
            ' Every argument is always sent, so the optional values fill in any that the caller
            ' leaves out. For example, accessor(True) sends True, False, False, False, which
            ' matches the target's four-Boolean get_Answers.
            Dim args(3) As Object
            Dim paramTypes(3) As System.Type
            paramTypes(0) = GetType(Boolean)
            paramTypes(1) = GetType(Boolean)
            paramTypes(2) = GetType(Boolean)
            paramTypes(3) = GetType(Boolean)
            args(0) = adjustBulletsForVersion
            args(1) = htmlFormatted
            args(2) = bulletsOnly
            args(3) = includeBullets
            Return CType(Me.m_privateObject.Invoke("get_Answers", paramTypes, args),String())
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("MultiChoiceAnswers")>  _
    Public ReadOnly Property MultiChoiceAnswers() As Global.System.Collections.Generic.List(Of TTAnswer)
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_MultiChoiceAnswers@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            ' Returns the list produced by the target's getter, cast to List(Of TTAnswer). A
            ' Nothing result passes through as Nothing.
            Return CType(Me.m_privateObject.Invoke("get_MultiChoiceAnswers", paramTypes, args),System.Collections.Generic.List(Of TTAnswer))
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RawResponse")>  _
    Public ReadOnly Property RawResponse() As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_RawResponse@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            ' The target's getter provides this value, while _rawResponse below reads or writes
            ' the field directly.
            Return CType(Me.m_privateObject.Invoke("get_RawResponse", paramTypes, args),String)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Points")>  _
    Public ReadOnly Property Points() As Double
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Points@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            ' Reads through the target's getter. Compare it with _points, which shows the stored
            ' field value.
            Return CType(Me.m_privateObject.Invoke("get_Points", paramTypes, args),Double)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SetPoints@1")>  _
    Public Sub SetPoints(ByVal dPts As Double)
        Dim args(0) As Object
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(Double)
        args(0) = dPts
        ' Sets points through the target's own method, so any bookkeeping it performs runs.
        ' Setting _points directly does not run it.
        Me.m_privateObject.Invoke("SetPoints", paramTypes, args)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("UnsetPoints@1")>  _
    Public Sub UnsetPoints(ByVal dPts As Double)
        Dim args(0) As Object
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(Double)
        args(0) = dPts
        ' Takes a Double argument, exactly as SetPoints does. The two are separate methods on the
        ' target, and each is called by its own name.
        Me.m_privateObject.Invoke("UnsetPoints", paramTypes, args)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Remove@0")>  _
    Public Sub Remove()
        Dim args(-1) As Object
        Dim paramTypes(-1) As System.Type
        ' This method and RemoveWithHistory both take no arguments, so the empty arrays select
        ' their parameterless forms.
        Me.m_privateObject.Invoke("Remove", paramTypes, args)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RemoveWithHistory@0")>  _
    Public Sub RemoveWithHistory()
        Dim args(-1) As Object
        Dim paramTypes(-1) As System.Type
        Me.m_privateObject.Invoke("RemoveWithHistory", paramTypes, args)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("VotingWeight")>  _
    Public ReadOnly Property VotingWeight() As Double
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_VotingWeight@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            Return CType(Me.m_privateObject.Invoke("get_VotingWeight", paramTypes, args),Double)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CompareTo@1")>  _
    Public Function CompareTo(ByVal other As TTResponse) As Integer Implements Global.System.IComparable(Of TTResponse).CompareTo
        Dim args(0) As Object
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(TTResponse)
        args(0) = other
        ' The argument is a real TTResponse, not an accessor, so an accessor being compared must
        ' first be unwrapped to its target. The target's result is returned unchanged.
        Return CType(Me.m_privateObject.Invoke("CompareTo", paramTypes, args),Integer)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Invalid")>  _
    Public Property Invalid() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Invalid@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            ' Invalid goes through the target's get_ and set_ accessor methods, so both reading
            ' and writing run the target's code.
            Return CType(Me.m_privateObject.Invoke("get_Invalid", paramTypes, args),Boolean)
        End Get
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("set_Invalid@1")>  _
        Set
            Dim args(0) As Object
            Dim paramTypes(0) As System.Type
            paramTypes(0) = GetType(Boolean)
            args(0) = value
            Me.m_privateObject.Invoke("set_Invalid", paramTypes, args)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("State")>  _
    Public Shadows Property State() As TTValueType
        Get
            ' Writes the State field directly. Nothing else on the target is updated to match it.
            Return CType(Me.m_privateObject.GetField("State"),TTValueType)
        End Get
        Set
            Me.m_privateObject.SetField("State", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Time")>  _
    Public Shadows Property Time() As Date
        Get
            ' Date is a structure, so the returned value is a copy, and only the setter changes
            ' the target's Time.
            Return CType(Me.m_privateObject.GetField("Time"),Date)
        End Get
        Set
            Me.m_privateObject.SetField("Time", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("myResponse")>  _
    Public Shadows Property myResponse() As String
        Get
            Return CType(Me.m_privateObject.GetField("myResponse"),String)
        End Get
        Set
            Me.m_privateObject.SetField("myResponse", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_rawResponse")>  _
    Public Shadows Property _rawResponse() As String
        Get
            Return CType(Me.m_privateObject.GetField("_rawResponse"),String)
        End Get
        Set
            Me.m_privateObject.SetField("_rawResponse", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GoodMatches")>  _
    Public Shadows Property GoodMatches() As Integer
        Get
            Return CType(Me.m_privateObject.GetField("GoodMatches"),Integer)
        End Get
        Set
            Me.m_privateObject.SetField("GoodMatches", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AlreadyScored")>  _
    Public Shadows Property AlreadyScored() As Boolean
        Get
            ' A raw Boolean field. Setting it changes only this flag, without running any scoring
            ' code.
            Return CType(Me.m_privateObject.GetField("AlreadyScored"),Boolean)
        End Get
        Set
            Me.m_privateObject.SetField("AlreadyScored", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Responder")>  _
    Public Shadows Property Responder() As TTResponder
        Get
            ' Returns the real TTResponder. Question below likewise returns the real TTQuestion.
            Return CType(Me.m_privateObject.GetField("Responder"),TTResponder)
        End Get
        Set
            Me.m_privateObject.SetField("Responder", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Question")>  _
    Public Shadows Property Question() As TTQuestion
        Get
            Return CType(Me.m_privateObject.GetField("Question"),TTQuestion)
        End Get
        Set
            Me.m_privateObject.SetField("Question", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_points")>  _
    Public Shadows Property _points() As Double
        Get
            Return CType(Me.m_privateObject.GetField("_points"),Double)
        End Get
        Set
            ' Writing here bypasses SetPoints and UnsetPoints, so the stored value can differ from
            ' what those methods would produce.
            Me.m_privateObject.SetField("_points", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_manualPoints")>  _
    Public Shadows Property _manualPoints() As Boolean
        Get
            Return CType(Me.m_privateObject.GetField("_manualPoints"),Boolean)
        End Get
        Set
            ' A raw flag that sits next to _points. Setting it changes only the flag.
            Me.m_privateObject.SetField("_manualPoints", value)
        End Set
    End Property
End Class
