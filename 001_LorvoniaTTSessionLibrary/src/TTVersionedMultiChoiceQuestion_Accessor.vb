' Exposes the non-public members of TTVersionedMultiChoiceQuestion to test code. It extends the
' TTVersionedQuestion accessor, so the members that accessor declares overridable are redirected
' to this type. A shared PrivateType, resolved once by assembly and type name, backs every
' instance. AttachShadow wraps an existing question, and the constructor passes a PrivateObject up
' the base chain. Methods and property getters are forwarded to PrivateObject.Invoke with explicit
' parameter-type arrays, which also tell apart the two GetResults overloads and the two Answers
' getters. The fields for the multiple-choice base, the two answer maps and the answer list are
' read and written directly.
Option Strict Off
Imports System
Imports System.Collections.Generic
Imports System.Xml
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTVersionedMultiChoiceQuestion")>  _
Public Class TTVersionedMultiChoiceQuestion_Accessor
    Inherits Lorvonia.TTSessionLibrary.TTVersionedQuestion_Accessor
    
    ''' <summary>
    ''' Names TTVersionedMultiChoiceQuestion, so lookups through this accessor's PrivateObject
    ''' resolve against that declared type.
    ''' </summary>
    Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
    
    Shared Sub New()
        ' Runs once, before the class is first used, so all instances and AttachShadow calls share
        ' this resolved type.
        TTVersionedMultiChoiceQuestion_Accessor.m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken" & _ 
                "=null", "Lorvonia.TTSessionLibrary.TTVersionedMultiChoiceQuestion")
    End Sub
    
    Public Sub New(ByVal o As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
        ' The base chain keeps the PrivateObject as m_privateObject, which every member below
        ' forwards through.
        MyBase.New(o)
    End Sub
    
    Public Shared ReadOnly Property ShadowedType() As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        Get
            Return TTVersionedMultiChoiceQuestion_Accessor.m_privateType
        End Get
    End Property
    
    Public Shadows Shared Function AttachShadow(ByVal o As Object) As TTVersionedMultiChoiceQuestion_Accessor
        ' Shadows hides the base accessor's AttachShadow so the wrapper comes back typed as this
        ' class, bound to the multiple-choice type's members.
        Return New TTVersionedMultiChoiceQuestion_Accessor(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, TTVersionedMultiChoiceQuestion_Accessor.m_privateType))
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsGraded")>  _
    Public Overrides ReadOnly Property IsGraded() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsGraded@0")>  _
        Get
            Dim argTypes() As System.Type = New System.Type(-1) {}
            Dim argValues() As Object = New Object(-1) {}
            Return CType(Me.m_privateObject.Invoke("get_IsGraded", argTypes, argValues),Boolean)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IsRandomized")>  _
    Public ReadOnly Property IsRandomized() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_IsRandomized@0")>  _
        Get
            Dim argTypes() As System.Type = New System.Type(-1) {}
            Dim argValues() As Object = New Object(-1) {}
            Return CType(Me.m_privateObject.Invoke("get_IsRandomized", argTypes, argValues),Boolean)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ConvertAnswer@2")>  _
    Public Function ConvertAnswer(ByVal sResponse As String, Optional ByVal bReverse As Boolean = false) As String
        ' Both parameter types are always listed. Leaving out bReverse therefore still invokes the
        ' two-parameter ConvertAnswer, with False, and never looks for a one-parameter overload.
        Dim argTypes() As System.Type = New System.Type(1) {GetType(String), GetType(Boolean)}
        Dim argValues() As Object = New Object(1) {sResponse, bReverse}
        Return CType(Me.m_privateObject.Invoke("ConvertAnswer", argTypes, argValues),String)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddResponse@3")>  _
    Public Overrides Function AddResponse(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As Date) As TTResponse
        ' Three slots matching (String, String, Date). The result is cast to TTResponse, the
        ' return type the overridden signature declares.
        Dim argTypes() As System.Type = New System.Type(2) {GetType(String), GetType(String), GetType(Date)}
        Dim argValues() As Object = New Object(2) {deviceID, response, timeStamp}
        Return CType(Me.m_privateObject.Invoke("AddResponse", argTypes, argValues),TTResponse)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetResults@0")>  _
    Public Overrides Function GetResults() As TTResults
        ' An empty type array picks the parameterless GetResults, which is distinct from the
        ' one-parameter overload below.
        Dim argTypes() As System.Type = New System.Type(-1) {}
        Dim argValues() As Object = New Object(-1) {}
        Return CType(Me.m_privateObject.Invoke("GetResults", argTypes, argValues),TTResults)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetResults@1")>  _
    Public Overrides Function GetResults(ByVal oList As System.Collections.Generic.ICollection(Of TTParticipant)) As TTResults
        ' The overload is chosen from the declared ICollection(Of TTParticipant) type, not from
        ' the value. Passing Nothing for oList therefore still calls this overload rather than the
        ' parameterless one.
        Dim argTypes() As System.Type = New System.Type(0) {GetType(System.Collections.Generic.ICollection(Of TTParticipant))}
        Dim argValues() As Object = New Object(0) {oList}
        Return CType(Me.m_privateObject.Invoke("GetResults", argTypes, argValues),TTResults)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ResponseHistoryEntries")>  _
    Public Overrides ReadOnly Property ResponseHistoryEntries(ByVal sDeviceID As String) As System.Collections.Generic.IEnumerable(Of ResponseEntry)
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ResponseHistoryEntries@1")>  _
        Get
            ' For an indexed property the index is the getter's only argument, so
            ' get_ResponseHistoryEntries is invoked with the device ID as its single String.
            Dim argTypes() As System.Type = New System.Type(0) {GetType(String)}
            Dim argValues() As Object = New Object(0) {sDeviceID}
            Return CType(Me.m_privateObject.Invoke("get_ResponseHistoryEntries", argTypes, argValues),System.Collections.Generic.IEnumerable(Of ResponseEntry))
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AnswerMap")>  _
    Public ReadOnly Property AnswerMap() As Integer()
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_AnswerMap@0")>  _
        Get
            Dim argTypes() As System.Type = New System.Type(-1) {}
            Dim argValues() As Object = New Object(-1) {}
            ' Runs the target's get_AnswerMap. The _answerMap property further down reads the
            ' backing field without any getter logic.
            Return CType(Me.m_privateObject.Invoke("get_AnswerMap", argTypes, argValues),Integer())
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("MapAnswers@1")>  _
    Public Sub MapAnswers(ByVal oMap() As Integer)
        ' GetType(Integer()) matches the single array parameter. A Nothing map still selects this
        ' method, because the type array, not the value, drives the lookup.
        Dim argTypes() As System.Type = New System.Type(0) {GetType(Integer())}
        Dim argValues() As Object = New Object(0) {oMap}
        Me.m_privateObject.Invoke("MapAnswers", argTypes, argValues)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Answers")>  _
    Public Overloads ReadOnly Property Answers() As System.Collections.Generic.IEnumerable(Of TTAnswer)
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Answers@0")>  _
        Get
            Dim argTypes() As System.Type = New System.Type(-1) {}
            Dim argValues() As Object = New Object(-1) {}
            Return CType(Me.m_privateObject.Invoke("get_Answers", argTypes, argValues),System.Collections.Generic.IEnumerable(Of TTAnswer))
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AnswerLookup@1")>  _
    Public Function AnswerLookup(ByVal response As Integer) As TTAnswer
        Dim argTypes() As System.Type = New System.Type(0) {GetType(Integer)}
        Dim argValues() As Object = New Object(0) {response}
        Return CType(Me.m_privateObject.Invoke("AnswerLookup", argTypes, argValues),TTAnswer)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Answers@1")>  _
    Public Overloads ReadOnly Property Answers(ByVal answerIndex As Integer) As TTAnswer
        <Global.System.Runtime.CompilerServices.SpecialName, Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Answers@1")>  _
        Get
            ' answerIndex becomes the indexed getter's one Integer argument, for example
            ' Answers(2) invokes get_Answers(2).
            Dim argTypes() As System.Type = New System.Type(0) {GetType(Integer)}
            Dim argValues() As Object = New Object(0) {answerIndex}
            Return CType(Me.m_privateObject.Invoke("get_Answers", argTypes, argValues),TTAnswer)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddAnswer@1")>  _
    Public Sub AddAnswer(ByVal oAnswer As TTAnswer)
        ' The answer object is passed to the target's AddAnswer as given. This accessor does no
        ' checking or copying of its own.
        Dim argTypes() As System.Type = New System.Type(0) {GetType(TTAnswer)}
        Dim argValues() As Object = New Object(0) {oAnswer}
        Me.m_privateObject.Invoke("AddAnswer", argTypes, argValues)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RemoveAnswer@1")>  _
    Public Sub RemoveAnswer(ByVal oAnswer As TTAnswer)
        Dim argTypes() As System.Type = New System.Type(0) {GetType(TTAnswer)}
        Dim argValues() As Object = New Object(0) {oAnswer}
        Me.m_privateObject.Invoke("RemoveAnswer", argTypes, argValues)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("HasCorrectAnswer@1")>  _
    Public Function HasCorrectAnswer(Optional ByVal answerNumber As Integer = 0) As Boolean
        ' When answerNumber is omitted it defaults to 0, and that 0 is still passed as a real
        ' argument to the one-parameter method.
        Dim argTypes() As System.Type = New System.Type(0) {GetType(Integer)}
        Dim argValues() As Object = New Object(0) {answerNumber}
        Return CType(Me.m_privateObject.Invoke("HasCorrectAnswer", argTypes, argValues),Boolean)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("HasAdvancedPoints")>  _
    Public ReadOnly Property HasAdvancedPoints() As Boolean
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_HasAdvancedPoints@0")>  _
        Get
            Dim argTypes() As System.Type = New System.Type(-1) {}
            Dim argValues() As Object = New Object(-1) {}
            Return CType(Me.m_privateObject.Invoke("get_HasAdvancedPoints", argTypes, argValues),Boolean)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AnswerCount")>  _
    Public ReadOnly Property AnswerCount() As Integer
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_AnswerCount@0")>  _
        Get
            Dim argTypes() As System.Type = New System.Type(-1) {}
            Dim argValues() As Object = New Object(-1) {}
            Return CType(Me.m_privateObject.Invoke("get_AnswerCount", argTypes, argValues),Integer)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("MoveAnswer@2")>  _
    Public Sub MoveAnswer(ByVal oldIndex As Integer, ByVal newIndex As Integer)
        ' The arguments are passed in array order, oldIndex first and newIndex second, matching
        ' the target's parameter order.
        Dim argTypes() As System.Type = New System.Type(1) {GetType(Integer), GetType(Integer)}
        Dim argValues() As Object = New Object(1) {oldIndex, newIndex}
        Me.m_privateObject.Invoke("MoveAnswer", argTypes, argValues)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetBullet@1")>  _
    Public Function GetBullet(ByVal oAnswer As TTAnswer) As String
        Dim argTypes() As System.Type = New System.Type(0) {GetType(TTAnswer)}
        Dim argValues() As Object = New Object(0) {oAnswer}
        Return CType(Me.m_privateObject.Invoke("GetBullet", argTypes, argValues),String)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("FindBaseAnswerIndex@1")>  _
    Public Function FindBaseAnswerIndex(ByVal oAnswer As TTAnswer) As Integer
        ' Takes a real TTAnswer, and the Integer result is unboxed from the Object that Invoke
        ' returns.
        Dim argTypes() As System.Type = New System.Type(0) {GetType(TTAnswer)}
        Dim argValues() As Object = New Object(0) {oAnswer}
        Return CType(Me.m_privateObject.Invoke("FindBaseAnswerIndex", argTypes, argValues),Integer)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetQuestionHTML@1")>  _
    Public Overrides Function GetQuestionHTML(Optional ByVal showCorrectAnswer As Boolean = false) As String
        ' Like the version below it, the optional flag is always sent, so the one-Boolean overload
        ' is the one invoked.
        Dim argTypes() As System.Type = New System.Type(0) {GetType(Boolean)}
        Dim argValues() As Object = New Object(0) {showCorrectAnswer}
        Return CType(Me.m_privateObject.Invoke("GetQuestionHTML", argTypes, argValues),String)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetResponseWareQuestionHTML@1")>  _
    Public Overrides Function GetResponseWareQuestionHTML(Optional ByVal showCorrectAnswer As Boolean = false) As String
        Dim argTypes() As System.Type = New System.Type(0) {GetType(Boolean)}
        Dim argValues() As Object = New Object(0) {showCorrectAnswer}
        Return CType(Me.m_privateObject.Invoke("GetResponseWareQuestionHTML", argTypes, argValues),String)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Save@1")>  _
    Public Overrides Sub Save(ByRef xWriter As XmlWriter)
        ' MakeByRefType turns the XmlWriter type into its by-reference form, so Invoke matches the
        ' ByRef parameter of the target's Save.
        Dim argTypes() As System.Type = New System.Type(0) {Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow.MakeByRefType(GetType(XmlWriter))}
        Dim argValues() As Object = New Object(0) {xWriter}
        Me.m_privateObject.Invoke("Save", argTypes, argValues)
        ' Reflection stores any writer the target assigns to its ByRef parameter back into
        ' argValues(0). Copying it into xWriter carries that assignment back to the caller, and
        ' without this line a replaced writer would be lost.
        xWriter = CType(argValues(0),XmlWriter)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("MCBase")>  _
    Public ReadOnly Property MCBase() As MultiChoiceQuestion
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_MCBase@0")>  _
        Get
            Dim argTypes() As System.Type = New System.Type(-1) {}
            Dim argValues() As Object = New Object(-1) {}
            ' Runs the target's get_MCBase, whereas multichoiceBase below reads the field behind
            ' it directly.
            Return CType(Me.m_privateObject.Invoke("get_MCBase", argTypes, argValues),MultiChoiceQuestion)
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ConvertResponseForVersion@1")>  _
    Public Function ConvertResponseForVersion(ByVal sResponse As String) As String
        Dim argTypes() As System.Type = New System.Type(0) {GetType(String)}
        Dim argValues() As Object = New Object(0) {sResponse}
        ' Single String parameter. The converted string comes back as Object and is cast with
        ' CType.
        Return CType(Me.m_privateObject.Invoke("ConvertResponseForVersion", argTypes, argValues),String)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("multichoiceBase")>  _
    Public Property multichoiceBase() As MultiChoiceQuestion
        Get
            ' Direct field access, so none of the target's getter code runs on read or on write.
            Return CType(Me.m_privateObject.GetField("multichoiceBase"),MultiChoiceQuestion)
        End Get
        Set
            Me.m_privateObject.SetField("multichoiceBase", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_answerMap")>  _
    Public Property _answerMap() As Integer()
        Get
            ' GetField returns the field's array reference itself, so changing elements of the
            ' returned array changes the target's map.
            Dim retVal As Object = Me.m_privateObject.GetField("_answerMap")
            If (retVal Is Nothing) Then
                ' A field holding Nothing is handed back as a Nothing array rather than failing
                ' the cast.
                retVal = CType(Nothing,Integer())
            End If
            Return CType(retVal,Integer())
        End Get
        Set
            ' Only the reference is replaced. _reverseAnswerMap is not recomputed by this setter.
            Me.m_privateObject.SetField("_answerMap", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_reverseAnswerMap")>  _
    Public Property _reverseAnswerMap() As Integer()
        Get
            ' Read the same way as _answerMap, by field name, and returned as the same array
            ' reference.
            Dim retVal As Object = Me.m_privateObject.GetField("_reverseAnswerMap")
            If (retVal Is Nothing) Then
                retVal = CType(Nothing,Integer())
            End If
            Return CType(retVal,Integer())
        End Get
        Set
            ' Writes only the reverse map, and _answerMap stays as it was.
            Me.m_privateObject.SetField("_reverseAnswerMap", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_answers")>  _
    Public Property _answers() As System.Collections.Generic.List(Of TTAnswer)
        Get
            Dim retVal As Object = Me.m_privateObject.GetField("_answers")
            Dim tmpType As Type = GetType(System.Collections.Generic.List(Of TTAnswer))
            ' The field value is wrapped with the declared type's shared AttachShadow only when
            ' that type derives from BaseShadow. Otherwise the raw value is cast as is.
            If tmpType.IsSubclassOf(GetType(Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) Then
                Dim tmpMethod As System.Reflection.MethodInfo = tmpType.GetMethod("AttachShadow")
                Dim tmpArgs() As Object = New Object(0) {retVal}
                retVal = tmpMethod.Invoke(Nothing, tmpArgs)
            End If
            Return CType(retVal,System.Collections.Generic.List(Of TTAnswer))
        End Get
        Set
            ' The list is stored as given. AddAnswer and RemoveAnswer do not run for its items.
            Me.m_privateObject.SetField("_answers", value)
        End Set
    End Property
End Class
