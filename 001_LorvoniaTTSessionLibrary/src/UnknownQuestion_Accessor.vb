
''' <summary>
''' Each member here forwards by name to a private member of
''' Lorvonia.TTSessionLibrary.UnknownQuestion, through the PrivateObject given at construction.
''' </summary>
<Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.UnknownQuestion")>  _
Public Class UnknownQuestion_Accessor
    Inherits TTQuestion_Accessor
    
    ''' <summary>
    ''' Holds the PrivateType for UnknownQuestion. ShadowedType and AttachShadow in this class read
    ''' it by name, in this class's scope.
    ''' </summary>
    Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
    
    Shared Sub New()
        ' The type is resolved by name from the same assembly as TTTeam's, when this class is
        ' first used.
        m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.UnknownQuestion")
    End Sub
    
    Public Sub New(ByVal o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
        ' The PrivateObject goes to TTQuestion_Accessor's constructor. The overriding members
        ' below call through m_privateObject, so it must wrap an UnknownQuestion.
        MyBase.New(o)
    End Sub
    
    Public Shared ReadOnly Property ShadowedType() As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    Public Shared Function AttachShadow(ByVal o As Object) As UnknownQuestion_Accessor
        ' Wrapping with UnknownQuestion's PrivateType makes member lookups resolve against that
        ' type, even when the caller holds o as a TTQuestion.
        Return New UnknownQuestion_Accessor(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TPQuestionType")>  _
    Public Overrides ReadOnly Property TPQuestionType() As TTQuestionType
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_TPQuestionType@0")>  _
        Get
            Dim o() As System.Type = New System.Type(-1) {}
            Dim x() As Object = New Object(-1) {}
            ' As an override of the base accessor's property, a call made through a
            ' TTQuestion_Accessor reference lands here and invokes get_TPQuestionType on the
            ' wrapped object.
            Return CType(Me.m_privateObject.Invoke("get_TPQuestionType", CType(o,System.Type()), x),TTQuestionType)
        End Get
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BaseQuestionType")>  _
    Public Overrides ReadOnly Property BaseQuestionType() As TTQuestionType
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_BaseQuestionType@0")>  _
        Get
            Dim o() As System.Type = New System.Type(-1) {}
            Dim x() As Object = New Object(-1) {}
            Return CType(Me.m_privateObject.Invoke("get_BaseQuestionType", CType(o,System.Type()), x),TTQuestionType)
        End Get
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetResults@1")>  _
    Public Overrides Function GetResults(ByVal oList As System.Collections.Generic.ICollection(Of TTParticipant)) As TTResults
        Dim o() As System.Type = New System.Type(0) {}
        Dim x() As Object = New Object(0) {}
        ' The ICollection(Of TTParticipant) entry separates this overload from the parameterless
        ' GetResults below.
        o(0) = GetType(System.Collections.Generic.ICollection(Of TTParticipant))
        x(0) = CType(oList,System.Collections.Generic.ICollection(Of TTParticipant))
        Return CType(Me.m_privateObject.Invoke("GetResults", CType(o,System.Type()), x),TTResults)
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetResults@0")>  _
    Public Overrides Function GetResults() As TTResults
        Dim o() As System.Type = New System.Type(-1) {}
        Dim x() As Object = New Object(-1) {}
        Return CType(Me.m_privateObject.Invoke("GetResults", CType(o,System.Type()), x),TTResults)
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("InternalScore@1")>  _
    Public Overrides Function InternalScore(ByVal response As TTResponse) As Double
        Dim o() As System.Type = New System.Type(0) {}
        Dim x() As Object = New Object(0) {}
        o(0) = GetType(TTResponse)
        x(0) = CType(response,TTResponse)
        Return CType(Me.m_privateObject.Invoke("InternalScore", CType(o,System.Type()), x),Double)
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Load@1")>  _
    Public Overrides Sub Load(ByVal srData As System.Xml.XmlReader)
        Dim o() As System.Type = New System.Type(0) {}
        Dim x() As Object = New Object(0) {}
        o(0) = GetType(System.Xml.XmlReader)
        x(0) = CType(srData,System.Xml.XmlReader)
        ' Load is a Sub, so the return value of Invoke is not used.
        Me.m_privateObject.Invoke("Load", CType(o,System.Type()), x)
    End Sub
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@2")>  _
    Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter, Optional ByVal bQuestionList As Boolean = False)
        Dim o() As System.Type = New System.Type(1) {}
        Dim x() As Object = New Object(1) {}
        ' Save takes xWriter ByRef, so the signature needs the by-reference form of XmlWriter. A
        ' plain XmlWriter type would not match the target's parameter.
        o(0) = MakeByRefType(GetType(System.Xml.XmlWriter))
        o(1) = GetType(Boolean)
        x(0) = CType(xWriter,System.Xml.XmlWriter)
        x(1) = CType(bQuestionList,Boolean)
        Me.m_privateObject.Invoke("Save", CType(o,System.Type()), x)
        ' Reflection writes a ByRef argument back into the argument array, so copying x(0) out
        ' returns any writer the target assigned to the caller's variable.
        xWriter = CType(x(0),System.Xml.XmlWriter)
    End Sub
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddResponse@3")>  _
    Public Overrides Function AddResponse(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As DateTime) As TTResponse
        Dim o() As System.Type = New System.Type(2) {}
        Dim x() As Object = New Object(2) {}
        o(0) = GetType(String)
        o(1) = GetType(String)
        o(2) = GetType(DateTime)
        x(0) = CType(deviceID,String)
        x(1) = CType(response,String)
        ' The three arguments must stay in the order deviceID, response, timeStamp to match the
        ' target's signature. The DateTime is boxed into x.
        x(2) = CType(timeStamp,DateTime)
        Return CType(Me.m_privateObject.Invoke("AddResponse", CType(o,System.Type()), x),TTResponse)
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_nodeName")>  _
    Public Property _nodeName() As String
        Get
            ' The field is read and written by name, with no getter or setter of UnknownQuestion
            ' involved.
            Return CType(Me.m_privateObject.GetField("_nodeName"),String)
        End Get
        Set
            Me.m_privateObject.SetField("_nodeName", value)
        End Set
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("UNKNOWN")>  _
    Public Shared ReadOnly Property UNKNOWN() As String
        Get
            ' UNKNOWN is a shared field, so it is read through the PrivateType without an
            ' instance, and it can be read before any accessor object exists.
            Return CType(m_privateType.GetStaticField("UNKNOWN"),String)
        End Get
    End Property
End Class
