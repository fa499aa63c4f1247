' Exposes the members of the enum Lorvonia.TTSessionLibrary.TTQuestionType to tests through
' PrivateType and PrivateObject. The shared PrivateType is bound once. Each static property reads
' one named enum member with GetStaticField and casts it to TTQuestionType, and value__ reaches
' the integer storage field the runtime gives every enum value.
Imports Microsoft.VisualStudio.TestTools.UnitTesting

<Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTQuestionType")>  _
Public Class TTQuestionType_Accessor
    Inherits BaseShadow

    Protected Shared m_privateType As PrivateType
    
    Shared Sub New()
        ' Both names must resolve when the class is first used; a failure here surfaces as a
        ' TypeInitializationException.
        m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTQuestionType")
    End Sub
    
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub
    
    Public Sub New()
        ' Passing Nothing as the argument array asks PrivateObject to construct the referenced
        ' type with no arguments. This gives a new boxed value rather than wrapping an existing
        ' one.
        MyBase.New(New PrivateObject(m_privateType.ReferencedType, CType(Nothing,Object())))
    End Sub
    
    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    Public Shared Function AttachShadow(ByVal o As Object) As TTQuestionType_Accessor
        ' Wraps an existing boxed TTQuestionType value; fields are read from and written to that
        ' box.
        Return New TTQuestionType_Accessor(New PrivateObject(o, m_privateType))
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("value__")>  _
    Public Property value__() As Integer
        Get
            Return CType(m_privateObject.GetField("value__"),Integer)
        End Get
        Set
            m_privateObject.SetField("value__", value)
        End Set
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Unknown")>  _
    Public Shared ReadOnly Property Unknown() As TTQuestionType
        Get
            Return CType(m_privateType.GetStaticField("Unknown"),TTQuestionType)
        End Get
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SingleResponse")>  _
    Public Shared ReadOnly Property SingleResponse() As TTQuestionType
        Get
            Return CType(m_privateType.GetStaticField("SingleResponse"),TTQuestionType)
        End Get
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("MultiResponse")>  _
    Public Shared ReadOnly Property MultiResponse() As TTQuestionType
        Get
            Return CType(m_privateType.GetStaticField("MultiResponse"),TTQuestionType)
        End Get
    End Property
    
    ''' <summary>
    ''' The value comes straight from the enum definition, so tests can compare it with what
    ''' TPQuestionType or BaseQuestionType return on a question accessor.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("M2M")>  _
    Public Shared ReadOnly Property M2M() As TTQuestionType
        Get
            Return CType(m_privateType.GetStaticField("M2M"),TTQuestionType)
        End Get
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ShortAnswer")>  _
    Public Shared ReadOnly Property ShortAnswer() As TTQuestionType
        Get
            Return CType(m_privateType.GetStaticField("ShortAnswer"),TTQuestionType)
        End Get
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Essay")>  _
    Public Shared ReadOnly Property Essay() As TTQuestionType
        Get
            Return CType(m_privateType.GetStaticField("Essay"),TTQuestionType)
        End Get
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Matching")>  _
    Public Shared ReadOnly Property Matching() As TTQuestionType
        Get
            Return CType(m_privateType.GetStaticField("Matching"),TTQuestionType)
        End Get
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Numeric")>  _
    Public Shared ReadOnly Property Numeric() As TTQuestionType
        Get
            Return CType(m_privateType.GetStaticField("Numeric"),TTQuestionType)
        End Get
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("PriorityRanking")>  _
    Public Shared ReadOnly Property PriorityRanking() As TTQuestionType
        Get
            Return CType(m_privateType.GetStaticField("PriorityRanking"),TTQuestionType)
        End Get
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("HotSpot")>  _
    Public Shared ReadOnly Property HotSpot() As TTQuestionType
        Get
            Return CType(m_privateType.GetStaticField("HotSpot"),TTQuestionType)
        End Get
    End Property
    
    ''' <summary>
    ''' M2MLegacy is read by its own name, separately from M2M; this accessor does not relate the
    ''' two.
    ''' </summary>
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("M2MLegacy")>  _
    Public Shared ReadOnly Property M2MLegacy() As TTQuestionType
        Get
            Return CType(m_privateType.GetStaticField("M2MLegacy"),TTQuestionType)
        End Get
    End Property
    
End Class
