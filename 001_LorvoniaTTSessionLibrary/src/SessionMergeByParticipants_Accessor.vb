' Wraps a library merge object through reflection. It inherits every forwarding member from
' SessionMerge_Accessor and adds only its own type identity and the MergeSessions entry point.
' Because m_privateType is redeclared with Shadows, ShadowedType and AttachShadow here refer to
' the merge-by-participants type rather than the base type.
Option Strict Off
Imports Microsoft.VisualStudio.TestTools.UnitTesting

<ShadowingAttribute("Lorvonia.TTSessionLibrary.SessionMergeByParticipants")>  _
Public Class SessionMergeByParticipants_Accessor
    Inherits SessionMerge_Accessor
    
    Protected Shared Shadows m_privateType As PrivateType
    
    Shared Sub New()
        m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.SessionMergeByParticipants")
    End Sub
    
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub
    
    Public Shared Shadows ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    Public Shared Shadows Function AttachShadow(ByVal o As Object) As SessionMergeByParticipants_Accessor
        Return New SessionMergeByParticipants_Accessor(New PrivateObject(o, m_privateType))
    End Function
    
    <ShadowingAttribute("MergeSessions@1")>  _
    Public Overrides Function MergeSessions(ByVal workingPath As String) As Boolean
        Dim args(0) As Object
        args(0) = workingPath
        Dim paramTypes(0) As System.Type
        paramTypes(0) = GetType(String)
        ' This overrides the base wrapper, so a call made through a SessionMerge_Accessor
        ' reference still reaches this method. Both versions forward the same name and String
        ' parameter type to m_privateObject.
        Return CType(m_privateObject.Invoke("MergeSessions", paramTypes, args),Boolean)
    End Function
End Class
