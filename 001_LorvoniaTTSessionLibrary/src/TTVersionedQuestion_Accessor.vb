' Gives tests reflection access to a TTVersionedQuestion's members. AttachShadow wraps an existing
' object in a PrivateObject bound to the shadowed type. Each member then passes its member name,
' parameter types and arguments to Call0, which invokes the real member through m_privateObject
' from BaseShadow and casts the returned Object back to the declared type. Property getters are
' reached by their get_ method names. Save is the only member that writes a changed argument back
' to its caller.
Imports System.Xml
Imports Microsoft.VisualStudio.TestTools.UnitTesting

''' <summary>
''' Shadow of TTVersionedQuestion, the base of TTVersionedMultiChoiceQuestion_Accessor. Each
''' member calls the real member of the same name through the private object.
''' </summary>
<Shadowing("Lorvonia.TTSessionLibrary.TTVersionedQuestion")> _
Public Class TTVersionedQuestion_Accessor
    Inherits BaseShadow
    ''' <summary>
    ''' The assembly name and full type name here are what the shadowed class is looked up by, so
    ''' both must match the built library for any call to resolve.
    ''' </summary>
    Protected Shared m_privateType As PrivateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTVersionedQuestion")

    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub

    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property

    Public Shared Function AttachShadow(ByVal o As Object) As TTVersionedQuestion_Accessor
        Return New TTVersionedQuestion_Accessor(New PrivateObject(o, m_privateType))
    End Function

    ''' <summary>
    ''' The types array selects the overload. An empty array reaches the parameterless GetResults,
    ''' and one ICollection(Of TTParticipant) entry reaches the participant overload.
    ''' </summary>
    Private Function Call0(ByVal name As String, ByVal types() As Type, ByVal values() As Object) As Object
        Return m_privateObject.Invoke(name, types, values)
    End Function

    <Shadowing("IsGraded")> _
    Public Overridable ReadOnly Property IsGraded() As Boolean
        <Shadowing("get_IsGraded@0")> _
        Get
            ' Invoke calls methods, so the property is reached through its compiler-named getter,
            ' get_IsGraded.
            Return CType(Call0("get_IsGraded", New Type() {}, New Object() {}), Boolean)
        End Get
    End Property

    <Shadowing("AddResponse@3")> _
    Public Overridable Function AddResponse(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As Date) As TTResponse
        Return CType(Call0("AddResponse", New Type() {GetType(String), GetType(String), GetType(Date)}, New Object() {deviceID, response, timeStamp}), TTResponse)
    End Function

    <Shadowing("GetResults@0")> _
    Public Overridable Function GetResults() As TTResults
        Return CType(Call0("GetResults", New Type() {}, New Object() {}), TTResults)
    End Function

    <Shadowing("GetResults@1")> _
    Public Overridable Function GetResults(ByVal oList As ICollection(Of TTParticipant)) As TTResults
        Return CType(Call0("GetResults", New Type() {GetType(ICollection(Of TTParticipant))}, New Object() {oList}), TTResults)
    End Function

    <Shadowing("ResponseHistoryEntries")> _
    Public Overridable ReadOnly Property ResponseHistoryEntries(ByVal sDeviceID As String) As IEnumerable(Of ResponseEntry)
        <Shadowing("get_ResponseHistoryEntries@1")> _
        Get
            Return CType(Call0("get_ResponseHistoryEntries", New Type() {GetType(String)}, New Object() {sDeviceID}), IEnumerable(Of ResponseEntry))
        End Get
    End Property

    ''' <summary>
    ''' Callers that leave out the argument pass False, so the HTML comes back without the correct
    ''' answer shown.
    ''' </summary>
    <Shadowing("GetQuestionHTML@1")> _
    Public Overridable Function GetQuestionHTML(Optional ByVal showCorrectAnswer As Boolean = False) As String
        Return CType(Call0("GetQuestionHTML", New Type() {GetType(Boolean)}, New Object() {showCorrectAnswer}), String)
    End Function

    <Shadowing("GetResponseWareQuestionHTML@1")> _
    Public Overridable Function GetResponseWareQuestionHTML(Optional ByVal showCorrectAnswer As Boolean = False) As String
        Return CType(Call0("GetResponseWareQuestionHTML", New Type() {GetType(Boolean)}, New Object() {showCorrectAnswer}), String)
    End Function

    <Shadowing("Save@1")> _
    Public Overridable Sub Save(ByRef xWriter As XmlWriter)
        Dim args() As Object = New Object() {xWriter}
        ' MakeByRefType matches the ByRef XmlWriter parameter. The invoked method may replace
        ' args(0), and the next line copies that back into the caller's variable.
        Call0("Save", New Type() {GetType(XmlWriter).MakeByRefType()}, args)
        xWriter = CType(args(0), XmlWriter)
    End Sub
End Class
