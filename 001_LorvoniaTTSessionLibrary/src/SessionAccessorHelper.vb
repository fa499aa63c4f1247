' Gives unit tests reflection-based access to two session-library types they cannot reach
' directly: a bullet-style enumeration, and a results collection with two nested comparers. Each
' wrapper class resolves its target type once, in its shared constructor, into a PrivateType held
' in a shared field. Each wrapper instance holds a PrivateObject, inherited from BaseShadow, that
' points at one live target object. Members forward by name: fields through GetField or SetField,
' methods and property accessors through Invoke with a Type array that picks the overload, and
' shared members through the PrivateType. Tests get a wrapper from AttachShadow on an existing
' object or, for the enumeration only, by constructing a fresh target.
Imports System.Reflection
Imports Microsoft.VisualStudio.TestTools.UnitTesting

''' <summary>
''' The Shadowing attribute records the full name of the target type this wrapper stands for. Each
''' member's Shadowing name below ties it to one target member, and any @ suffix equals that
''' member's argument count, for example Save@0 and GenerateResultsFor@2.
''' </summary>
<Shadowing("Lorvonia.TTSessionLibrary.TTBulletStyle")>
Public Class TTBulletStyle_Accessor
    Inherits BaseShadow

    ''' <summary>
    ''' Shared by every instance of this wrapper and set once by the shared constructor, which runs
    ''' before any shared member or constructor here is used, so AttachShadow and the static
    ''' properties can rely on it.
    ''' </summary>
    Protected Shared m_privateType As PrivateType

    Shared Sub New()
        ' The target is found by assembly display name plus namespace-qualified type name. If the
        ' assembly cannot be loaded or the type is absent, the failure appears as a type
        ' initialization error on first use of this wrapper, not where the real cause lies.
        m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTBulletStyle")
    End Sub

    ''' <summary>
    ''' Wraps a PrivateObject that already points at a target instance; AttachShadow reaches the
    ''' target through this constructor.
    ''' </summary>
    Public Sub New(o As PrivateObject)
        MyBase.New(o)
    End Sub

    Public Sub New()
        ' Creates a new target instance through reflection; a Nothing argument array asks for the
        ' target's constructor that takes no arguments.
        MyBase.New(New PrivateObject(m_privateType.ReferencedType, CType(Nothing, Object())))
    End Sub

    ''' <summary>
    ''' Exposes the resolved PrivateType so tests can reach target members that this wrapper does
    ''' not cover.
    ''' </summary>
    Public Shared ReadOnly Property ShadowedType As PrivateType
        Get
            Return m_privateType
        End Get
    End Property

    ''' <summary>
    ''' Member lookups on the new PrivateObject go through m_privateType, so o is expected to be an
    ''' instance of the shadowed type.
    ''' </summary>
    Public Shared Function AttachShadow(o As Object) As TTBulletStyle_Accessor
        Return New TTBulletStyle_Accessor(New PrivateObject(o, m_privateType))
    End Function

    ''' <summary>
    ''' value__ is the instance field the runtime gives every enumeration to hold its underlying
    ''' number, so this reads and writes the wrapped value's integer directly.
    ''' </summary>
    <Shadowing("value__")>
    Public Property value__ As Integer
        Get
            Return CInt(m_privateObject.GetField("value__"))
        End Get
        Set(value As Integer)
            m_privateObject.SetField("value__", value)
        End Set
    End Property

    ''' <summary>
    ''' Each enumeration member is a shared field on the target, read through the PrivateType and
    ''' cast back to TTBulletStyle; the members after this one follow the same pattern.
    ''' </summary>
    <Shadowing("NUMERIC")>
    Public Shared ReadOnly Property NUMERIC As TTBulletStyle
        Get
            Return CType(m_privateType.GetStaticField("NUMERIC"), TTBulletStyle)
        End Get
    End Property

    <Shadowing("NUMERIC_ZERO")>
    Public Shared ReadOnly Property NUMERIC_ZERO As TTBulletStyle
        Get
            Return CType(m_privateType.GetStaticField("NUMERIC_ZERO"), TTBulletStyle)
        End Get
    End Property

    <Shadowing("ALPHA_UPPER")>
    Public Shared ReadOnly Property ALPHA_UPPER As TTBulletStyle
        Get
            Return CType(m_privateType.GetStaticField("ALPHA_UPPER"), TTBulletStyle)
        End Get
    End Property

    <Shadowing("ALPHA_LOWER")>
    Public Shared ReadOnly Property ALPHA_LOWER As TTBulletStyle
        Get
            Return CType(m_privateType.GetStaticField("ALPHA_LOWER"), TTBulletStyle)
        End Get
    End Property

    <Shadowing("ROMAN_UPPER")>
    Public Shared ReadOnly Property ROMAN_UPPER As TTBulletStyle
        Get
            Return CType(m_privateType.GetStaticField("ROMAN_UPPER"), TTBulletStyle)
        End Get
    End Property

    <Shadowing("ROMAN_LOWER")>
    Public Shared ReadOnly Property ROMAN_LOWER As TTBulletStyle
        Get
            Return CType(m_privateType.GetStaticField("ROMAN_LOWER"), TTBulletStyle)
        End Get
    End Property
End Class

''' <summary>
''' Unlike the enumeration wrapper, there is no parameterless constructor, so an instance can only
''' come from AttachShadow or from an existing PrivateObject.
''' </summary>
<Shadowing("Lorvonia.TTSessionLibrary.TTResults")>
Public Class TTResults_Accessor
    Inherits BaseShadow

    ''' <summary>
    ''' Separate from the field of the same name in the enumeration wrapper and in the nested
    ''' comparer wrappers; each class resolves and keeps its own target type.
    ''' </summary>
    Protected Shared m_privateType As PrivateType

    Shared Sub New()
        m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTResults")
    End Sub

    Public Sub New(o As PrivateObject)
        MyBase.New(o)
    End Sub

    Public Shared ReadOnly Property ShadowedType As PrivateType
        Get
            Return m_privateType
        End Get
    End Property

    Public Shared Function AttachShadow(o As Object) As TTResults_Accessor
        Return New TTResults_Accessor(New PrivateObject(o, m_privateType))
    End Function

    <Shadowing("GenerateResultsFor@2")>
    Public Function GenerateResultsFor(answers As String(), includeothers As Boolean) As TTResults
        ' VB array sizes are upper bounds, so New Type(1) gives two slots, one per parameter. The
        ' Type array must list the exact parameter types in order (String() then Boolean here),
        ' because Invoke uses it to choose among overloads of the same name.
        Dim o As Type() = New Type(1) {}
        Dim x As Object() = New Object(1) {}
        o(0) = GetType(String())
        o(1) = GetType(Boolean)
        x(0) = answers
        x(1) = includeothers
        ' Invoke returns Object. DirectCast needs the runtime type to be TTResults or derived from
        ' it, and a Nothing result passes through as Nothing.
        Return DirectCast(m_privateObject.Invoke("GenerateResultsFor", o, x), TTResults)
    End Function

    <Shadowing("Save@0")>
    Public Function Save() As String
        ' An upper bound of -1 gives zero-length arrays, which selects the overload of Save that
        ' takes no arguments.
        Dim o As Type() = New Type(-1) {}
        Dim x As Object() = New Object(-1) {}
        Return DirectCast(m_privateObject.Invoke("Save", o, x), String)
    End Function

    <Shadowing("Load@1")>
    Public Shared Function Load(sData As String) As TTResults
        Dim o As Type() = New Type(0) {}
        Dim x As Object() = New Object(0) {}
        o(0) = GetType(String)
        x(0) = sData
        ' The target method is shared, so the call goes through the PrivateType with InvokeStatic;
        ' no wrapped instance is used, which is why this accessor is Shared too.
        Return DirectCast(m_privateType.InvokeStatic("Load", o, x), TTResults)
    End Function

    <Shadowing("CopyTo@1")>
    Public Sub CopyTo(oNewResults As TTResults)
        Dim o As Type() = New Type(0) {}
        Dim x As Object() = New Object(0) {}
        ' The parameter type is the real TTResults, so the argument must be an actual target
        ' instance, not a TTResults_Accessor wrapper.
        o(0) = GetType(TTResults)
        x(0) = oNewResults
        m_privateObject.Invoke("CopyTo", o, x)
    End Sub

    <Shadowing("FromOffset@2")>
    Public Function FromOffset(newOffset As Integer, maximumResults As Integer) As TTResults
        Dim o As Type() = New Type(1) {}
        Dim x As Object() = New Object(1) {}
        ' Both parameters are Integer, so only the order of x tells them apart: newOffset first,
        ' maximumResults second, as in the declared signature.
        o(0) = GetType(Integer)
        o(1) = GetType(Integer)
        x(0) = newOffset
        x(1) = maximumResults
        Return DirectCast(m_privateObject.Invoke("FromOffset", o, x), TTResults)
    End Function

    <Shadowing("ShowTopResults@2")>
    Public Function ShowTopResults(maximumResults As Integer, includeOthers As Boolean) As TTResults
        Dim o As Type() = New Type(1) {}
        Dim x As Object() = New Object(1) {}
        o(0) = GetType(Integer)
        o(1) = GetType(Boolean)
        x(0) = maximumResults
        x(1) = includeOthers
        Return DirectCast(m_privateObject.Invoke("ShowTopResults", o, x), TTResults)
    End Function

    <Shadowing("InternalLoadOldFormat@1")>
    Public Sub InternalLoadOldFormat(sData As String)
        Dim o As Type() = New Type(0) {}
        Dim x As Object() = New Object(0) {}
        o(0) = GetType(String)
        x(0) = sData
        ' Nothing is returned, so any effect of this call shows only in the wrapped target's state
        ' afterward.
        m_privateObject.Invoke("InternalLoadOldFormat", o, x)
    End Sub

    <Shadowing("GetAnswers@0")>
    Public Function GetAnswers() As String()
        Dim o As Type() = New Type(-1) {}
        Dim x As Object() = New Object(-1) {}
        Return DirectCast(m_privateObject.Invoke("GetAnswers", o, x), String())
    End Function

    <Shadowing("GetCounts@0")>
    Public Function GetCounts() As Double()
        Dim o As Type() = New Type(-1) {}
        Dim x As Object() = New Object(-1) {}
        ' The cast expects a Double array; an array of any other element type from the target
        ' would fail here with an invalid cast.
        Return DirectCast(m_privateObject.Invoke("GetCounts", o, x), Double())
    End Function

    <Shadowing("Result")>
    Default Public ReadOnly Property Result(index As Integer) As TTResult
        <Shadowing("get_Result@1")>
        Get
            ' This is the wrapper's default property, so accessor(i) in a test forwards to the
            ' target's indexer getter get_Result with one Integer argument. The wrapper does no
            ' range check of its own.
            Dim o As Type() = New Type(0) {}
            Dim x As Object() = New Object(0) {}
            o(0) = GetType(Integer)
            x(0) = index
            Return DirectCast(m_privateObject.Invoke("get_Result", o, x), TTResult)
        End Get
    End Property

    <Shadowing("Results")>
    Public ReadOnly Property Results As List(Of TTResult)
        <Shadowing("get_Results@0")>
        Get
            Dim o As Type() = New Type(-1) {}
            Dim x As Object() = New Object(-1) {}
            ' Returns whatever list the target's getter hands out; the wrapper makes no copy of
            ' its own.
            Return DirectCast(m_privateObject.Invoke("get_Results", o, x), List(Of TTResult))
        End Get
    End Property

    <Shadowing("ResultByName@1")>
    Public Function ResultByName(sAnswer As String) As TTResult
        Dim o As Type() = New Type(0) {}
        Dim x As Object() = New Object(0) {}
        o(0) = GetType(String)
        x(0) = sAnswer
        Return DirectCast(m_privateObject.Invoke("ResultByName", o, x), TTResult)
    End Function

    <Shadowing("AddResult@2")>
    Public Sub AddResult(sKey As String, oResult As TTResult)
        Dim o As Type() = New Type(1) {}
        Dim x As Object() = New Object(1) {}
        o(0) = GetType(String)
        o(1) = GetType(TTResult)
        x(0) = sKey
        x(1) = oResult
        ' Key and result go through unchanged. The result must be a real TTResult object, because
        ' the Type array names that exact type.
        m_privateObject.Invoke("AddResult", o, x)
    End Sub

    <Shadowing("InsertResult@3")>
    Public Sub InsertResult(sKey As String, oResult As TTResult, position As Integer)
        ' An upper bound of 2 gives three slots, matching the key, result and position parameters
        ' in that order.
        Dim o As Type() = New Type(2) {}
        Dim x As Object() = New Object(2) {}
        o(0) = GetType(String)
        o(1) = GetType(TTResult)
        o(2) = GetType(Integer)
        x(0) = sKey
        x(1) = oResult
        x(2) = position
        m_privateObject.Invoke("InsertResult", o, x)
    End Sub

    <Shadowing("Highest")>
    Public ReadOnly Property Highest As TTResult
        <Shadowing("get_Highest@0")>
        Get
            ' Goes through the target's get_Highest accessor, unlike the _highest wrapper further
            ' down, which reads the stored field without running that accessor.
            Dim o As Type() = New Type(-1) {}
            Dim x As Object() = New Object(-1) {}
            Return DirectCast(m_privateObject.Invoke("get_Highest", o, x), TTResult)
        End Get
    End Property

    <Shadowing("Lowest")>
    Public ReadOnly Property Lowest As TTResult
        <Shadowing("get_Lowest@0")>
        Get
            Dim o As Type() = New Type(-1) {}
            Dim x As Object() = New Object(-1) {}
            Return DirectCast(m_privateObject.Invoke("get_Lowest", o, x), TTResult)
        End Get
    End Property

    <Shadowing("SortByCount@0")>
    Public Sub SortByCount()
        Dim o As Type() = New Type(-1) {}
        Dim x As Object() = New Object(-1) {}
        ' Returns nothing, so a test sees any reordering only by reading Results or the indexer
        ' again afterward.
        m_privateObject.Invoke("SortByCount", o, x)
    End Sub

    <Shadowing("SortByName@0")>
    Public Sub SortByName()
        Dim o As Type() = New Type(-1) {}
        Dim x As Object() = New Object(-1) {}
        m_privateObject.Invoke("SortByName", o, x)
    End Sub

    <Shadowing("Title")>
    Public Property Title As String
        <Shadowing("get_Title@0")>
        Get
            Dim o As Type() = New Type(-1) {}
            Dim x As Object() = New Object(-1) {}
            ' Invoke finds methods, not properties, so each property accessor is reached by its
            ' method name: get_ or set_ followed by the property name.
            Return DirectCast(m_privateObject.Invoke("get_Title", o, x), String)
        End Get
        <Shadowing("set_Title@1")>
        Set(value As String)
            Dim o As Type() = New Type(0) {}
            Dim x As Object() = New Object(0) {}
            o(0) = GetType(String)
            x(0) = value
            ' One String in the Type array selects the one-argument set_Title accessor.
            m_privateObject.Invoke("set_Title", o, x)
        End Set
    End Property

    <Shadowing("Responders")>
    Public Property Responders As Integer
        <Shadowing("get_Responders@0")>
        Get
            Dim o As Type() = New Type(-1) {}
            Dim x As Object() = New Object(-1) {}
            ' CInt converts the boxed Integer that Invoke returns. The numeric and Boolean
            ' properties below follow the same get_ and set_ pattern, using CInt, CBool or CDbl to
            ' match each property's type.
            Return CInt(m_privateObject.Invoke("get_Responders", o, x))
        End Get
        <Shadowing("set_Responders@1")>
        Set(value As Integer)
            Dim o As Type() = New Type(0) {}
            Dim x As Object() = New Object(0) {}
            o(0) = GetType(Integer)
            x(0) = value
            m_privateObject.Invoke("set_Responders", o, x)
        End Set
    End Property

    <Shadowing("Participants")>
    Public Property Participants As Integer
        <Shadowing("get_Participants@0")>
        Get
            Dim o As Type() = New Type(-1) {}
            Dim x As Object() = New Object(-1) {}
            Return CInt(m_privateObject.Invoke("get_Participants", o, x))
        End Get
        <Shadowing("set_Participants@1")>
        Set(value As Integer)
            Dim o As Type() = New Type(0) {}
            Dim x As Object() = New Object(0) {}
            o(0) = GetType(Integer)
            x(0) = value
            m_privateObject.Invoke("set_Participants", o, x)
        End Set
    End Property

    <Shadowing("Responses")>
    Public Property Responses As Integer
        <Shadowing("get_Responses@0")>
        Get
            Dim o As Type() = New Type(-1) {}
            Dim x As Object() = New Object(-1) {}
            Return CInt(m_privateObject.Invoke("get_Responses", o, x))
        End Get
        <Shadowing("set_Responses@1")>
        Set(value As Integer)
            Dim o As Type() = New Type(0) {}
            Dim x As Object() = New Object(0) {}
            o(0) = GetType(Integer)
            x(0) = value
            m_privateObject.Invoke("set_Responses", o, x)
        End Set
    End Property

    <Shadowing("IsCaseSensitive")>
    Public Property IsCaseSensitive As Boolean
        <Shadowing("get_IsCaseSensitive@0")>
        Get
            Dim o As Type() = New Type(-1) {}
            Dim x As Object() = New Object(-1) {}
            ' CBool converts the boxed Boolean result of the getter back to the wrapper's declared
            ' type.
            Return CBool(m_privateObject.Invoke("get_IsCaseSensitive", o, x))
        End Get
        <Shadowing("set_IsCaseSensitive@1")>
        Set(value As Boolean)
            Dim o As Type() = New Type(0) {}
            Dim x As Object() = New Object(0) {}
            o(0) = GetType(Boolean)
            x(0) = value
            m_privateObject.Invoke("set_IsCaseSensitive", o, x)
        End Set
    End Property

    <Shadowing("TotalCorrect")>
    Public Property TotalCorrect As Integer
        <Shadowing("get_TotalCorrect@0")>
        Get
            Dim o As Type() = New Type(-1) {}
            Dim x As Object() = New Object(-1) {}
            Return CInt(m_privateObject.Invoke("get_TotalCorrect", o, x))
        End Get
        <Shadowing("set_TotalCorrect@1")>
        Set(value As Integer)
            Dim o As Type() = New Type(0) {}
            Dim x As Object() = New Object(0) {}
            o(0) = GetType(Integer)
            x(0) = value
            m_privateObject.Invoke("set_TotalCorrect", o, x)
        End Set
    End Property

    <Shadowing("Mean")>
    Public Property Mean As Double
        <Shadowing("get_Mean@0")>
        Get
            Dim o As Type() = New Type(-1) {}
            Dim x As Object() = New Object(-1) {}
            ' CDbl converts the boxed Double the getter returns; Median, StandardDeviation and
            ' Variance below use the same conversion.
            Return CDbl(m_privateObject.Invoke("get_Mean", o, x))
        End Get
        <Shadowing("set_Mean@1")>
        Set(value As Double)
            Dim o As Type() = New Type(0) {}
            Dim x As Object() = New Object(0) {}
            o(0) = GetType(Double)
            x(0) = value
            m_privateObject.Invoke("set_Mean", o, x)
        End Set
    End Property

    <Shadowing("Median")>
    Public Property Median As Double
        <Shadowing("get_Median@0")>
        Get
            Dim o As Type() = New Type(-1) {}
            Dim x As Object() = New Object(-1) {}
            Return CDbl(m_privateObject.Invoke("get_Median", o, x))
        End Get
        <Shadowing("set_Median@1")>
        Set(value As Double)
            Dim o As Type() = New Type(0) {}
            Dim x As Object() = New Object(0) {}
            o(0) = GetType(Double)
            x(0) = value
            m_privateObject.Invoke("set_Median", o, x)
        End Set
    End Property

    <Shadowing("StandardDeviation")>
    Public Property StandardDeviation As Double
        <Shadowing("get_StandardDeviation@0")>
        Get
            Dim o As Type() = New Type(-1) {}
            Dim x As Object() = New Object(-1) {}
            Return CDbl(m_privateObject.Invoke("get_StandardDeviation", o, x))
        End Get
        <Shadowing("set_StandardDeviation@1")>
        Set(value As Double)
            Dim o As Type() = New Type(0) {}
            Dim x As Object() = New Object(0) {}
            o(0) = GetType(Double)
            x(0) = value
            m_privateObject.Invoke("set_StandardDeviation", o, x)
        End Set
    End Property

    <Shadowing("Variance")>
    Public Property Variance As Double
        <Shadowing("get_Variance@0")>
        Get
            Dim o As Type() = New Type(-1) {}
            Dim x As Object() = New Object(-1) {}
            Return CDbl(m_privateObject.Invoke("get_Variance", o, x))
        End Get
        <Shadowing("set_Variance@1")>
        Set(value As Double)
            Dim o As Type() = New Type(0) {}
            Dim x As Object() = New Object(0) {}
            o(0) = GetType(Double)
            x(0) = value
            m_privateObject.Invoke("set_Variance", o, x)
        End Set
    End Property

    <Shadowing("PageSize")>
    Public Property PageSize As Integer
        <Shadowing("get_PageSize@0")>
        Get
            Dim o As Type() = New Type(-1) {}
            Dim x As Object() = New Object(-1) {}
            Return CInt(m_privateObject.Invoke("get_PageSize", o, x))
        End Get
        <Shadowing("set_PageSize@1")>
        Set(value As Integer)
            Dim o As Type() = New Type(0) {}
            Dim x As Object() = New Object(0) {}
            o(0) = GetType(Integer)
            x(0) = value
            m_privateObject.Invoke("set_PageSize", o, x)
        End Set
    End Property

    <Shadowing("Offset")>
    Public Property Offset As Integer
        <Shadowing("get_Offset@0")>
        Get
            Dim o As Type() = New Type(-1) {}
            Dim x As Object() = New Object(-1) {}
            Return CInt(m_privateObject.Invoke("get_Offset", o, x))
        End Get
        <Shadowing("set_Offset@1")>
        Set(value As Integer)
            Dim o As Type() = New Type(0) {}
            Dim x As Object() = New Object(0) {}
            o(0) = GetType(Integer)
            x(0) = value
            m_privateObject.Invoke("set_Offset", o, x)
        End Set
    End Property

    <Shadowing("CorrectValues")>
    Public Property CorrectValues As String
        <Shadowing("get_CorrectValues@0")>
        Get
            Dim o As Type() = New Type(-1) {}
            Dim x As Object() = New Object(-1) {}
            ' Like Title, a Nothing string from the getter comes back as Nothing through
            ' DirectCast.
            Return DirectCast(m_privateObject.Invoke("get_CorrectValues", o, x), String)
        End Get
        <Shadowing("set_CorrectValues@1")>
        Set(value As String)
            Dim o As Type() = New Type(0) {}
            Dim x As Object() = New Object(0) {}
            o(0) = GetType(String)
            x(0) = value
            m_privateObject.Invoke("set_CorrectValues", o, x)
        End Set
    End Property

    <Shadowing("_results")>
    Public Property _results As List(Of TTResult)
        Get
            ' Reads the stored field directly, so no code in the target's Results getter runs.
            Dim o As Object = m_privateObject.GetField("_results")
            Dim x As Type = GetType(List(Of TTResult))
            ' When the declared field type derives from BaseShadow, the raw value goes to that
            ' type's shared AttachShadow so the caller receives a wrapper; for any other type the
            ' raw object is returned as is.
            If x.IsSubclassOf(GetType(BaseShadow)) Then
                Dim an As MethodInfo = x.GetMethod("AttachShadow")
                Dim y As Object() = New Object(0) {}
                y(0) = o
                o = an.Invoke(Nothing, y)
            End If
            Return DirectCast(o, List(Of TTResult))
        End Get
        Set(value As List(Of TTResult))
            ' Writes the field directly, so no target method or property setter runs during the
            ' assignment.
            m_privateObject.SetField("_results", value)
        End Set
    End Property

    <Shadowing("_highest")>
    Public Property _highest As TTResult
        Get
            ' Direct field read; compare with Highest above, which calls the target's getter.
            Return DirectCast(m_privateObject.GetField("_highest"), TTResult)
        End Get
        Set(value As TTResult)
            m_privateObject.SetField("_highest", value)
        End Set
    End Property

    <Shadowing("_lowest")>
    Public Property _lowest As TTResult
        Get
            ' Direct field read; compare with Lowest above, which calls the target's getter.
            Return DirectCast(m_privateObject.GetField("_lowest"), TTResult)
        End Get
        Set(value As TTResult)
            m_privateObject.SetField("_lowest", value)
        End Set
    End Property

    <Shadowing("EmptyResult")>
    Public Shared Property EmptyResult As TTResult
        Get
            Return DirectCast(m_privateType.GetStaticField("EmptyResult"), TTResult)
        End Get
        Set(value As TTResult)
            ' The field is shared, so a value set here is seen by all code using the target type
            ' in this application domain, including later tests, until it is set back.
            m_privateType.SetStaticField("EmptyResult", value)
        End Set
    End Property

    ''' <summary>
    ''' Wraps the target's nested comparer; the + in the shadowed name is the reflection form for a
    ''' nested type. Because it implements IComparer(Of TTResult), a wrapper can be passed to
    ''' List.Sort, and each comparison is forwarded to the target's Compare.
    ''' </summary>
    <Shadowing("Lorvonia.TTSessionLibrary.TTResults+CountSorter")>
    Public Class CountSorter
        Inherits BaseShadow
        Implements IComparer(Of TTResult)

        ''' <summary>
        ''' The nested class's own shared field, distinct from the outer
        ''' TTResults_Accessor.m_privateType; it holds the comparer type, not the results type.
        ''' </summary>
        Protected Shared m_privateType As PrivateType

        Shared Sub New()
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTResults+CountSorter")
        End Sub

        Public Sub New(o As PrivateObject)
            MyBase.New(o)
        End Sub

        Public Shared ReadOnly Property ShadowedType As PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        Public Shared Function AttachShadow(o As Object) As TTResults_Accessor.CountSorter
            ' Returns the nested wrapper type, qualified by the outer class, around an existing
            ' comparer instance.
            Return New TTResults_Accessor.CountSorter(New PrivateObject(o, m_privateType))
        End Function

        <Shadowing("Compare@2")>
        Public Function Compare(x As TTResult, y As TTResult) As Integer Implements IComparer(Of TTResult).Compare
            Dim o As Type() = New Type(1) {}
            ' The argument array is named an here because the parameters already use x and y.
            Dim an As Object() = New Object(1) {}
            o(0) = GetType(TTResult)
            o(1) = GetType(TTResult)
            an(0) = x
            an(1) = y
            ' The sign of the result follows the IComparer contract: negative when x sorts before
            ' y, zero when they are equal, and positive otherwise.
            Return CInt(m_privateObject.Invoke("Compare", o, an))
        End Function
    End Class

    ''' <summary>
    ''' Same shape as CountSorter but bound to the name comparer type; the two wrappers share no
    ''' state.
    ''' </summary>
    <Shadowing("Lorvonia.TTSessionLibrary.TTResults+NameSorter")>
    Public Class NameSorter
        Inherits BaseShadow
        Implements IComparer(Of TTResult)

        Protected Shared m_privateType As PrivateType

        Shared Sub New()
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTResults+NameSorter")
        End Sub

        Public Sub New(o As PrivateObject)
            MyBase.New(o)
        End Sub

        Public Shared ReadOnly Property ShadowedType As PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        Public Shared Function AttachShadow(o As Object) As TTResults_Accessor.NameSorter
            Return New TTResults_Accessor.NameSorter(New PrivateObject(o, m_privateType))
        End Function

        <Shadowing("Compare@2")>
        Public Function Compare(x As TTResult, y As TTResult) As Integer Implements IComparer(Of TTResult).Compare
            Dim o As Type() = New Type(1) {}
            Dim an As Object() = New Object(1) {}
            o(0) = GetType(TTResult)
            o(1) = GetType(TTResult)
            an(0) = x
            an(1) = y
            ' Same forwarding as CountSorter.Compare, but the call reaches the name comparer's
            ' Compare.
            Return CInt(m_privateObject.Invoke("Compare", o, an))
        End Function
    End Class
End Class
