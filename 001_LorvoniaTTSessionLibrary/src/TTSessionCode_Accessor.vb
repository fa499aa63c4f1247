' Exposes the library's TTSessionCode values to test code by reflection. Each shared property
' reads one named member of the enumeration from a PrivateType resolved once in the static
' constructor, then converts it with CType to TTSessionCode. An instance wraps a single value
' through a PrivateObject, either attached to an existing value or newly created. Through value__,
' the number stored in that value can be read or written directly.
Option Strict Off
Option Explicit On

<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTSessionCode")>  _
Public Class TTSessionCode_Accessor
    Inherits Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
    
    ''' <summary>
    ''' This is the enumeration's PrivateType. GetStaticField on it needs no instance, which is how
    ''' every shared property below gets its value.
    ''' </summary>
    Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
    
    Shared Sub New()
        m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTSessionCode")
    End Sub
    
    Public Sub New(ByVal o As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
        MyBase.New(o)
    End Sub
    
    Public Sub New()
        ' The null argument array requests parameterless construction of the referenced type,
        ' which gives a fresh value to wrap when no existing code is supplied.
        MyBase.New(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(m_privateType.ReferencedType, CType(Nothing, Object())))
    End Sub
    
    Public Shared Shadows ReadOnly Property ShadowedType() As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    ''' <summary>
    ''' An enumeration is a value type, so the PrivateObject holds a boxed value. Writing value__
    ''' changes that box and not any enum-typed variable the value came from.
    ''' </summary>
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As TTSessionCode_Accessor
        Return New TTSessionCode_Accessor(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("value__")>  _
    Public Property value__() As Integer
        Get
            ' value__ is the instance field in which .NET stores an enumeration's underlying
            ' number. This property reads and writes the code's numeric value directly.
            Return CType(m_privateObject.GetField("value__"),Integer)
        End Get
        Set
            m_privateObject.SetField("value__", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Success")>  _
    Public Shared ReadOnly Property Success() As TTSessionCode
        Get
            ' GetStaticField reads the member by its field name, and CType converts the boxed
            ' result. A misspelled or missing name fails only at run time, not at compile time.
            Return CType(m_privateType.GetStaticField("Success"),TTSessionCode)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Unknown")>  _
    Public Shared ReadOnly Property Unknown() As TTSessionCode
        Get
            ' Every shared property below follows this pattern and differs only in the field name
            ' passed to GetStaticField.
            Return CType(m_privateType.GetStaticField("Unknown"),TTSessionCode)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LoadingSessionFile")>  _
    Public Shared ReadOnly Property LoadingSessionFile() As TTSessionCode
        Get
            Return CType(m_privateType.GetStaticField("LoadingSessionFile"),TTSessionCode)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LoadingParticipantList")>  _
    Public Shared ReadOnly Property LoadingParticipantList() As TTSessionCode
        Get
            Return CType(m_privateType.GetStaticField("LoadingParticipantList"),TTSessionCode)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LoadingQuestions")>  _
    Public Shared ReadOnly Property LoadingQuestions() As TTSessionCode
        Get
            Return CType(m_privateType.GetStaticField("LoadingQuestions"),TTSessionCode)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("OnQuestion")>  _
    Public Shared ReadOnly Property OnQuestion() As TTSessionCode
        Get
            Return CType(m_privateType.GetStaticField("OnQuestion"),TTSessionCode)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("OnParticipant")>  _
    Public Shared ReadOnly Property OnParticipant() As TTSessionCode
        Get
            Return CType(m_privateType.GetStaticField("OnParticipant"),TTSessionCode)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Scoring")>  _
    Public Shared ReadOnly Property Scoring() As TTSessionCode
        Get
            Return CType(m_privateType.GetStaticField("Scoring"),TTSessionCode)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CalculatingResults")>  _
    Public Shared ReadOnly Property CalculatingResults() As TTSessionCode
        Get
            Return CType(m_privateType.GetStaticField("CalculatingResults"),TTSessionCode)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LoadingResponses")>  _
    Public Shared ReadOnly Property LoadingResponses() As TTSessionCode
        Get
            Return CType(m_privateType.GetStaticField("LoadingResponses"),TTSessionCode)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("NotSessionFile")>  _
    Public Shared ReadOnly Property NotSessionFile() As TTSessionCode
        Get
            ' The numeric values of these codes are not visible in this class. Tests should
            ' therefore compare against these properties rather than against literal numbers.
            Return CType(m_privateType.GetStaticField("NotSessionFile"),TTSessionCode)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("UnsupportedVersion")>  _
    Public Shared ReadOnly Property UnsupportedVersion() As TTSessionCode
        Get
            Return CType(m_privateType.GetStaticField("UnsupportedVersion"),TTSessionCode)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("UnknownQuestionType")>  _
    Public Shared ReadOnly Property UnknownQuestionType() As TTSessionCode
        Get
            Return CType(m_privateType.GetStaticField("UnknownQuestionType"),TTSessionCode)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("InvalidQuestionStructure")>  _
    Public Shared ReadOnly Property InvalidQuestionStructure() As TTSessionCode
        Get
            Return CType(m_privateType.GetStaticField("InvalidQuestionStructure"),TTSessionCode)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("UnknownXMLNode")>  _
    Public Shared ReadOnly Property UnknownXMLNode() As TTSessionCode
        Get
            Return CType(m_privateType.GetStaticField("UnknownXMLNode"),TTSessionCode)
        End Get
    End Property
End Class
