' Wraps a library session-merge object so tests can call its internal merge steps and read or
' replace its private fields through reflection. Methods put arguments and their declared types in
' matching arrays and invoke the target member by name. The field properties read and write stored
' values directly through PrivateObject, which bypasses any logic the library runs around those
' fields. MergeSessions is Overridable so that derived accessors can provide their own forwarding.
Option Strict Off
Imports Microsoft.VisualStudio.TestTools.UnitTesting
Imports System.Collections.Generic

<ShadowingAttribute("Lorvonia.TTSessionLibrary.SessionMerge")>  _
Public Class SessionMerge_Accessor
    Inherits BaseShadow
    
    Protected Shared m_privateType As PrivateType
    
    Shared Sub New()
        m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.SessionMerge")
    End Sub
    
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub
    
    Public Shared Shadows ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As SessionMerge_Accessor
        Return New SessionMerge_Accessor(New PrivateObject(o, m_privateType))
    End Function
    
    <ShadowingAttribute("MergedSession")>  _
    Public ReadOnly Property MergedSession() As TTSession
        <ShadowingAttribute("get_MergedSession@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            ' MergedSession and CourseId read through the target's getters. The _merged and
            ' _courseId properties further down reach the fields directly.
            Return CType(m_privateObject.Invoke("get_MergedSession", paramTypes, args),TTSession)
        End Get
    End Property
    
    <ShadowingAttribute("CourseId")>  _
    Public ReadOnly Property CourseId() As Guid
        <ShadowingAttribute("get_CourseId@0")>  _
        Get
            Dim args(-1) As Object
            Dim paramTypes(-1) As System.Type
            Return CType(m_privateObject.Invoke("get_CourseId", paramTypes, args),Guid)
        End Get
    End Property
    
    <ShadowingAttribute("MergeSessions@1")>  _
    Public Overridable Function MergeSessions(ByVal workingPath As String) As Boolean
        Dim args(0) As Object
        args(0) = workingPath
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(String)
        Return CType(m_privateObject.Invoke("MergeSessions", paramTypes, args),Boolean)
    End Function
    
    <ShadowingAttribute("FindFreeDeviceID@2")>  _
    Public Function FindFreeDeviceID(ByVal session As TTSession, ByVal deviceId As String) As String
        Dim args(1) As Object
        args(0) = session
        args(1) = deviceId
        Dim paramTypes(1) As System.Type
        paramTypes(0) = GetType(TTSession)
        paramTypes(1) = GetType(String)
        Return CType(m_privateObject.Invoke("FindFreeDeviceID", paramTypes, args),String)
    End Function
    
    <ShadowingAttribute("CreateMergedAttendancePolls@2")>  _
    Public Function CreateMergedAttendancePolls(ByVal originalSession As TTSession, ByVal newSession As TTSession) As Global.System.Collections.Generic.List(Of TTAttendance)
        Dim args(1) As Object
        args(0) = originalSession
        args(1) = newSession
        Dim paramTypes(1) As System.Type
        paramTypes(0) = GetType(TTSession)
        ' Both parameters are TTSession, so the Type array cannot catch a mix-up. originalSession
        ' must stay in slot 0 and newSession in slot 1 to match the target's order.
        paramTypes(1) = GetType(TTSession)
        Return CType(m_privateObject.Invoke("CreateMergedAttendancePolls", paramTypes, args),Global.System.Collections.Generic.List(Of TTAttendance))
    End Function
    
    <ShadowingAttribute("MergeResponderAttendancePolls@4")>  _
    Public Sub MergeResponderAttendancePolls(ByVal oldResponder As TTResponder, ByVal newResponder As TTResponder, ByVal originalSession As TTSession, ByVal newAttendanceList As Global.System.Collections.Generic.List(Of TTAttendance))
        Dim args(3) As Object
        args(0) = oldResponder
        args(1) = newResponder
        args(2) = originalSession
        ' The list is a reference type, so any changes the target makes to it can be seen in the
        ' caller's list after the call.
        args(3) = newAttendanceList
        Dim paramTypes(3) As System.Type
        paramTypes(0) = GetType(TTResponder)
        paramTypes(1) = GetType(TTResponder)
        paramTypes(2) = GetType(TTSession)
        paramTypes(3) = GetType(Global.System.Collections.Generic.List(Of TTAttendance))
        ' MergeResponderAttendancePolls is a Sub, so the Object that Invoke returns is discarded.
        m_privateObject.Invoke("MergeResponderAttendancePolls", paramTypes, args)
    End Sub
    
    <ShadowingAttribute("_sourceSessions")>  _
    Public Property _sourceSessions() As Global.System.Collections.Generic.List(Of TTSession)
        Get
            Dim fieldValue As Object = m_privateObject.GetField("_sourceSessions")
            Dim fieldType As System.Type = GetType(Global.System.Collections.Generic.List(Of TTSession))
            ' If the declared field type derived from BaseShadow, the raw value would be wrapped
            ' through that type's shared AttachShadow. List(Of TTSession) derives only from
            ' Object, so the test is False and the raw list is cast and returned.
            If fieldType.IsSubclassOf(GetType(BaseShadow)) Then
                Dim attachMethod As System.Reflection.MethodInfo = fieldType.GetMethod("AttachShadow")
                Dim attachArgs(0) As Object
                attachArgs(0) = fieldValue
                ' The target argument is Nothing because AttachShadow is Shared.
                fieldValue = attachMethod.Invoke(Nothing, attachArgs)
            End If
            Return CType(fieldValue,Global.System.Collections.Generic.List(Of TTSession))
        End Get
        Set
            ' SetField replaces the field reference directly, so a test can inject its own source
            ' sessions before calling a merge step.
            m_privateObject.SetField("_sourceSessions", value)
        End Set
    End Property
    
    <ShadowingAttribute("_merged")>  _
    Public Property _merged() As TTSession
        Get
            Return CType(m_privateObject.GetField("_merged"),TTSession)
        End Get
        Set
            ' This writes the field without going through any setter the library type may define.
            m_privateObject.SetField("_merged", value)
        End Set
    End Property
    
    <ShadowingAttribute("_tempPath")>  _
    Public Property _tempPath() As String
        Get
            Return CType(m_privateObject.GetField("_tempPath"),String)
        End Get
        Set
            m_privateObject.SetField("_tempPath", value)
        End Set
    End Property
    
    <ShadowingAttribute("_courseId")>  _
    Public Property _courseId() As Guid
        Get
            Return CType(m_privateObject.GetField("_courseId"),Guid)
        End Get
        Set
            m_privateObject.SetField("_courseId", value)
        End Set
    End Property
    
    <ShadowingAttribute("takenDeviceIds")>  _
    Public Property takenDeviceIds() As Global.System.Collections.Generic.SortedList(Of String, Integer)
        Get
            Dim fieldValue As Object = m_privateObject.GetField("takenDeviceIds")
            Dim fieldType As System.Type = GetType(Global.System.Collections.Generic.SortedList(Of String, Integer))
            ' The same wrapping check runs here. SortedList(Of String, Integer) also derives only
            ' from Object, so the raw value is returned after the cast.
            If fieldType.IsSubclassOf(GetType(BaseShadow)) Then
                Dim attachMethod As System.Reflection.MethodInfo = fieldType.GetMethod("AttachShadow")
                Dim attachArgs(0) As Object
                attachArgs(0) = fieldValue
                fieldValue = attachMethod.Invoke(Nothing, attachArgs)
            End If
            Return CType(fieldValue,Global.System.Collections.Generic.SortedList(Of String, Integer))
        End Get
        Set
            ' Replacing this reference swaps the whole sorted list the target holds, not just its
            ' entries.
            m_privateObject.SetField("takenDeviceIds", value)
        End Set
    End Property
End Class
