' Lets test code reach the private members of the library's QuestionTypeCounts type. That type
' holds SortedList tallies keyed by TTQuestionType: Integer counts for skipped and accepted, and
' String values for skipped numbers. AddSkipped and AddAccepted forward to the target's methods,
' and the All*, Skipped, Accepted and indexed SkippedNumbers properties forward to its getters.
' The underscore properties read and write the private fields directly. Everything routes through
' the PrivateObject given at construction, so all changes happen on the target, and writing a
' field here runs none of the target's methods.
Option Strict Off
Option Explicit On

'''<summary>
'''Proxy class for type QuestionTypeCounts
'''</summary>
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.QuestionTypeCounts")> _
Public Class QuestionTypeCounts_Accessor
    Inherits Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow

#Region "Fields"
    ''' <summary>
    ''' Set once by the shared constructor. AttachShadow and ShadowedType depend on it to bind to
    ''' the QuestionTypeCounts type.
    ''' </summary>
    Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Runs before any shared member or instance is used, so m_privateType is never read unset.
    ''' Both name strings must match the library's assembly and type for the lookup to work.
    ''' </summary>
    Shared Sub New()
        m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.QuestionTypeCounts")
    End Sub

    ''' <summary>
    ''' The PrivateObject must already wrap a QuestionTypeCounts instance. The base class keeps it
    ''' as m_privateObject, which every member below forwards through.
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
    ''' o is typed Object, so nothing at compile time ties it to QuestionTypeCounts. m_privateType
    ''' decides which type's members are looked up.
    ''' </summary>
    Public Shared Function AttachShadow(ByVal o As Object) As QuestionTypeCounts_Accessor
        Return New QuestionTypeCounts_Accessor(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
    End Function

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddSkipped@1")> _
    Public Sub AddSkipped(ByVal oType As TTQuestionType)
        Dim paramTypes(0) As System.Type
        Dim args(0) As Object
        ' GetType(TTQuestionType) selects the AddSkipped overload declared with that parameter
        ' type. args(0) carries the value unchanged.
        paramTypes(0) = GetType(TTQuestionType)
        args(0) = oType
        m_privateObject.Invoke("AddSkipped", paramTypes, args)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddAccepted@1")> _
    Public Sub AddAccepted(ByVal oType As TTQuestionType)
        Dim paramTypes(0) As System.Type
        Dim args(0) As Object
        ' AddAccepted matches the same way as AddSkipped, by name plus the single TTQuestionType
        ' parameter type.
        paramTypes(0) = GetType(TTQuestionType)
        args(0) = oType
        m_privateObject.Invoke("AddAccepted", paramTypes, args)
    End Sub

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AllAccepted")> _
    Public ReadOnly Property AllAccepted() As Integer
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_AllAccepted@0")> _
        Get
            ' Both getters here take no arguments, so zero-length arrays (upper bound -1) are
            ' passed. DirectCast then needs a boxed Integer back.
            Dim paramTypes(-1) As System.Type
            Dim args(-1) As Object
            Return DirectCast(m_privateObject.Invoke("get_AllAccepted", paramTypes, args), Integer)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AllSkipped")> _
    Public ReadOnly Property AllSkipped() As Integer
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_AllSkipped@0")> _
        Get
            Dim paramTypes(-1) As System.Type
            Dim args(-1) As Object
            Return DirectCast(m_privateObject.Invoke("get_AllSkipped", paramTypes, args), Integer)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SkippedNumbers")> _
    Default Public ReadOnly Property SkippedNumbers(ByVal oType As TTQuestionType) As String
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_SkippedNumbers@1")> _
        Get
            Dim paramTypes(0) As System.Type
            Dim args(0) As Object
            paramTypes(0) = GetType(TTQuestionType)
            args(0) = oType
            Return DirectCast(m_privateObject.Invoke("get_SkippedNumbers", paramTypes, args), String)
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Skipped")> _
    Public ReadOnly Property Skipped() As System.Collections.Generic.SortedList(Of TTQuestionType, Integer)
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Skipped@0")> _
        Get
            Dim paramTypes(-1) As System.Type
            Dim args(-1) As Object
            ' DirectCast accepts the exact SortedList(Of TTQuestionType, Integer) or a subclass of
            ' it. Any other returned type throws InvalidCastException.
            Return DirectCast(m_privateObject.Invoke("get_Skipped", paramTypes, args), System.Collections.Generic.SortedList(Of TTQuestionType, Integer))
        End Get
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Accepted")> _
    Public ReadOnly Property Accepted() As System.Collections.Generic.SortedList(Of TTQuestionType, Integer)
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Accepted@0")> _
        Get
            Dim paramTypes(-1) As System.Type
            Dim args(-1) As Object
            Return DirectCast(m_privateObject.Invoke("get_Accepted", paramTypes, args), System.Collections.Generic.SortedList(Of TTQuestionType, Integer))
        End Get
    End Property

#End Region

#Region "Fields"
    ''' <summary>
    ''' Reads the private field by name rather than through get_Skipped, so a test sees the field as
    ''' stored even if the getter shapes its result.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_skipped")> _
    Public Property _skipped() As System.Collections.Generic.SortedList(Of TTQuestionType, Integer)
        Get
            Dim fieldValue As Object = m_privateObject.GetField("_skipped")
            Dim fieldType As Global.System.Type = GetType(System.Collections.Generic.SortedList(Of TTQuestionType, Integer))
            If fieldType.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim privateMethodInfo As Global.System.Reflection.MethodInfo = fieldType.GetMethod("AttachShadow")
                Dim parameters(0) As Object
                parameters(0) = fieldValue
                fieldValue = privateMethodInfo.Invoke(Nothing, parameters)
            End If
            Return DirectCast(fieldValue, System.Collections.Generic.SortedList(Of TTQuestionType, Integer))
        End Get
        Set(ByVal value As System.Collections.Generic.SortedList(Of TTQuestionType, Integer))
            ' SetField stores value in the target's field as given, Nothing included, without
            ' calling any target method.
            m_privateObject.SetField("_skipped", value)
        End Set
    End Property

    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_accepted")> _
    Public Property _accepted() As System.Collections.Generic.SortedList(Of TTQuestionType, Integer)
        Get
            Dim fieldValue As Object = m_privateObject.GetField("_accepted")
            Dim fieldType As Global.System.Type = GetType(System.Collections.Generic.SortedList(Of TTQuestionType, Integer))
            If fieldType.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim privateMethodInfo As Global.System.Reflection.MethodInfo = fieldType.GetMethod("AttachShadow")
                Dim parameters(0) As Object
                parameters(0) = fieldValue
                fieldValue = privateMethodInfo.Invoke(Nothing, parameters)
            End If
            Return DirectCast(fieldValue, System.Collections.Generic.SortedList(Of TTQuestionType, Integer))
        End Get
        Set(ByVal value As System.Collections.Generic.SortedList(Of TTQuestionType, Integer))
            m_privateObject.SetField("_accepted", value)
        End Set
    End Property

    ''' <summary>
    ''' The field is read by GetField and unboxed with DirectCast. SetField boxes value back into
    ''' it.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_questionCount")> _
    Public Property _questionCount() As Integer
        Get
            Return DirectCast(m_privateObject.GetField("_questionCount"), Integer)
        End Get
        Set(ByVal value As Integer)
            m_privateObject.SetField("_questionCount", value)
        End Set
    End Property

    ''' <summary>
    ''' Unlike _skipped and _accepted, this list maps each question type to a String, the same key
    ''' and value types the SkippedNumbers indexer returns per entry.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_skippedNumbers")> _
    Public Property _skippedNumbers() As System.Collections.Generic.SortedList(Of TTQuestionType, String)
        Get
            Dim fieldValue As Object = m_privateObject.GetField("_skippedNumbers")
            Dim fieldType As Global.System.Type = GetType(System.Collections.Generic.SortedList(Of TTQuestionType, String))
            If fieldType.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim privateMethodInfo As Global.System.Reflection.MethodInfo = fieldType.GetMethod("AttachShadow")
                Dim parameters(0) As Object
                parameters(0) = fieldValue
                fieldValue = privateMethodInfo.Invoke(Nothing, parameters)
            End If
            Return DirectCast(fieldValue, System.Collections.Generic.SortedList(Of TTQuestionType, String))
        End Get
        Set(ByVal value As System.Collections.Generic.SortedList(Of TTQuestionType, String))
            m_privateObject.SetField("_skippedNumbers", value)
        End Set
    End Property

#End Region


End Class
