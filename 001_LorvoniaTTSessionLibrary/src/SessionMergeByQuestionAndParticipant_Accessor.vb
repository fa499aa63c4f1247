' Wraps a SessionMergeByQuestionAndParticipant object for tests and calls its members by name
' through the inherited m_privateObject instead of direct references. A caller gets a wrapper from
' AttachShadow, which pairs the target object with this class's own PrivateType. It then calls
' MergeParticipants or MergeSessions, and each packs its arguments and their exact parameter types
' into parallel arrays before calling Invoke.
Option Strict Off
Imports Microsoft.VisualStudio.TestTools.UnitTesting
Imports System.Collections.Generic

''' <summary>
''' Test wrapper for the merge that combines the question and participant strategies. Its
''' parameterless members come from SessionMergeByQuestion_Accessor.
''' </summary>
<ShadowingAttribute("Lorvonia.TTSessionLibrary.SessionMergeByQuestionAndParticipant")>  _
Public Class SessionMergeByQuestionAndParticipant_Accessor
    Inherits SessionMergeByQuestion_Accessor
    
    ''' <summary>
    ''' Shadows hides the base class's shared field of the same name, so shared members declared
    ''' here read this class's PrivateType while base members keep reading their own.
    ''' </summary>
    Protected Shared Shadows m_privateType As PrivateType
    
    Shared Sub New()
        ' A separate type field, so AttachShadow here binds to
        ' SessionMergeByQuestionAndParticipant.
        m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.SessionMergeByQuestionAndParticipant")
    End Sub
    
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub
    
    Public Shared Shadows ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    ''' <summary>
    ''' Passing m_privateType explicitly makes member lookup use
    ''' SessionMergeByQuestionAndParticipant's type rather than the runtime type of o.
    ''' </summary>
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As SessionMergeByQuestionAndParticipant_Accessor
        Return New SessionMergeByQuestionAndParticipant_Accessor(New PrivateObject(o, m_privateType))
    End Function
    
    <ShadowingAttribute("MergeParticipants@2")>  _
    Public Overloads Sub MergeParticipants(ByVal idLookup As Global.System.Collections.Generic.SortedList(Of String, TTResponder), ByVal usedDeviceIds As Global.System.Collections.Generic.SortedList(Of String, TTResponder))
        Dim args(1) As Object
        args(0) = idLookup
        args(1) = usedDeviceIds
        ' The type array picks the two-parameter overload, so the call cannot match the
        ' parameterless MergeParticipants exposed by the base wrapper.
        Dim paramTypes(1) As System.Type
        paramTypes(0) = GetType(Global.System.Collections.Generic.SortedList(Of String, TTResponder))
        paramTypes(1) = GetType(Global.System.Collections.Generic.SortedList(Of String, TTResponder))
        m_privateObject.Invoke("MergeParticipants", paramTypes, args)
    End Sub
    
    <ShadowingAttribute("MergeSessions@1")>  _
    Public Overrides Function MergeSessions(ByVal workingPath As String) As Boolean
        Dim args(0) As Object
        args(0) = workingPath
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(String)
        ' Invoke returns Object, and CType converts it to Boolean; under Option Strict Off a
        ' Nothing result would become False.
        Return CType(m_privateObject.Invoke("MergeSessions", paramTypes, args),Boolean)
    End Function
End Class
