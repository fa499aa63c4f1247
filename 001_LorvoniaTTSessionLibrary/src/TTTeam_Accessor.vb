
''' <summary>
''' Each member here forwards by name, through reflection, to the private member of
''' Lorvonia.TTSessionLibrary.TTTeam. Renaming a member there, or changing its parameters, breaks
''' the matching call here only at run time, never at compile time.
''' </summary>
<Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.TTTeam")>  _
Public Class TTTeam_Accessor
    Inherits Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
    
    ''' <summary>
    ''' Shared by every instance of this class. It is set once by the shared constructor, then read
    ''' by AttachShadow to wrap existing objects and exposed through ShadowedType.
    ''' </summary>
    Protected Shared m_privateType As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
    
    Shared Sub New()
        ' The target type is looked up by assembly display name and full type name at run time, so
        ' no compile-time reference to the private type is needed. If the lookup fails, the
        ' failure comes from this shared constructor on first use of the class.
        m_privateType = New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTTeam")
    End Sub
    
    ''' <summary>
    ''' BaseShadow keeps the PrivateObject passed in as m_privateObject, and every instance member
    ''' below forwards through it, so o must wrap a TTTeam.
    ''' </summary>
    Public Sub New(ByVal o As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
        MyBase.New(o)
    End Sub
    
    Public Shared ReadOnly Property ShadowedType() As Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        Get
            Return m_privateType
        End Get
    End Property
    
    Public Shared Function AttachShadow(ByVal o As Object) As TTTeam_Accessor
        ' The object is wrapped with the shared PrivateType, so the accessor's calls resolve
        ' against TTTeam's members and act on the given team object.
        Return New TTTeam_Accessor(New Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, m_privateType))
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TeamName")>  _
    Public ReadOnly Property TeamName() As String
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_TeamName@0")>  _
        Get
            ' A property getter is reached through its compiled accessor method, get_TeamName. The
            ' two zero-length arrays (upper bound -1) select the overload with no parameters and
            ' pass no arguments.
            Dim o() As System.Type = New System.Type(-1) {}
            Dim x() As Object = New Object(-1) {}
            Return CType(Me.m_privateObject.Invoke("get_TeamName", CType(o,System.Type()), x),String)
        End Get
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Participants")>  _
    Public ReadOnly Property Participants() As System.Collections.Generic.IEnumerable(Of TTParticipant)
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Participants@0")>  _
        Get
            Dim o() As System.Type = New System.Type(-1) {}
            Dim x() As Object = New Object(-1) {}
            ' The result comes back as Object and is cast to IEnumerable(Of TTParticipant). If the
            ' private getter returns another type, the cast throws.
            Return CType(Me.m_privateObject.Invoke("get_Participants", CType(o,System.Type()), x),System.Collections.Generic.IEnumerable(Of TTParticipant))
        End Get
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Participants")>  _
    Public ReadOnly Property Participants(ByVal index As Integer) As TTParticipant
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Participants@1")>  _
        Get
            ' Upper bound 0 makes one-element arrays. The Integer entry in o selects the indexed
            ' get_Participants overload instead of the parameterless one above, although both have
            ' the same name.
            Dim o() As System.Type = New System.Type(0) {}
            Dim x() As Object = New Object(0) {}
            o(0) = GetType(Integer)
            ' No range check is done here; index goes to the target unchanged, whatever its value.
            x(0) = CType(index,Integer)
            Return CType(Me.m_privateObject.Invoke("get_Participants", CType(o,System.Type()), x),TTParticipant)
        End Get
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ParticipantCount")>  _
    Public ReadOnly Property ParticipantCount() As Integer
        <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_ParticipantCount@0")>  _
        Get
            Dim o() As System.Type = New System.Type(-1) {}
            Dim x() As Object = New Object(-1) {}
            ' The value is fetched again on every read and nothing is cached, so the count
            ' reflects the wrapped team at the moment of the call.
            Return CType(Me.m_privateObject.Invoke("get_ParticipantCount", CType(o,System.Type()), x),Integer)
        End Get
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddParticipant@1")>  _
    Public Function AddParticipant(ByVal oParticipant As TTParticipant) As Boolean
        Dim o() As System.Type = New System.Type(0) {}
        Dim x() As Object = New Object(0) {}
        ' The signature uses the declared type TTParticipant rather than the runtime type of the
        ' argument, so passing Nothing still selects this overload.
        o(0) = GetType(TTParticipant)
        x(0) = CType(oParticipant,TTParticipant)
        Return CType(Me.m_privateObject.Invoke("AddParticipant", CType(o,System.Type()), x),Boolean)
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("InsertParticipantAtIndex@2")>  _
    Public Function InsertParticipantAtIndex(ByVal participant As TTParticipant, ByVal index As Integer) As Boolean
        ' o and x must both follow the target's parameter order, participant then index.
        ' Reordering either array would look up a different signature or none.
        Dim o() As System.Type = New System.Type(1) {}
        Dim x() As Object = New Object(1) {}
        o(0) = GetType(TTParticipant)
        o(1) = GetType(Integer)
        x(0) = CType(participant,TTParticipant)
        x(1) = CType(index,Integer)
        Return CType(Me.m_privateObject.Invoke("InsertParticipantAtIndex", CType(o,System.Type()), x),Boolean)
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RemoveParticipant@1")>  _
    Public Function RemoveParticipant(ByVal oParticipant As TTParticipant) As Boolean
        ' RemoveParticipant and RemoveParticipantAtIndex each take one argument. Invoke tells them
        ' apart only by the parameter type in o: TTParticipant here, Integer below.
        Dim o() As System.Type = New System.Type(0) {}
        Dim x() As Object = New Object(0) {}
        o(0) = GetType(TTParticipant)
        x(0) = CType(oParticipant,TTParticipant)
        Return CType(Me.m_privateObject.Invoke("RemoveParticipant", CType(o,System.Type()), x),Boolean)
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RemoveParticipantAtIndex@1")>  _
    Public Function RemoveParticipantAtIndex(ByVal index As Integer) As Boolean
        Dim o() As System.Type = New System.Type(0) {}
        Dim x() As Object = New Object(0) {}
        o(0) = GetType(Integer)
        x(0) = CType(index,Integer)
        Return CType(Me.m_privateObject.Invoke("RemoveParticipantAtIndex", CType(o,System.Type()), x),Boolean)
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TeamScore@1")>  _
    Public Function TeamScore(<System.Runtime.InteropServices.OptionalAttribute()> ByVal includeNonResponders As Boolean) As Double
        Dim o() As System.Type = New System.Type(0) {}
        Dim x() As Object = New Object(0) {}
        o(0) = GetType(Boolean)
        ' includeNonResponders is always put in x, so the target always receives an explicit value
        ' and never uses a default of its own for that parameter.
        x(0) = CType(includeNonResponders,Boolean)
        Return CType(Me.m_privateObject.Invoke("TeamScore", CType(o,System.Type()), x),Double)
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TeamScoreForQuestion@2")>  _
    Public Function TeamScoreForQuestion(ByVal oQuestion As TTQuestion, <System.Runtime.InteropServices.OptionalAttribute()> ByVal includeNonResponders As Boolean) As Double
        Dim o() As System.Type = New System.Type(1) {}
        Dim x() As Object = New Object(1) {}
        o(0) = GetType(TTQuestion)
        o(1) = GetType(Boolean)
        x(0) = CType(oQuestion,TTQuestion)
        ' Both arguments are always sent, as in TeamScore. For this call the effective value of
        ' includeNonResponders is whatever the caller's Boolean holds.
        x(1) = CType(includeNonResponders,Boolean)
        Return CType(Me.m_privateObject.Invoke("TeamScoreForQuestion", CType(o,System.Type()), x),Double)
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("TeamScoreForQuestions@1")>  _
    Public Function TeamScoreForQuestions(ByVal oQuestions As System.Collections.Generic.List(Of TTQuestion)) As Double
        Dim o() As System.Type = New System.Type(0) {}
        Dim x() As Object = New Object(0) {}
        o(0) = GetType(System.Collections.Generic.List(Of TTQuestion))
        x(0) = CType(oQuestions,System.Collections.Generic.List(Of TTQuestion))
        Return CType(Me.m_privateObject.Invoke("TeamScoreForQuestions", CType(o,System.Type()), x),Double)
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ResponseCountForQuestion@1")>  _
    Public Function ResponseCountForQuestion(ByVal oQuestion As TTQuestion) As Integer
        Dim o() As System.Type = New System.Type(0) {}
        Dim x() As Object = New Object(0) {}
        o(0) = GetType(TTQuestion)
        x(0) = CType(oQuestion,TTQuestion)
        Return CType(Me.m_privateObject.Invoke("ResponseCountForQuestion", CType(o,System.Type()), x),Integer)
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetResults@1")>  _
    Public Function GetResults(ByVal oQuestion As TTQuestion) As TTResults
        Dim o() As System.Type = New System.Type(0) {}
        Dim x() As Object = New Object(0) {}
        o(0) = GetType(TTQuestion)
        x(0) = CType(oQuestion,TTQuestion)
        Return CType(Me.m_privateObject.Invoke("GetResults", CType(o,System.Type()), x),TTResults)
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetTeamMVP@0")>  _
    Public Function GetTeamMVP() As TTParticipant
        Dim o() As System.Type = New System.Type(-1) {}
        Dim x() As Object = New Object(-1) {}
        ' With an empty signature, this reaches the parameterless GetTeamMVP. The TTQuestion
        ' overload below resolves to a different target method with the same name.
        Return CType(Me.m_privateObject.Invoke("GetTeamMVP", CType(o,System.Type()), x),TTParticipant)
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetTeamMVP@1")>  _
    Public Function GetTeamMVP(ByVal oQuestion As TTQuestion) As TTParticipant
        Dim o() As System.Type = New System.Type(0) {}
        Dim x() As Object = New Object(0) {}
        ' The TTQuestion entry selects the per-question GetTeamMVP overload.
        o(0) = GetType(TTQuestion)
        x(0) = CType(oQuestion,TTQuestion)
        Return CType(Me.m_privateObject.Invoke("GetTeamMVP", CType(o,System.Type()), x),TTParticipant)
    End Function
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("sTeamName")>  _
    Public Property sTeamName() As String
        Get
            ' The private field is read by name directly, bypassing the TeamName getter. GetField
            ' returns Object, which is cast here to String.
            Return CType(Me.m_privateObject.GetField("sTeamName"),String)
        End Get
        Set
            ' The field is written directly, without going through any method of TTTeam, so tests
            ' can set the name without calling team members.
            Me.m_privateObject.SetField("sTeamName", value)
        End Set
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("oParticipants")>  _
    Public Property oParticipants() As System.Collections.Generic.List(Of TTParticipant)
        Get
            ' GetField returns the list object stored in the private field, so changes made
            ' through the returned list act on the team's own field value.
            Dim value As Object = Me.m_privateObject.GetField("oParticipants")
            Dim valueType As System.Type = GetType(System.Collections.Generic.List(Of TTParticipant))
            If (valueType.IsSubclassOf(GetType(Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow)) = true) Then
                Dim attachMethod As System.Reflection.MethodInfo = valueType.GetMethod("AttachShadow")
                Dim args() As Object = New Object(0) {}
                args(0) = value
                value = attachMethod.Invoke(Nothing, args)
            End If
            Return CType(value,System.Collections.Generic.List(Of TTParticipant))
        End Get
        Set
            Me.m_privateObject.SetField("oParticipants", value)
        End Set
    End Property
    
    <Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("oParent")>  _
    Public Property oParent() As TTSession
        Get
            ' The value is cast to TTSession rather than to an accessor, so the parent's private
            ' members cannot be reached through what this returns.
            Return CType(Me.m_privateObject.GetField("oParent"),TTSession)
        End Get
        Set
            ' Assigning here replaces the team's parent reference directly, bypassing any team
            ' method that would otherwise set it.
            Me.m_privateObject.SetField("oParent", value)
        End Set
    End Property
End Class
