' Wraps a SessionMergeByQuestion object so tests can reach its non-public members by name through
' reflection. AttachShadow builds a PrivateObject from the target and this class's PrivateType,
' and the constructor hands it to the base wrapper. Each method then forwards its call through the
' inherited m_privateObject with matching argument and type arrays.
Option Strict Off
Imports Microsoft.VisualStudio.TestTools.UnitTesting
Imports System.Collections.Generic

''' <summary>
''' Test wrapper for the question-based merge. SessionMergeByQuestionAndParticipant_Accessor builds
''' on it.
''' </summary>
<ShadowingAttribute("Lorvonia.TTSessionLibrary.SessionMergeByQuestion")>  _
Public Class SessionMergeByQuestion_Accessor
    Inherits SessionMerge_Accessor
    
    Protected Shared Shadows m_privateType As PrivateType
    
    Shared Sub New()
        ' Resolved separately from the base class's type, so lookups bind against
        ' SessionMergeByQuestion.
        m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.SessionMergeByQuestion")
    End Sub
    
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub
    
    Public Shared Shadows ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As SessionMergeByQuestion_Accessor
        Return New SessionMergeByQuestion_Accessor(New PrivateObject(o, m_privateType))
    End Function
    
    <ShadowingAttribute("PrepareQuestionList@0")>  _
    Public Function PrepareQuestionList() As Global.System.Collections.Generic.List(Of Global.System.Collections.Generic.List(Of TTQuestion))
        ' Declaring an upper bound of -1 creates zero-length arrays, which pass no arguments and
        ' bind to the parameterless PrepareQuestionList.
        Dim args(-1) As Object
        Dim paramTypes(-1) As System.Type
        ' CType casts the Object returned by Invoke to the nested list type, and a different
        ' return type would fail at run time with an InvalidCastException.
        Return CType(m_privateObject.Invoke("PrepareQuestionList", paramTypes, args),Global.System.Collections.Generic.List(Of Global.System.Collections.Generic.List(Of TTQuestion)))
    End Function
    
    <ShadowingAttribute("MergeParticipants@0")>  _
    Public Sub MergeParticipants()
        ' The empty type array selects the parameterless overload, which is distinct from the
        ' two-argument MergeParticipants that the derived wrapper adds.
        Dim args(-1) As Object
        Dim paramTypes(-1) As System.Type
        m_privateObject.Invoke("MergeParticipants", paramTypes, args)
    End Sub
    
    <ShadowingAttribute("MergeSessions@1")>  _
    Public Overrides Function MergeSessions(ByVal workingPath As String) As Boolean
        Dim args(0) As Object
        args(0) = workingPath
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(String)
        Return CType(m_privateObject.Invoke("MergeSessions", paramTypes, args),Boolean)
    End Function
End Class
