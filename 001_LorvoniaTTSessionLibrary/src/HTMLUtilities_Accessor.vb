' Gives unit tests reflective access to the non-public members of HTMLUtilities and its nested
' TagObject and ReadStage types, using the MSTest PrivateType and PrivateObject helpers. Each
' class resolves its target type once, in its shared constructor, from an assembly name and a full
' type name. Shared members go through that PrivateType, and instance members go through the
' PrivateObject that BaseShadow holds after AttachShadow or a constructor wraps a target. Every
' wrapper fills parallel arrays of parameter types and argument values so reflection binds one
' exact signature, then casts the boxed result back. Paired properties expose the hidden fields
' behind the Static locals named outgoing in four methods, so tests can inspect or reset state
' that lasts between calls.
Option Explicit On
Option Strict On

Imports System.Drawing
Imports System.Reflection
Imports System.Text
Imports Microsoft.VisualBasic.CompilerServices
Imports Microsoft.VisualStudio.TestTools.UnitTesting

''' <summary>
''' The Shadowing value names the full type this class mirrors. On each member below, the text after
''' @ matches the target member's parameter count: ResizeImage@3 takes three arguments and
''' FixFontSizes@0 takes none.
''' </summary>
<Shadowing("Lorvonia.TTSessionLibrary.HTMLUtilities")>
Public Class HTMLUtilities_Accessor
    Inherits BaseShadow

    ''' <summary>
    ''' This is shared by all instances and set once. Every shared call and every AttachShadow in
    ''' this class goes through this single handle to the target type.
    ''' </summary>
    Protected Shared m_privateType As PrivateType

    ''' <summary>
    ''' Runs before the first use of any shared member. If the named assembly or type cannot be
    ''' loaded, the exception thrown here surfaces as a TypeInitializationException on that use and
    ''' on every later use of this class.
    ''' </summary>
    Shared Sub New()
        m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.HTMLUtilities")
    End Sub

    ''' <summary>
    ''' Wraps a PrivateObject that is already bound. AttachShadow is the usual way to build one.
    ''' </summary>
    Public Sub New(ByVal privateObject As PrivateObject)
        MyBase.New(privateObject)
    End Sub

    Public Shared ReadOnly Property ShadowedType As PrivateType
        Get
            Return m_privateType
        End Get
    End Property

    ''' <summary>
    ''' Binds the given instance to the shared PrivateType, so the type is not resolved again. The
    ''' target should be an instance of the shadowed type, or instance calls will not bind.
    ''' </summary>
    Public Shared Function AttachShadow(ByVal target As Object) As HTMLUtilities_Accessor
        Return New HTMLUtilities_Accessor(New PrivateObject(target, m_privateType))
    End Function

    <Shadowing("ResizeImage@3")>
    Public Shared Function ResizeImage(ByVal image As Image, ByVal newWidth As Integer, ByVal newHeight As Integer) As Image
        ' VB array bounds are upper indexes, so (2) gives three slots. Types and values must stay
        ' in the target's declared order, or InvokeStatic finds no method or binds to the wrong
        ' one. The two Integers are boxed into the Object array.
        Dim parameterTypes(2) As Type
        Dim args(2) As Object
        parameterTypes(0) = GetType(System.Drawing.Image)
        parameterTypes(1) = GetType(Integer)
        parameterTypes(2) = GetType(Integer)
        args(0) = image
        args(1) = newWidth
        args(2) = newHeight
        ' DirectCast lets a returned Nothing pass through unchanged, but it throws
        ' InvalidCastException if the result is not an Image.
        Return DirectCast(m_privateType.InvokeStatic("ResizeImage", parameterTypes, args), System.Drawing.Image)
    End Function

    <Shadowing("HtmlCleanUp@4")>
    Public Shared Function HtmlCleanUp(ByVal incoming As String, ByVal workingPath As String, ByVal convertToRem As Boolean, ByVal insertImages As Boolean) As String
        ' The two Boolean flags are told apart only by position. Swapping args(2) and args(3)
        ' would still bind, but it would call the target with convertToRem and insertImages
        ' reversed.
        Dim parameterTypes(3) As Type
        Dim args(3) As Object
        parameterTypes(0) = GetType(String)
        parameterTypes(1) = GetType(String)
        parameterTypes(2) = GetType(Boolean)
        parameterTypes(3) = GetType(Boolean)
        args(0) = incoming
        args(1) = workingPath
        args(2) = convertToRem
        args(3) = insertImages
        Return DirectCast(m_privateType.InvokeStatic("HtmlCleanUp", parameterTypes, args), String)
    End Function

    <Shadowing("ReplaceStylesWithClasses@2")>
    Public Shared Function ReplaceStylesWithClasses(ByVal source As String, ByVal classReplacements As SortedList(Of String, List(Of KeyValuePair(Of String, String)))) As String
        Dim parameterTypes(1) As Type
        Dim args(1) As Object
        parameterTypes(0) = GetType(String)
        ' Binding needs this exact closed generic type. A SortedList with any other type arguments
        ' would not match the target's parameter.
        parameterTypes(1) = GetType(SortedList(Of String, List(Of KeyValuePair(Of String, String))))
        args(0) = source
        ' The same collection object is handed to the target, so any changes the target makes to
        ' it are visible to the test afterwards.
        args(1) = classReplacements
        Return DirectCast(m_privateType.InvokeStatic("ReplaceStylesWithClasses", parameterTypes, args), String)
    End Function

    <Shadowing("ReplaceClassesWithStyles@2")>
    Public Shared Function ReplaceClassesWithStyles(ByVal source As String, ByVal classReplacements As SortedList(Of String, List(Of KeyValuePair(Of String, String)))) As String
        ' This has the same parameter list as ReplaceStylesWithClasses, so only the method name
        ' passed to InvokeStatic decides which of the two runs.
        Dim parameterTypes(1) As Type
        Dim args(1) As Object
        parameterTypes(0) = GetType(String)
        parameterTypes(1) = GetType(SortedList(Of String, List(Of KeyValuePair(Of String, String))))
        args(0) = source
        args(1) = classReplacements
        Return DirectCast(m_privateType.InvokeStatic("ReplaceClassesWithStyles", parameterTypes, args), String)
    End Function

    <Shadowing("GetNumericValue@1")>
    Public Shared Function GetNumericValue(ByVal value As String) As String
        ' Dim x(0) declares one element, with upper bound zero. It does not create an empty array.
        Dim parameterTypes(0) As Type
        Dim args(0) As Object
        parameterTypes(0) = GetType(String)
        args(0) = value
        ' The target's String result is returned as is. Nothing is parsed or converted on this
        ' side.
        Return DirectCast(m_privateType.InvokeStatic("GetNumericValue", parameterTypes, args), String)
    End Function

    <Shadowing("FindFirstLineHeight@1")>
    Public Shared Function FindFirstLineHeight(ByVal source As String) As String
        Dim parameterTypes(0) As Type
        Dim args(0) As Object
        parameterTypes(0) = GetType(String)
        args(0) = source
        Return DirectCast(m_privateType.InvokeStatic("FindFirstLineHeight", parameterTypes, args), String)
    End Function

    ''' <summary>
    ''' The field named here is the hidden storage for the Static local outgoing inside HtmlCleanUp.
    ''' Because a Static local keeps its value between calls, a test can read what the last call
    ''' left in the StringBuilder, or assign a new one before the next call.
    ''' </summary>
    <Shadowing("$STATIC$HtmlCleanUp$04EEE22$outgoing")>
    Public Shared Property HtmlCleanUpOutgoing As StringBuilder
        Get
            ' GetStaticField returns the live object, not a snapshot. The builder returned is the
            ' one HtmlCleanUp will use next, so clearing it here affects that call.
            Return DirectCast(m_privateType.GetStaticField("$STATIC$HtmlCleanUp$04EEE22$outgoing"), StringBuilder)
        End Get
        Set(ByVal value As StringBuilder)
            m_privateType.SetStaticField("$STATIC$HtmlCleanUp$04EEE22$outgoing", value)
        End Set
    End Property

    ''' <summary>
    ''' The matching StaticLocalInitFlag records whether the Static local's initializer has run. A
    ''' test that replaces outgoing may also need to set this flag so the two stay consistent.
    ''' </summary>
    <Shadowing("$STATIC$HtmlCleanUp$04EEE22$outgoing$Init")>
    Public Shared Property HtmlCleanUpOutgoingInit As StaticLocalInitFlag
        Get
            Return DirectCast(m_privateType.GetStaticField("$STATIC$HtmlCleanUp$04EEE22$outgoing$Init"), StaticLocalInitFlag)
        End Get
        Set(ByVal value As StaticLocalInitFlag)
            m_privateType.SetStaticField("$STATIC$HtmlCleanUp$04EEE22$outgoing$Init", value)
        End Set
    End Property

    ''' <summary>
    ''' This is the same pair of hidden fields, for the outgoing Static local of
    ''' ReplaceStylesWithClasses. The name must match character for character, because
    ''' GetStaticField looks the field up by exact name.
    ''' </summary>
    <Shadowing("$STATIC$ReplaceStylesWithClasses$02EE151280B52E151280C51151180F12EE$outgoing")>
    Public Shared Property ReplaceStylesWithClassesOutgoing As StringBuilder
        Get
            Return DirectCast(m_privateType.GetStaticField("$STATIC$ReplaceStylesWithClasses$02EE151280B52E151280C51151180F12EE$outgoing"), StringBuilder)
        End Get
        Set(ByVal value As StringBuilder)
            m_privateType.SetStaticField("$STATIC$ReplaceStylesWithClasses$02EE151280B52E151280C51151180F12EE$outgoing", value)
        End Set
    End Property

    ''' <summary>
    ''' Initialization flag for the ReplaceStylesWithClasses outgoing local. It is separate from the
    ''' flags of the other methods.
    ''' </summary>
    <Shadowing("$STATIC$ReplaceStylesWithClasses$02EE151280B52E151280C51151180F12EE$outgoing$Init")>
    Public Shared Property ReplaceStylesWithClassesOutgoingInit As StaticLocalInitFlag
        Get
            Return DirectCast(m_privateType.GetStaticField("$STATIC$ReplaceStylesWithClasses$02EE151280B52E151280C51151180F12EE$outgoing$Init"), StaticLocalInitFlag)
        End Get
        Set(ByVal value As StaticLocalInitFlag)
            m_privateType.SetStaticField("$STATIC$ReplaceStylesWithClasses$02EE151280B52E151280C51151180F12EE$outgoing$Init", value)
        End Set
    End Property

    ''' <summary>
    ''' ReplaceClassesWithStyles has its own outgoing field, distinct from the
    ''' ReplaceStylesWithClasses one. Resetting either field leaves the other untouched.
    ''' </summary>
    <Shadowing("$STATIC$ReplaceClassesWithStyles$02EE151280B52E151280C51151180F12EE$outgoing")>
    Public Shared Property ReplaceClassesWithStylesOutgoing As StringBuilder
        Get
            Return DirectCast(m_privateType.GetStaticField("$STATIC$ReplaceClassesWithStyles$02EE151280B52E151280C51151180F12EE$outgoing"), StringBuilder)
        End Get
        Set(ByVal value As StringBuilder)
            m_privateType.SetStaticField("$STATIC$ReplaceClassesWithStyles$02EE151280B52E151280C51151180F12EE$outgoing", value)
        End Set
    End Property

    ''' <summary>
    ''' Initialization flag paired with the ReplaceClassesWithStyles outgoing local.
    ''' </summary>
    <Shadowing("$STATIC$ReplaceClassesWithStyles$02EE151280B52E151280C51151180F12EE$outgoing$Init")>
    Public Shared Property ReplaceClassesWithStylesOutgoingInit As StaticLocalInitFlag
        Get
            Return DirectCast(m_privateType.GetStaticField("$STATIC$ReplaceClassesWithStyles$02EE151280B52E151280C51151180F12EE$outgoing$Init"), StaticLocalInitFlag)
        End Get
        Set(ByVal value As StaticLocalInitFlag)
            m_privateType.SetStaticField("$STATIC$ReplaceClassesWithStyles$02EE151280B52E151280C51151180F12EE$outgoing$Init", value)
        End Set
    End Property

    ''' <summary>
    ''' Hidden storage for the outgoing Static local of FindFirstLineHeight. It persists between
    ''' calls like the others.
    ''' </summary>
    <Shadowing("$STATIC$FindFirstLineHeight$01EE$outgoing")>
    Public Shared Property FindFirstLineHeightOutgoing As StringBuilder
        Get
            Return DirectCast(m_privateType.GetStaticField("$STATIC$FindFirstLineHeight$01EE$outgoing"), StringBuilder)
        End Get
        Set(ByVal value As StringBuilder)
            m_privateType.SetStaticField("$STATIC$FindFirstLineHeight$01EE$outgoing", value)
        End Set
    End Property

    ''' <summary>
    ''' Initialization flag for the FindFirstLineHeight outgoing local.
    ''' </summary>
    <Shadowing("$STATIC$FindFirstLineHeight$01EE$outgoing$Init")>
    Public Shared Property FindFirstLineHeightOutgoingInit As StaticLocalInitFlag
        Get
            Return DirectCast(m_privateType.GetStaticField("$STATIC$FindFirstLineHeight$01EE$outgoing$Init"), StaticLocalInitFlag)
        End Get
        Set(ByVal value As StaticLocalInitFlag)
            m_privateType.SetStaticField("$STATIC$FindFirstLineHeight$01EE$outgoing$Init", value)
        End Set
    End Property

    ''' <summary>
    ''' Mirrors the nested TagObject type; the + in the name marks nesting, as reflection writes it.
    ''' There is no parameterless constructor here, so tests must wrap an existing TagObject through
    ''' AttachShadow.
    ''' </summary>
    <Shadowing("Lorvonia.TTSessionLibrary.HTMLUtilities+TagObject")>
    Public Class TagObject
        Inherits BaseShadow

        ''' <summary>
        ''' This is declared again inside the nested class, so within TagObject the name refers to
        ''' the TagObject type handle, not the outer HTMLUtilities one.
        ''' </summary>
        Protected Shared m_privateType As PrivateType

        Shared Sub New()
            ' Resolved independently of the outer class. A failure here affects only this accessor
            ' and the classes nested in it.
            m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.HTMLUtilities+TagObject")
        End Sub

        Public Sub New(ByVal privateObject As PrivateObject)
            MyBase.New(privateObject)
        End Sub

        Public Shared ReadOnly Property ShadowedType As PrivateType
            Get
                Return m_privateType
            End Get
        End Property

        ''' <summary>
        ''' The returned wrapper holds one target instance. Every instance member below acts on that
        ''' same object.
        ''' </summary>
        Public Shared Function AttachShadow(ByVal target As Object) As HTMLUtilities_Accessor.TagObject
            Return New HTMLUtilities_Accessor.TagObject(New PrivateObject(target, m_privateType))
        End Function

        <Shadowing("FindKey@2")>
        Public Function FindKey(ByVal name As String, ByVal data As Dictionary(Of String, String)) As String
            Dim parameterTypes(1) As Type
            Dim args(1) As Object
            parameterTypes(0) = GetType(String)
            parameterTypes(1) = GetType(Dictionary(Of String, String))
            args(0) = name
            args(1) = data
            ' Instance calls go through m_privateObject, inherited from BaseShadow and bound to
            ' the wrapped TagObject. The dictionary argument is passed as the same object the
            ' caller holds.
            Return DirectCast(m_privateObject.Invoke("FindKey", parameterTypes, args), String)
        End Function

        <Shadowing("FindKeyValue@1")>
        Public Function FindKeyValue(ByVal name As String) As String
            Dim parameterTypes(0) As Type
            Dim args(0) As Object
            parameterTypes(0) = GetType(String)
            args(0) = name
            Return DirectCast(m_privateObject.Invoke("FindKeyValue", parameterTypes, args), String)
        End Function

        <Shadowing("HasClass@1")>
        Public Function HasClass(ByVal className As String) As Boolean
            Dim parameterTypes(0) As Type
            Dim args(0) As Object
            parameterTypes(0) = GetType(String)
            args(0) = className
            ' DirectCast unboxes the Boolean that Invoke returns as Object.
            Return DirectCast(m_privateObject.Invoke("HasClass", parameterTypes, args), Boolean)
        End Function

        <Shadowing("AddClass@1")>
        Public Sub AddClass(ByVal className As String)
            Dim parameterTypes(0) As Type
            Dim args(0) As Object
            parameterTypes(0) = GetType(String)
            args(0) = className
            ' The target is a Sub, so the result of Invoke is discarded. Any effect can only be
            ' observed through the fields exposed below.
            m_privateObject.Invoke("AddClass", parameterTypes, args)
        End Sub

        <Shadowing("RemoveClass@1")>
        Public Sub RemoveClass(ByVal className As String)
            Dim parameterTypes(0) As Type
            Dim args(0) As Object
            parameterTypes(0) = GetType(String)
            args(0) = className
            m_privateObject.Invoke("RemoveClass", parameterTypes, args)
        End Sub

        <Shadowing("Remove@1")>
        Public Sub Remove(ByVal name As String)
            Dim parameterTypes(0) As Type
            Dim args(0) As Object
            parameterTypes(0) = GetType(String)
            args(0) = name
            m_privateObject.Invoke("Remove", parameterTypes, args)
        End Sub

        <Shadowing("FixFontSizes@0")>
        Public Sub FixFontSizes()
            ' Dim x(-1) creates zero-length arrays. These tell the binder to choose the overload
            ' that takes no parameters.
            Dim parameterTypes(-1) As Type
            Dim args(-1) As Object
            m_privateObject.Invoke("FixFontSizes", parameterTypes, args)
        End Sub

        <Shadowing("ReadStyle@1")>
        Public Function ReadStyle(ByVal name As String) As String
            Dim parameterTypes(0) As Type
            Dim args(0) As Object
            parameterTypes(0) = GetType(String)
            args(0) = name
            Return DirectCast(m_privateObject.Invoke("ReadStyle", parameterTypes, args), String)
        End Function

        <Shadowing("SetAttribute@2")>
        Public Sub SetAttribute(ByVal name As String, ByRef value As String)
            Dim parameterTypes(1) As Type
            Dim args(1) As Object
            parameterTypes(0) = GetType(String)
            ' MakeByRefType marks the second parameter as ByRef String, so the binder finds the
            ' target's ByRef signature. A plain String type would not match it.
            parameterTypes(1) = BaseShadow.MakeByRefType(GetType(String))
            args(0) = name
            args(1) = value
            m_privateObject.Invoke("SetAttribute", parameterTypes, args)
            ' Reflection writes whatever the target assigned to its ByRef parameter back into
            ' args(1). Copying it out here is what updates the caller's variable; without this
            ' line the new value would stay only in the array.
            value = DirectCast(args(1), String)
        End Sub

        <Shadowing("SetStyle@2")>
        Public Sub SetStyle(ByVal name As String, ByVal value As String)
            Dim parameterTypes(1) As Type
            Dim args(1) As Object
            parameterTypes(0) = GetType(String)
            parameterTypes(1) = GetType(String)
            args(0) = name
            args(1) = value
            m_privateObject.Invoke("SetStyle", parameterTypes, args)
        End Sub

        <Shadowing("Write@1")>
        Public Sub Write(ByVal builder As StringBuilder)
            Dim parameterTypes(0) As Type
            Dim args(0) As Object
            parameterTypes(0) = GetType(StringBuilder)
            args(0) = builder
            ' The caller's builder is passed in, so anything the target appends ends up in it.
            m_privateObject.Invoke("Write", parameterTypes, args)
        End Sub

        <Shadowing("Dispose@0")>
        Public Sub Dispose()
            Dim parameterTypes(-1) As Type
            Dim args(-1) As Object
            ' Calls the target TagObject's own Dispose through reflection.
            m_privateObject.Invoke("Dispose", parameterTypes, args)
        End Sub

        <Shadowing("Name")>
        Public Property Name As String
            Get
                ' Read and written as a field, directly on the instance, bypassing any property
                ' logic on the target.
                Return DirectCast(m_privateObject.GetField("Name"), String)
            End Get
            Set(ByVal value As String)
                m_privateObject.SetField("Name", value)
            End Set
        End Property

        <Shadowing("Properties")>
        Public Property Properties As Dictionary(Of String, String)
            Get
                ' The field value is fetched directly. The following check wraps it in an accessor
                ' only when the declared type derives from BaseShadow; otherwise the same
                ' dictionary object is returned, and edits made through it change the target's
                ' state.
                Dim fieldValue As Object = m_privateObject.GetField("Properties")
                Dim fieldType As Type = GetType(Dictionary(Of String, String))
                If fieldType.IsSubclassOf(GetType(BaseShadow)) Then
                    Dim attachMethod As MethodInfo = fieldType.GetMethod("AttachShadow")
                    Dim attachArgs(0) As Object
                    attachArgs(0) = fieldValue
                    fieldValue = attachMethod.Invoke(Nothing, attachArgs)
                End If
                Return DirectCast(fieldValue, Dictionary(Of String, String))
            End Get
            Set(ByVal value As Dictionary(Of String, String))
                m_privateObject.SetField("Properties", value)
            End Set
        End Property

        <Shadowing("Styles")>
        Public Property Styles As Dictionary(Of String, String)
            Get
                ' Same read pattern as Properties. The returned dictionary is the target's own
                ' object.
                Dim fieldValue As Object = m_privateObject.GetField("Styles")
                Dim fieldType As Type = GetType(Dictionary(Of String, String))
                If fieldType.IsSubclassOf(GetType(BaseShadow)) Then
                    Dim attachMethod As MethodInfo = fieldType.GetMethod("AttachShadow")
                    Dim attachArgs(0) As Object
                    attachArgs(0) = fieldValue
                    fieldValue = attachMethod.Invoke(Nothing, attachArgs)
                End If
                Return DirectCast(fieldValue, Dictionary(Of String, String))
            End Get
            Set(ByVal value As Dictionary(Of String, String))
                m_privateObject.SetField("Styles", value)
            End Set
        End Property

        <Shadowing("Classes")>
        Public Property Classes As List(Of String)
            Get
                ' Same read pattern, for the list of class names held by the target.
                Dim fieldValue As Object = m_privateObject.GetField("Classes")
                Dim fieldType As Type = GetType(List(Of String))
                If fieldType.IsSubclassOf(GetType(BaseShadow)) Then
                    Dim attachMethod As MethodInfo = fieldType.GetMethod("AttachShadow")
                    Dim attachArgs(0) As Object
                    attachArgs(0) = fieldValue
                    fieldValue = attachMethod.Invoke(Nothing, attachArgs)
                End If
                Return DirectCast(fieldValue, List(Of String))
            End Get
            Set(ByVal value As List(Of String))
                m_privateObject.SetField("Classes", value)
            End Set
        End Property

        <Shadowing("EndTag")>
        Public Property EndTag As Boolean
            Get
                ' DirectCast unboxes the stored Boolean.
                Return DirectCast(m_privateObject.GetField("EndTag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                m_privateObject.SetField("EndTag", value)
            End Set
        End Property

        ''' <summary>
        ''' Mirrors the nested ReadStage type. It has an instance field value__ and named shared
        ''' fields, which is the layout of a .NET enum, so each wrapper holds one boxed value.
        ''' </summary>
        <Shadowing("Lorvonia.TTSessionLibrary.HTMLUtilities+TagObject+ReadStage")>
        Public Class ReadStage
            Inherits BaseShadow

            Protected Shared m_privateType As PrivateType

            Shared Sub New()
                m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.HTMLUtilities+TagObject+ReadStage")
            End Sub

            Public Sub New(ByVal privateObject As PrivateObject)
                MyBase.New(privateObject)
            End Sub

            ''' <summary>
            ''' Creates a new target through PrivateObject with no constructor arguments. For an
            ''' enum type, this gives its zero value.
            ''' </summary>
            Public Sub New()
                MyBase.New(New PrivateObject(m_privateType.ReferencedType, CType(Nothing, Object())))
            End Sub

            Public Shared ReadOnly Property ShadowedType As PrivateType
                Get
                    Return m_privateType
                End Get
            End Property

            Public Shared Function AttachShadow(ByVal target As Object) As HTMLUtilities_Accessor.TagObject.ReadStage
                Return New HTMLUtilities_Accessor.TagObject.ReadStage(New PrivateObject(target, m_privateType))
            End Function

            ''' <summary>
            ''' value__ holds the underlying Integer. Comparing two wrappers means comparing this
            ''' field, because each wrapper is a separate object.
            ''' </summary>
            <Shadowing("value__")>
            Public Property value__ As Integer
                Get
                    Return DirectCast(m_privateObject.GetField("value__"), Integer)
                End Get
                Set(ByVal value As Integer)
                    m_privateObject.SetField("value__", value)
                End Set
            End Property

            <Shadowing("NONE")>
            Public Shared ReadOnly Property NONE As HTMLUtilities_Accessor.TagObject.ReadStage
                Get
                    ' Reads the shared field and wraps it in a new accessor on every get. Two
                    ' reads of NONE therefore give different objects, and Is between them is
                    ' False. A Nothing field is returned as Nothing without wrapping.
                    Dim fieldValue As Object = m_privateType.GetStaticField("NONE")
                    Return If(fieldValue Is Nothing, DirectCast(fieldValue, HTMLUtilities_Accessor.TagObject.ReadStage), AttachShadow(fieldValue))
                End Get
            End Property

            <Shadowing("TAG_NAME")>
            Public Shared ReadOnly Property TAG_NAME As HTMLUtilities_Accessor.TagObject.ReadStage
                Get
                    ' Same read-and-wrap pattern as NONE. Compare results through value__.
                    Dim fieldValue As Object = m_privateType.GetStaticField("TAG_NAME")
                    Return If(fieldValue Is Nothing, DirectCast(fieldValue, HTMLUtilities_Accessor.TagObject.ReadStage), AttachShadow(fieldValue))
                End Get
            End Property

            <Shadowing("PROPERTY_NAME")>
            Public Shared ReadOnly Property PROPERTY_NAME As HTMLUtilities_Accessor.TagObject.ReadStage
                Get
                    Dim fieldValue As Object = m_privateType.GetStaticField("PROPERTY_NAME")
                    Return If(fieldValue Is Nothing, DirectCast(fieldValue, HTMLUtilities_Accessor.TagObject.ReadStage), AttachShadow(fieldValue))
                End Get
            End Property

            <Shadowing("PLAIN_PROPERTY_VALUE")>
            Public Shared ReadOnly Property PLAIN_PROPERTY_VALUE As HTMLUtilities_Accessor.TagObject.ReadStage
                Get
                    ' Same read-and-wrap pattern. Each get allocates a new wrapper.
                    Dim fieldValue As Object = m_privateType.GetStaticField("PLAIN_PROPERTY_VALUE")
                    Return If(fieldValue Is Nothing, DirectCast(fieldValue, HTMLUtilities_Accessor.TagObject.ReadStage), AttachShadow(fieldValue))
                End Get
            End Property

            <Shadowing("QUOTE_PROPERTY_VALUE")>
            Public Shared ReadOnly Property QUOTE_PROPERTY_VALUE As HTMLUtilities_Accessor.TagObject.ReadStage
                Get
                    Dim fieldValue As Object = m_privateType.GetStaticField("QUOTE_PROPERTY_VALUE")
                    ' Same read-and-wrap pattern as the other named values.
                    Return If(fieldValue Is Nothing, DirectCast(fieldValue, HTMLUtilities_Accessor.TagObject.ReadStage), AttachShadow(fieldValue))
                End Get
            End Property

            <Shadowing("SINGLE_QUOTE_PROPERTY_VALUE")>
            Public Shared ReadOnly Property SINGLE_QUOTE_PROPERTY_VALUE As HTMLUtilities_Accessor.TagObject.ReadStage
                Get
                    Dim fieldValue As Object = m_privateType.GetStaticField("SINGLE_QUOTE_PROPERTY_VALUE")
                    ' Same read-and-wrap pattern. The shared field is looked up by this exact
                    ' name.
                    Return If(fieldValue Is Nothing, DirectCast(fieldValue, HTMLUtilities_Accessor.TagObject.ReadStage), AttachShadow(fieldValue))
                End Get
            End Property

        End Class

    End Class

End Class
