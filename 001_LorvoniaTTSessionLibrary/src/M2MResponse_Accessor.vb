' Gives test code access to the non-public members of M2MResponse and its nested M2MChange through
' the unit-testing library's reflection wrappers. Each shared constructor resolves its target type
' once, by assembly name and full type name, into a PrivateType. Each instance wraps a
' PrivateObject, which a caller builds or AttachShadow builds from an existing target object.
' Methods and property getters are forwarded to PrivateObject.Invoke with an explicit
' parameter-type array, so the exact signature is chosen. Fields are read and written directly
' with GetField and SetField. Option Strict Off lets the Object results of these calls be
' converted with CType.
Option Strict Off
Imports System
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.M2MResponse")>  _
Public Class M2MResponse_Accessor
    Inherits Lorvonia.TTSessionLibrary.TTResponse_Accessor
    
    ''' <summary>
    ''' Shared by every instance of this accessor and by AttachShadow. It names M2MResponse itself,
    ''' so a PrivateObject built with it looks up members on that declared type rather than on
    ''' whatever runtime type the wrapped object has.
    ''' </summary>
    Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
    
    ''' <summary>
    ''' Runs once, before the class is first used, so every accessor instance and every AttachShadow
    ''' call share the same resolved type.
    ''' </summary>
    Shared Sub New()
        M2MResponse_Accessor.m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken" & _ 
                "=null", "Lorvonia.TTSessionLibrary.M2MResponse")
    End Sub
    
    ''' <summary>
    ''' The PrivateObject is passed up the base chain, which exposes it here as m_privateObject.
    ''' Every forwarding member below goes through it.
    ''' </summary>
    Public Sub New(ByVal o As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
        MyBase.New(o)
    End Sub
    
    Public Shared ReadOnly Property ShadowedType() As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        Get
            Return M2MResponse_Accessor.m_privateType
        End Get
    End Property
    
    ''' <summary>
    ''' Shadows hides the base accessor's AttachShadow so the result is typed as this accessor.
    ''' Pairing o with m_privateType binds member lookups to M2MResponse.
    ''' </summary>
    Public Shadows Shared Function AttachShadow(ByVal o As Object) As M2MResponse_Accessor
        Return New M2MResponse_Accessor(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, M2MResponse_Accessor.m_privateType))
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AddChange@2")>  _
    Public Sub AddChange(ByVal iResponse As Integer, ByVal iPeriod As Integer)
        ' In VB the bound is the upper index, so (1) gives two slots. argTypes fixes the (Integer,
        ' Integer) signature for Invoke. For example, AddChange(3, 10) calls the target's
        ' AddChange with iResponse 3 and iPeriod 10.
        Dim argTypes() As System.Type = New System.Type(1) {GetType(Integer), GetType(Integer)}
        Dim argValues() As Object = New Object(1) {iResponse, iPeriod}
        Me.m_privateObject.Invoke("AddChange", argTypes, argValues)
    End Sub
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Changes")>  _
    Public ReadOnly Property Changes() As System.Collections.Generic.List(Of M2MResponse.M2MChange)
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_Changes@0")>  _
        Get
            ' A bound of -1 gives zero-length arrays, which select the parameterless get_Changes
            ' accessor. That is how a property getter is reached through Invoke.
            Dim argTypes() As System.Type = New System.Type(-1) {}
            Dim argValues() As Object = New Object(-1) {}
            ' Invoke returns Object, so CType casts it to the target's list type. A result of any
            ' other type throws InvalidCastException here.
            Return CType(Me.m_privateObject.Invoke("get_Changes", argTypes, argValues),System.Collections.Generic.List(Of M2MResponse.M2MChange))
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ValueWithFade@2")>  _
    Public Function ValueWithFade(ByVal oCurrent As M2MResponse.M2MChange, ByVal iperiod As Integer) As Double
        Dim argTypes() As System.Type = New System.Type(1) {GetType(M2MResponse.M2MChange), GetType(Integer)}
        Dim argValues() As Object = New Object(1) {oCurrent, iperiod}
        Return CType(Me.m_privateObject.Invoke("ValueWithFade", argTypes, argValues),Double)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ValueAtPeriod@1")>  _
    Public Function ValueAtPeriod(ByVal iPeriod As Integer) As Double
        ' A single slot for the one Integer parameter, so this reaches ValueAtPeriod and not the
        ' two-parameter ValueWithFade.
        Dim argTypes() As System.Type = New System.Type(0) {GetType(Integer)}
        Dim argValues() As Object = New Object(0) {iPeriod}
        Return CType(Me.m_privateObject.Invoke("ValueAtPeriod", argTypes, argValues),Double)
    End Function
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("AnswerChanges")>  _
    Public ReadOnly Property AnswerChanges() As String()
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_AnswerChanges@0")>  _
        Get
            Dim argTypes() As System.Type = New System.Type(-1) {}
            Dim argValues() As Object = New Object(-1) {}
            Return CType(Me.m_privateObject.Invoke("get_AnswerChanges", argTypes, argValues),String())
        End Get
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_head")>  _
    Public Property _head() As M2MResponse.M2MChange
        Get
            ' GetField reads the private field directly, and none of the target's property code
            ' runs. A field holding Nothing comes back as Nothing.
            Return CType(Me.m_privateObject.GetField("_head"),M2MResponse.M2MChange)
        End Get
        Set
            ' SetField writes only this field. _current, _last and the _next and _prev links
            ' stored in the change objects are left as they were.
            Me.m_privateObject.SetField("_head", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_current")>  _
    Public Property _current() As M2MResponse.M2MChange
        Get
            Return CType(Me.m_privateObject.GetField("_current"),M2MResponse.M2MChange)
        End Get
        Set
            Me.m_privateObject.SetField("_current", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_last")>  _
    Public Property _last() As M2MResponse.M2MChange
        Get
            Return CType(Me.m_privateObject.GetField("_last"),M2MResponse.M2MChange)
        End Get
        Set
            Me.m_privateObject.SetField("_last", value)
        End Set
    End Property
    
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("dFade")>  _
    Public Property dFade() As Double
        Get
            ' dFade is a field, so reading it goes through GetField rather than through any method
            ' that might compute it.
            Return CType(Me.m_privateObject.GetField("dFade"),Double)
        End Get
        Set
            Me.m_privateObject.SetField("dFade", value)
        End Set
    End Property
    
    ''' <summary>
    ''' The '+' in the shadowed name is the reflection separator for a nested type, so this class
    ''' wraps M2MResponse's inner M2MChange. It derives from BaseShadow directly rather than from
    ''' another accessor.
    ''' </summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.M2MResponse+M2MChange")>  _
    Public Class M2MChange
        Inherits Global.Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow
        
        Protected Shared m_privateType As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
        
        Shared Sub New()
            ' Resolved separately from the outer class's type, so the outer accessor and this
            ' nested one each hold their own PrivateType.
            M2MChange.m_privateType = New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken" & _ 
                    "=null", "Lorvonia.TTSessionLibrary.M2MResponse+M2MChange")
        End Sub
        
        Public Sub New(ByVal o As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject)
            MyBase.New(o)
        End Sub
        
        Public Shared ReadOnly Property ShadowedType() As Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateType
            Get
                Return M2MChange.m_privateType
            End Get
        End Property
        
        ''' <summary>
        ''' Wraps an existing M2MChange, such as one read from the outer accessor's _head or from
        ''' NextChange, so that its private fields can be examined.
        ''' </summary>
        Public Shared Function AttachShadow(ByVal o As Object) As M2MResponse_Accessor.M2MChange
            Return New M2MResponse_Accessor.M2MChange(New Global.Microsoft.VisualStudio.TestTools.UnitTesting.PrivateObject(o, M2MChange.m_privateType))
        End Function
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CreateNext@2")>  _
        Public Sub CreateNext(ByVal iResponse As Integer, ByVal iPeriod As Integer)
            ' Uses the same two-Integer signature as the outer AddChange. Response comes first and
            ' period second.
            Dim argTypes() As System.Type = New System.Type(1) {GetType(Integer), GetType(Integer)}
            Dim argValues() As Object = New Object(1) {iResponse, iPeriod}
            Me.m_privateObject.Invoke("CreateNext", argTypes, argValues)
        End Sub
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("SetPrev@1")>  _
        Public Sub SetPrev(ByVal oSetPrev As M2MResponse.M2MChange)
            ' The parameter type is the real nested M2MChange, so oSetPrev must be a target object
            ' and not an accessor instance.
            Dim argTypes() As System.Type = New System.Type(0) {GetType(M2MResponse.M2MChange)}
            Dim argValues() As Object = New Object(0) {oSetPrev}
            Me.m_privateObject.Invoke("SetPrev", argTypes, argValues)
        End Sub
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("NextChange")>  _
        Public ReadOnly Property NextChange() As M2MResponse.M2MChange
            <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_NextChange@0")>  _
            Get
                ' Empty arrays select the parameterless get_NextChange. The linked change comes
                ' back unwrapped.
                Dim argTypes() As System.Type = New System.Type(-1) {}
                Dim argValues() As Object = New Object(-1) {}
                Return CType(Me.m_privateObject.Invoke("get_NextChange", argTypes, argValues),M2MResponse.M2MChange)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("PrevChange")>  _
        Public ReadOnly Property PrevChange() As M2MResponse.M2MChange
            <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("get_PrevChange@0")>  _
            Get
                Dim argTypes() As System.Type = New System.Type(-1) {}
                Dim argValues() As Object = New Object(-1) {}
                Return CType(Me.m_privateObject.Invoke("get_PrevChange", argTypes, argValues),M2MResponse.M2MChange)
            End Get
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Response")>  _
        Public Property Response() As Integer
            Get
                ' Response and Period are fields, so they are read and written through GetField
                ' and SetField rather than by invoking a getter.
                Return CType(Me.m_privateObject.GetField("Response"),Integer)
            End Get
            Set
                Me.m_privateObject.SetField("Response", value)
            End Set
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Period")>  _
        Public Property Period() As Integer
            Get
                Return CType(Me.m_privateObject.GetField("Period"),Integer)
            End Get
            Set
                Me.m_privateObject.SetField("Period", value)
            End Set
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_next")>  _
        Public Property _next() As M2MResponse.M2MChange
            Get
                Return CType(Me.m_privateObject.GetField("_next"),M2MResponse.M2MChange)
            End Get
            Set
                ' Writing _next this way leaves _prev unchanged on both change objects.
                Me.m_privateObject.SetField("_next", value)
            End Set
        End Property
        
        <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("_prev")>  _
        Public Property _prev() As M2MResponse.M2MChange
            Get
                Return CType(Me.m_privateObject.GetField("_prev"),M2MResponse.M2MChange)
            End Get
            Set
                ' Likewise, writing _prev leaves _next unchanged on both change objects.
                Me.m_privateObject.SetField("_prev", value)
            End Set
        End Property
    End Class
End Class
