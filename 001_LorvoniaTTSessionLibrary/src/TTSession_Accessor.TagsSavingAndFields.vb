' Exposes a session object's tag operations, save routines, properties and private fields to unit
' tests by forwarding each member to the wrapped instance held in m_privateObject, inherited from
' BaseShadow. Methods and property accessors build two parallel arrays, one of parameter types and
' one of argument values, and pass them to Invoke with the target member's name, so the exact
' overload is chosen by declared type rather than by the runtime types of the arguments. Property
' getters and setters reach the wrapped get_ and set_ methods this way. The underscore-named
' members and Key instead read and write fields directly with GetField and SetField, so no
' property logic runs. Results come back as Object and are converted with CType to the declared
' return type. All members act on the same wrapped instance, so a change made through one member
' is made on the object that later members read.
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Microsoft.VisualStudio.TestTools.UnitTesting

Partial Public Class TTSession_Accessor
	Inherits BaseShadow
	Implements ITTQuestionList_Accessor
	
    ''' <summary>
    ''' Forwards to the two-parameter SetTags of the wrapped object, passing both values as given,
    ''' including a Nothing delimiter. The text after @ in each method's shadowing name matches its
    ''' parameter count, here 2, in every method entry in this file.
    ''' </summary>
    <ShadowingAttribute("SetTags@2")>  _
    Public Overloads Sub SetTags(ByVal sNewTags As String, <[Optional]()> ByVal sDelimiter As String)
        ' A VB array bound is the upper index, so Type(1) has two slots, 0 and 1, one per
        ' parameter. Values must follow the target's parameter order: with two String slots a swap
        ' would still match the signature and would silently exchange the tag text and the
        ' delimiter.
        Dim o as Type() = new Type(1){}
        Dim x as Object() = new Object(1){}

        o(0) = GetType(String)
        o(1) = GetType(String)
        x(0) = sNewTags
        x(1) = sDelimiter
        ' Explicit types in o let Invoke resolve the overload even when an argument is Nothing,
        ' because a Nothing value has no runtime type to match on.
        m_privateObject.Invoke("SetTags", CType(o,Type()), CType(x,Object()))
    End Sub
    
    ''' <summary>
    ''' Clears tags by calling the wrapped ClearTags, which takes no arguments.
    ''' </summary>
    <ShadowingAttribute("ClearTags@0")>  _
    Public Overloads Sub ClearTags()
        ' A bound of -1 yields zero-length arrays, which describe the parameterless signature of
        ' ClearTags.
        Dim o as Type() = new Type(-1){}
        Dim x as Object() = new Object(-1){}
        m_privateObject.Invoke("ClearTags", CType(o,Type()), CType(x,Object()))
    End Sub
    
    ''' <summary>
    ''' Adds one tag through the wrapped AddTag; the single String in o(0) selects the one-parameter
    ''' overload.
    ''' </summary>
    <ShadowingAttribute("AddTag@1")>  _
    Public Overloads Sub AddTag(ByVal sTag As String)
        Dim o as Type() = new Type(0){}
        Dim x as Object() = new Object(0){}

        o(0) = GetType(String)
        x(0) = sTag
        m_privateObject.Invoke("AddTag", CType(o,Type()), CType(x,Object()))
    End Sub
    
    ''' <summary>
    ''' RemoveTag is forwarded like AddTag. How an absent or duplicated tag is handled, including
    ''' any exception, is decided by the wrapped method and reaches the caller from there.
    ''' </summary>
    <ShadowingAttribute("RemoveTag@1")>  _
    Public Overloads Sub RemoveTag(ByVal sTag As String)
        Dim o as Type() = new Type(0){}
        Dim x as Object() = new Object(0){}

        o(0) = GetType(String)
        x(0) = sTag
        m_privateObject.Invoke("RemoveTag", CType(o,Type()), CType(x,Object()))
    End Sub
    
    ''' <summary>
    ''' Reading the property calls the wrapped method get_Tags with no parameters.
    ''' </summary>
    <ShadowingAttribute("Tags")>  _
    Public Overloads ReadOnly Property Tags() As System.Collections.Generic.IEnumerable(Of String)
        Get
            Dim o as Type() = new Type(-1){}
            Dim x as Object() = new Object(-1){}
            ' CType only converts the reference. It fails with InvalidCastException if the
            ' returned object is not an IEnumerable(Of String), and it yields Nothing when the
            ' getter returns Nothing.
            Return CType(m_privateObject.Invoke("get_Tags", CType(o,Type()), CType(x,Object())),System.Collections.Generic.IEnumerable(Of String))
        End Get
    End Property
    
    <ShadowingAttribute("get_Tag@1")>  _
    Public Overloads ReadOnly Property Tag(ByVal index As Integer) As String
        Get
            Dim o as Type() = new Type(0){}
            Dim x as Object() = new Object(0){}

            ' The index is boxed into x(0) under the declared Integer type. A call such as Tag(2)
            ' sends get_Tag the value 2, and any range check is left to the wrapped getter.
            o(0) = GetType(Integer)
            x(0) = index
            Return CType(m_privateObject.Invoke("get_Tag", CType(o,Type()), CType(x,Object())),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the wrapped object's own TTSession result, not an accessor. A test that needs
    ''' private members of the copy has to wrap that copy separately.
    ''' </summary>
    <ShadowingAttribute("CopySession@0")>  _
    Public Overloads Function CopySession() As Global.Lorvonia.TTSessionLibrary.TTSession
        Dim o as Type() = new Type(-1){}
        Dim x as Object() = new Object(-1){}
        Return CType(m_privateObject.Invoke("CopySession", CType(o,Type()), CType(x,Object())),Global.Lorvonia.TTSessionLibrary.TTSession)
    End Function
    
    ''' <summary>
    ''' Returns the MemoryStream produced by the wrapped Save as is; CType adds nothing beyond the
    ''' reference cast.
    ''' </summary>
    <ShadowingAttribute("Save@0")>  _
    Public Overloads Function Save() As System.IO.MemoryStream
        Dim o as Type() = new Type(-1){}
        Dim x as Object() = new Object(-1){}
        Return CType(m_privateObject.Invoke("Save", CType(o,Type()), CType(x,Object())),System.IO.MemoryStream)
    End Function
    
    ''' <summary>
    ''' The wrapped SaveProperties takes its writer ByRef, so this wrapper is ByRef too and must
    ''' describe the parameter as a by-reference type.
    ''' </summary>
    <ShadowingAttribute("SaveProperties@1")>  _
    Public Overloads Sub SaveProperties(ByRef xWriter As System.Xml.XmlWriter)
        Dim o as Type() = new Type(0){}
        Dim x as Object() = new Object(0){}

        ' MakeByRefType turns XmlWriter into XmlWriter&, the type reflection uses for a ByRef
        ' parameter. A plain GetType(XmlWriter) would not match that signature.
        o(0) = GetType(System.Xml.XmlWriter).MakeByRefType()
        x(0) = xWriter
        m_privateObject.Invoke("SaveProperties", CType(o,Type()), CType(x,Object()))

        ' Reflection writes any value the target assigned to a ByRef parameter back into the
        ' argument array. Copying x(0) into xWriter therefore hands a replaced writer back to the
        ' caller; without this step the caller would keep its old reference.
        xWriter = CType(x(0),System.Xml.XmlWriter)
    End Sub
    
    ''' <summary>
    ''' SaveResponders differs from the other writer-taking helpers here because it takes the writer
    ''' ByVal. There is no MakeByRefType and no copy back from x(0), so a writer replaced inside the
    ''' wrapped method is not seen by the caller.
    ''' </summary>
    <ShadowingAttribute("SaveResponders@1")>  _
    Public Overloads Sub SaveResponders(ByVal xWriter As System.Xml.XmlWriter)
        Dim o as Type() = new Type(0){}
        Dim x as Object() = new Object(0){}

        ' A plain XmlWriter type is used here to match the ByVal parameter; an XmlWriter& entry
        ' would describe a different signature.
        o(0) = GetType(System.Xml.XmlWriter)
        x(0) = xWriter
        m_privateObject.Invoke("SaveResponders", CType(o,Type()), CType(x,Object()))
    End Sub
    
    ''' <summary>
    ''' Two-parameter form: the writer ByRef plus a Boolean flag, which is boxed into x(1) and
    ''' forwarded unchanged.
    ''' </summary>
    <ShadowingAttribute("SaveQuestionList@2")>  _
    Public Overloads Sub SaveQuestionList(ByRef xWriter As System.Xml.XmlWriter, <[Optional]()> ByVal isQuestionList As Boolean)
        Dim o as Type() = new Type(1){}
        Dim x as Object() = new Object(1){}

        ' Only slot 0 is by-reference. Slot 1 stays a plain Boolean because the flag is passed
        ' ByVal, so the type array mixes XmlWriter& and Boolean in parameter order.
        o(0) = GetType(System.Xml.XmlWriter).MakeByRefType()
        o(1) = GetType(Boolean)
        x(0) = xWriter
        x(1) = isQuestionList
        m_privateObject.Invoke("SaveQuestionList", CType(o,Type()), CType(x,Object()))

        ' Only x(0) is read back; x(1) is ignored because a ByVal flag cannot carry a value back.
        xWriter = CType(x(0),System.Xml.XmlWriter)
    End Sub
    
    ''' <summary>
    ''' SaveVersions, SaveQuestionGroups, SaveNarratives and SaveMessages follow the SaveProperties
    ''' pattern: a ByRef writer, a by-reference type slot, and a copy back after the call. Each is
    ''' forwarded on its own, and this class enforces no order between them.
    ''' </summary>
    <ShadowingAttribute("SaveVersions@1")>  _
    Public Overloads Sub SaveVersions(ByRef xWriter As System.Xml.XmlWriter)
        Dim o as Type() = new Type(0){}
        Dim x as Object() = new Object(0){}

        o(0) = GetType(System.Xml.XmlWriter).MakeByRefType()
        x(0) = xWriter
        m_privateObject.Invoke("SaveVersions", CType(o,Type()), CType(x,Object()))

        xWriter = CType(x(0),System.Xml.XmlWriter)
    End Sub
    
    ''' <summary>
    ''' Passing Nothing as xWriter still resolves the overload, because the type comes from o(0)
    ''' rather than from the argument. What happens with a missing writer is up to the wrapped
    ''' method.
    ''' </summary>
    <ShadowingAttribute("SaveQuestionGroups@1")>  _
    Public Overloads Sub SaveQuestionGroups(ByRef xWriter As System.Xml.XmlWriter)
        Dim o as Type() = new Type(0){}
        Dim x as Object() = new Object(0){}

        o(0) = GetType(System.Xml.XmlWriter).MakeByRefType()
        x(0) = xWriter
        m_privateObject.Invoke("SaveQuestionGroups", CType(o,Type()), CType(x,Object()))

        xWriter = CType(x(0),System.Xml.XmlWriter)
    End Sub
    
    ''' <summary>
    ''' If the wrapped method swaps in a different writer, the copy back after Invoke hands it to
    ''' the caller, so the caller's variable can change across this call.
    ''' </summary>
    <ShadowingAttribute("SaveNarratives@1")>  _
    Public Overloads Sub SaveNarratives(ByRef xWriter As System.Xml.XmlWriter)
        Dim o as Type() = new Type(0){}
        Dim x as Object() = new Object(0){}

        o(0) = GetType(System.Xml.XmlWriter).MakeByRefType()
        x(0) = xWriter
        m_privateObject.Invoke("SaveNarratives", CType(o,Type()), CType(x,Object()))

        xWriter = CType(x(0),System.Xml.XmlWriter)
    End Sub
    
    <ShadowingAttribute("SaveMessages@1")>  _
    Public Overloads Sub SaveMessages(ByRef xWriter As System.Xml.XmlWriter)
        Dim o as Type() = new Type(0){}
        Dim x as Object() = new Object(0){}

        o(0) = GetType(System.Xml.XmlWriter).MakeByRefType()
        x(0) = xWriter
        m_privateObject.Invoke("SaveMessages", CType(o,Type()), CType(x,Object()))

        xWriter = CType(x(0),System.Xml.XmlWriter)
    End Sub
    
    ''' <summary>
    ''' The getter calls get_Name with empty arrays, and the setter calls set_Name with the value as
    ''' its single String argument. Every property from here down to WasSaved follows this same
    ''' pair.
    ''' </summary>
    <ShadowingAttribute("Name")>  _
    Public Overloads Property Name() As String
        Get
            Dim o as Type() = new Type(-1){}
            Dim x as Object() = new Object(-1){}
            Return CType(m_privateObject.Invoke("get_Name", CType(o,Type()), CType(x,Object())),String)
        End Get
        Set
            ' A setter needs one type slot, Type(0), for the incoming value; the implicit value
            ' parameter of Set is what goes into x(0).
            Dim o as Type() = new Type(0){}
            Dim x as Object() = new Object(0){}

            o(0) = GetType(String)
            x(0) = value
            m_privateObject.Invoke("set_Name", CType(o,Type()), CType(x,Object()))
        End Set
    End Property
    
    <ShadowingAttribute("SessionID")>  _
    Public Overloads Property SessionID() As System.Guid
        Get
            Dim o as Type() = new Type(-1){}
            Dim x as Object() = new Object(-1){}
            ' For a value type such as Guid, Invoke returns a boxed value and CType unboxes it
            ' into the declared return type.
            Return CType(m_privateObject.Invoke("get_SessionID", CType(o,Type()), CType(x,Object())),System.Guid)
        End Get
        Set
            Dim o as Type() = new Type(0){}
            Dim x as Object() = new Object(0){}

            o(0) = GetType(System.Guid)
            x(0) = value
            m_privateObject.Invoke("set_SessionID", CType(o,Type()), CType(x,Object()))
        End Set
    End Property
    
    <ShadowingAttribute("SourceID")>  _
    Public Overloads Property SourceID() As String
        Get
            Dim o as Type() = new Type(-1){}
            Dim x as Object() = new Object(-1){}
            Return CType(m_privateObject.Invoke("get_SourceID", CType(o,Type()), CType(x,Object())),String)
        End Get
        Set
            Dim o as Type() = new Type(0){}
            Dim x as Object() = new Object(0){}

            o(0) = GetType(String)
            x(0) = value
            m_privateObject.Invoke("set_SourceID", CType(o,Type()), CType(x,Object()))
        End Set
    End Property
    
    ''' <summary>
    ''' The setter puts the enum type itself into o(0), so it matches the signature of
    ''' set_SessionType rather than one taking the underlying integer type.
    ''' </summary>
    <ShadowingAttribute("SessionType")>  _
    Public Overloads Property SessionType() As Lorvonia.TTSessionLibrary.TTSessionType
        Get
            Dim o as Type() = new Type(-1){}
            Dim x as Object() = new Object(-1){}
            ' The boxed enum from get_SessionType is unboxed back to TTSessionType by CType.
            Return CType(m_privateObject.Invoke("get_SessionType", CType(o,Type()), CType(x,Object())),Lorvonia.TTSessionLibrary.TTSessionType)
        End Get
        Set
            Dim o as Type() = new Type(0){}
            Dim x as Object() = new Object(0){}

            o(0) = GetType(Lorvonia.TTSessionLibrary.TTSessionType)
            x(0) = value
            m_privateObject.Invoke("set_SessionType", CType(o,Type()), CType(x,Object()))
        End Set
    End Property
    
    <ShadowingAttribute("ProductName")>  _
    Public Overloads Property ProductName() As String
        Get
            Dim o as Type() = new Type(-1){}
            Dim x as Object() = new Object(-1){}
            Return CType(m_privateObject.Invoke("get_ProductName", CType(o,Type()), CType(x,Object())),String)
        End Get
        Set
            Dim o as Type() = new Type(0){}
            Dim x as Object() = new Object(0){}

            o(0) = GetType(String)
            x(0) = value
            m_privateObject.Invoke("set_ProductName", CType(o,Type()), CType(x,Object()))
        End Set
    End Property
    
    <ShadowingAttribute("ProductVersion")>  _
    Public Overloads Property ProductVersion() As String
        Get
            Dim o as Type() = new Type(-1){}
            Dim x as Object() = new Object(-1){}
            Return CType(m_privateObject.Invoke("get_ProductVersion", CType(o,Type()), CType(x,Object())),String)
        End Get
        Set
            Dim o as Type() = new Type(0){}
            Dim x as Object() = new Object(0){}

            o(0) = GetType(String)
            x(0) = value
            m_privateObject.Invoke("set_ProductVersion", CType(o,Type()), CType(x,Object()))
        End Set
    End Property
    
    ''' <summary>
    ''' Date values cross as boxed DateTime, so the value sent is the caller's own, Kind included,
    ''' with no conversion in this wrapper.
    ''' </summary>
    <ShadowingAttribute("CreationDate")>  _
    Public Overloads Property CreationDate() As Date
        Get
            Dim o as Type() = new Type(-1){}
            Dim x as Object() = new Object(-1){}
            Return CType(m_privateObject.Invoke("get_CreationDate", CType(o,Type()), CType(x,Object())),Date)
        End Get
        Set
            Dim o as Type() = new Type(0){}
            Dim x as Object() = new Object(0){}

            o(0) = GetType(Date)
            x(0) = value
            m_privateObject.Invoke("set_CreationDate", CType(o,Type()), CType(x,Object()))
        End Set
    End Property
    
    <ShadowingAttribute("QuestionListDate")>  _
    Public Overloads Property QuestionListDate() As Date
        Get
            Dim o as Type() = new Type(-1){}
            Dim x as Object() = new Object(-1){}
            Return CType(m_privateObject.Invoke("get_QuestionListDate", CType(o,Type()), CType(x,Object())),Date)
        End Get
        Set
            Dim o as Type() = new Type(0){}
            Dim x as Object() = new Object(0){}

            o(0) = GetType(Date)
            x(0) = value
            m_privateObject.Invoke("set_QuestionListDate", CType(o,Type()), CType(x,Object()))
        End Set
    End Property
    
    <ShadowingAttribute("OperatingSystem")>  _
    Public Overloads Property OperatingSystem() As String
        Get
            Dim o as Type() = new Type(-1){}
            Dim x as Object() = new Object(-1){}
            Return CType(m_privateObject.Invoke("get_OperatingSystem", CType(o,Type()), CType(x,Object())),String)
        End Get
        Set
            Dim o as Type() = new Type(0){}
            Dim x as Object() = new Object(0){}

            o(0) = GetType(String)
            x(0) = value
            m_privateObject.Invoke("set_OperatingSystem", CType(o,Type()), CType(x,Object()))
        End Set
    End Property
    
    <ShadowingAttribute("Simulated")>  _
    Public Overloads Property Simulated() As Boolean
        Get
            Dim o as Type() = new Type(-1){}
            Dim x as Object() = new Object(-1){}
            ' A boxed Boolean comes back from get_Simulated and CType unboxes it. Under VB
            ' conversion rules a Nothing result would become False instead of raising an error.
            Return CType(m_privateObject.Invoke("get_Simulated", CType(o,Type()), CType(x,Object())),Boolean)
        End Get
        Set
            Dim o as Type() = new Type(0){}
            Dim x as Object() = new Object(0){}

            o(0) = GetType(Boolean)
            x(0) = value
            m_privateObject.Invoke("set_Simulated", CType(o,Type()), CType(x,Object()))
        End Set
    End Property
    
    <ShadowingAttribute("Merged")>  _
    Public Overloads Property Merged() As Boolean
        Get
            Dim o as Type() = new Type(-1){}
            Dim x as Object() = new Object(-1){}
            Return CType(m_privateObject.Invoke("get_Merged", CType(o,Type()), CType(x,Object())),Boolean)
        End Get
        Set
            Dim o as Type() = new Type(0){}
            Dim x as Object() = new Object(0){}

            o(0) = GetType(Boolean)
            x(0) = value
            m_privateObject.Invoke("set_Merged", CType(o,Type()), CType(x,Object()))
        End Set
    End Property
    
    <ShadowingAttribute("FileName")>  _
    Public Overloads Property FileName() As String
        Get
            Dim o as Type() = new Type(-1){}
            Dim x as Object() = new Object(-1){}
            Return CType(m_privateObject.Invoke("get_FileName", CType(o,Type()), CType(x,Object())),String)
        End Get
        Set
            Dim o as Type() = new Type(0){}
            Dim x as Object() = new Object(0){}

            o(0) = GetType(String)
            x(0) = value
            m_privateObject.Invoke("set_FileName", CType(o,Type()), CType(x,Object()))
        End Set
    End Property
    
    ''' <summary>
    ''' CurrentQuestion returns and accepts the wrapped library's TTQuestion objects directly, not
    ''' accessor wrappers, so tests use each question's public surface.
    ''' </summary>
    <ShadowingAttribute("CurrentQuestion")>  _
    Public Overloads Property CurrentQuestion() As Global.Lorvonia.TTSessionLibrary.TTQuestion
        Get
            Dim o as Type() = new Type(-1){}
            Dim x as Object() = new Object(-1){}
            Return CType(m_privateObject.Invoke("get_CurrentQuestion", CType(o,Type()), CType(x,Object())),Global.Lorvonia.TTSessionLibrary.TTQuestion)
        End Get
        Set
            Dim o as Type() = new Type(0){}
            Dim x as Object() = new Object(0){}

            o(0) = GetType(Global.Lorvonia.TTSessionLibrary.TTQuestion)
            x(0) = value
            m_privateObject.Invoke("set_CurrentQuestion", CType(o,Type()), CType(x,Object()))
        End Set
    End Property
    
    <ShadowingAttribute("Description")>  _
    Public Overloads Property Description() As String
        Get
            Dim o as Type() = new Type(-1){}
            Dim x as Object() = new Object(-1){}
            Return CType(m_privateObject.Invoke("get_Description", CType(o,Type()), CType(x,Object())),String)
        End Get
        Set
            Dim o as Type() = new Type(0){}
            Dim x as Object() = new Object(0){}

            o(0) = GetType(String)
            x(0) = value
            m_privateObject.Invoke("set_Description", CType(o,Type()), CType(x,Object()))
        End Set
    End Property
    
    <ShadowingAttribute("OriginalVersion")>  _
    Public Overloads Property OriginalVersion() As String
        Get
            Dim o as Type() = new Type(-1){}
            Dim x as Object() = new Object(-1){}
            Return CType(m_privateObject.Invoke("get_OriginalVersion", CType(o,Type()), CType(x,Object())),String)
        End Get
        Set
            Dim o as Type() = new Type(0){}
            Dim x as Object() = new Object(0){}

            o(0) = GetType(String)
            x(0) = value
            m_privateObject.Invoke("set_OriginalVersion", CType(o,Type()), CType(x,Object()))
        End Set
    End Property
    
    <ShadowingAttribute("ControlNumber")>  _
    Public Overloads Property ControlNumber() As String
        Get
            Dim o as Type() = new Type(-1){}
            Dim x as Object() = new Object(-1){}
            Return CType(m_privateObject.Invoke("get_ControlNumber", CType(o,Type()), CType(x,Object())),String)
        End Get
        Set
            Dim o as Type() = new Type(0){}
            Dim x as Object() = new Object(0){}

            o(0) = GetType(String)
            x(0) = value
            m_privateObject.Invoke("set_ControlNumber", CType(o,Type()), CType(x,Object()))
        End Set
    End Property
    
    ''' <summary>
    ''' IsReadOnly is forwarded like any other property. This accessor applies no check of its own
    ''' for it, so whether other setters honour the flag depends on the wrapped members.
    ''' </summary>
    <ShadowingAttribute("IsReadOnly")>  _
    Public Overloads Property IsReadOnly() As Boolean
        Get
            Dim o as Type() = new Type(-1){}
            Dim x as Object() = new Object(-1){}
            Return CType(m_privateObject.Invoke("get_IsReadOnly", CType(o,Type()), CType(x,Object())),Boolean)
        End Get
        Set
            Dim o as Type() = new Type(0){}
            Dim x as Object() = new Object(0){}

            o(0) = GetType(Boolean)
            x(0) = value
            m_privateObject.Invoke("set_IsReadOnly", CType(o,Type()), CType(x,Object()))
        End Set
    End Property
    
    <ShadowingAttribute("CurrentNarrative")>  _
    Public Overloads Property CurrentNarrative() As Global.Lorvonia.TTSessionLibrary.TTNarrative
        Get
            Dim o as Type() = new Type(-1){}
            Dim x as Object() = new Object(-1){}
            Return CType(m_privateObject.Invoke("get_CurrentNarrative", CType(o,Type()), CType(x,Object())),Global.Lorvonia.TTSessionLibrary.TTNarrative)
        End Get
        Set
            Dim o as Type() = new Type(0){}
            Dim x as Object() = new Object(0){}

            o(0) = GetType(Global.Lorvonia.TTSessionLibrary.TTNarrative)
            x(0) = value
            m_privateObject.Invoke("set_CurrentNarrative", CType(o,Type()), CType(x,Object()))
        End Set
    End Property
    
    ''' <summary>
    ''' The type in o(0) must be TTQuestionListTemplate exactly, or Invoke cannot match the
    ''' signature of set_Template.
    ''' </summary>
    <ShadowingAttribute("Template")>  _
    Public Overloads Property Template() As Global.Lorvonia.TTSessionLibrary.TTQuestionListTemplate
        Get
            Dim o as Type() = new Type(-1){}
            Dim x as Object() = new Object(-1){}
            Return CType(m_privateObject.Invoke("get_Template", CType(o,Type()), CType(x,Object())),Global.Lorvonia.TTSessionLibrary.TTQuestionListTemplate)
        End Get
        Set
            Dim o as Type() = new Type(0){}
            Dim x as Object() = new Object(0){}

            o(0) = GetType(Global.Lorvonia.TTSessionLibrary.TTQuestionListTemplate)
            x(0) = value
            m_privateObject.Invoke("set_Template", CType(o,Type()), CType(x,Object()))
        End Set
    End Property
    
    <ShadowingAttribute("Anonymous")>  _
    Public Overloads Property Anonymous() As Boolean
        Get
            Dim o as Type() = new Type(-1){}
            Dim x as Object() = new Object(-1){}
            Return CType(m_privateObject.Invoke("get_Anonymous", CType(o,Type()), CType(x,Object())),Boolean)
        End Get
        Set
            Dim o as Type() = new Type(0){}
            Dim x as Object() = new Object(0){}

            o(0) = GetType(Boolean)
            x(0) = value
            m_privateObject.Invoke("set_Anonymous", CType(o,Type()), CType(x,Object()))
        End Set
    End Property
    
    <ShadowingAttribute("WorkingDirectory")>  _
    Public Overloads Property WorkingDirectory() As String
        Get
            Dim o as Type() = new Type(-1){}
            Dim x as Object() = new Object(-1){}
            Return CType(m_privateObject.Invoke("get_WorkingDirectory", CType(o,Type()), CType(x,Object())),String)
        End Get
        Set
            Dim o as Type() = new Type(0){}
            Dim x as Object() = new Object(0){}

            o(0) = GetType(String)
            x(0) = value
            m_privateObject.Invoke("set_WorkingDirectory", CType(o,Type()), CType(x,Object()))
        End Set
    End Property
    
    <ShadowingAttribute("WasSaved")>  _
    Public Overloads Property WasSaved() As Boolean
        Get
            Dim o as Type() = new Type(-1){}
            Dim x as Object() = new Object(-1){}
            Return CType(m_privateObject.Invoke("get_WasSaved", CType(o,Type()), CType(x,Object())),Boolean)
        End Get
        Set
            Dim o as Type() = new Type(0){}
            Dim x as Object() = new Object(0){}

            o(0) = GetType(Boolean)
            x(0) = value
            m_privateObject.Invoke("set_WasSaved", CType(o,Type()), CType(x,Object()))
        End Set
    End Property
    
    ''' <summary>
    ''' From here on, members bypass the wrapped object's properties. GetField and SetField read and
    ''' write the named field by reflection, so no setter validation or side effects run, and the
    ''' name string must match the field exactly.
    ''' </summary>
    <ShadowingAttribute("_participantList")>  _
    Public Property _participantList() As Global.Lorvonia.TTSessionLibrary.TTParticipantList
        Get
            ' CType here is only a reference cast, so a field holding Nothing comes back as
            ' Nothing.
            Return CType(m_privateObject.GetField("_participantList"),Global.Lorvonia.TTSessionLibrary.TTParticipantList)
        End Get
        Set
            m_privateObject.SetField("_participantList", CType(value,Global.Lorvonia.TTSessionLibrary.TTParticipantList))
        End Set
    End Property
    
    ''' <summary>
    ''' This member has no setter, so tests can read the field through it but cannot replace the
    ''' sorted list.
    ''' </summary>
    <ShadowingAttribute("_questionListSource")>  _
    Public ReadOnly Property _questionListSource() As System.Collections.Generic.SortedList(Of String, String)
        Get
            ' value has no As clause, so it is an Object and can hold either the raw field or a
            ' shadow wrapper.
            Dim value
            value = m_privateObject.GetField("_questionListSource")
            Dim t1 = GetType(System.Collections.Generic.SortedList(Of String, String))
            ' If the declared type derives from BaseShadow, the static non-public AttachShadow on
            ' that type wraps the raw value. Otherwise the raw field value passes through
            ' unchanged.
            If (t1.IsSubclassOf(GetType(Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow))) Then
                Dim mi0 As MethodInfo = t1.GetMethod("AttachShadow", BindingFlags.Static Or BindingFlags.NonPublic)
                ' Invoke with Nothing as its target calls AttachShadow as a static method, and the
                ' one-element array supplies its single argument.
                value = mi0.Invoke(Nothing, New Object(0) {value})
            End If
            Return CType(value,System.Collections.Generic.SortedList(Of String, String))
        End Get
    End Property
    
    ''' <summary>
    ''' Same read pattern with the BaseShadow check as above, but this member also has a setter that
    ''' replaces the whole _tags list.
    ''' </summary>
    <ShadowingAttribute("_tags")>  _
    Public Property _tags() As System.Collections.Generic.List(Of String)
        Get
            Dim value
            value = m_privateObject.GetField("_tags")
            Dim t1 = GetType(System.Collections.Generic.List(Of String))
            If (t1.IsSubclassOf(GetType(Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow))) Then
                Dim mi0 As MethodInfo = t1.GetMethod("AttachShadow", BindingFlags.Static Or BindingFlags.NonPublic)
                value = mi0.Invoke(Nothing, New Object(0) {value})
            End If
            Return CType(value,System.Collections.Generic.List(Of String))
        End Get
        Set
            ' SetField stores the given list reference in the field, and Nothing is stored as
            ' well.
            m_privateObject.SetField("_tags", CType(value,System.Collections.Generic.List(Of String)))
        End Set
    End Property
    
    ''' <summary>
    ''' Key is reached by its exact field name; unlike its neighbours it has no leading underscore,
    ''' and the string must still match.
    ''' </summary>
    <ShadowingAttribute("Key")>  _
    Public Property Key() As Long
        Get
            Return CType(m_privateObject.GetField("Key"),Long)
        End Get
        Set
            m_privateObject.SetField("Key", CType(value,Long))
        End Set
    End Property
    
    ''' <summary>
    ''' Boolean field read and written directly, bypassing any property that may guard it in the
    ''' wrapped type.
    ''' </summary>
    <ShadowingAttribute("_acceptNewDevices")>  _
    Public Property _acceptNewDevices() As Boolean
        Get
            Return CType(m_privateObject.GetField("_acceptNewDevices"),Boolean)
        End Get
        Set
            m_privateObject.SetField("_acceptNewDevices", CType(value,Boolean))
        End Set
    End Property
    
    ''' <summary>
    ''' Guid field stored and returned by reflection; CType unboxes it on the way out.
    ''' </summary>
    <ShadowingAttribute("_repositoryID")>  _
    Public Property _repositoryID() As System.Guid
        Get
            Return CType(m_privateObject.GetField("_repositoryID"),System.Guid)
        End Get
        Set
            m_privateObject.SetField("_repositoryID", CType(value,System.Guid))
        End Set
    End Property
    
    ''' <summary>
    ''' Holds a TTSessionMetaData object reached directly by field name, with no accessor wrapping.
    ''' </summary>
    <ShadowingAttribute("_metaData")>  _
    Public Property _metaData() As Global.Lorvonia.TTSessionLibrary.TTSessionMetaData
        Get
            Return CType(m_privateObject.GetField("_metaData"),Global.Lorvonia.TTSessionLibrary.TTSessionMetaData)
        End Get
        Set
            m_privateObject.SetField("_metaData", CType(value,Global.Lorvonia.TTSessionLibrary.TTSessionMetaData))
        End Set
    End Property
    
    ''' <summary>
    ''' History has no namespace qualifier here, so it resolves through the imports visible to this
    ''' file.
    ''' </summary>
    <ShadowingAttribute("_history")>  _
    Public Property _history() As History
        Get
            Return CType(m_privateObject.GetField("_history"),History)
        End Get
        Set
            m_privateObject.SetField("_history", CType(value,History))
        End Set
    End Property
    
    ''' <summary>
    ''' Declared read-only like _questionListSource and keyed by Guid; the same BaseShadow check
    ''' runs before the cast.
    ''' </summary>
    <ShadowingAttribute("_rankingDatas")>  _
    Public ReadOnly Property _rankingDatas() As System.Collections.Generic.SortedList(Of System.Guid, Global.Lorvonia.TTSessionLibrary.TTRankingData)
        Get
            Dim value
            value = m_privateObject.GetField("_rankingDatas")
            Dim t1 = GetType(System.Collections.Generic.SortedList(Of System.Guid, Global.Lorvonia.TTSessionLibrary.TTRankingData))
            If (t1.IsSubclassOf(GetType(Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow))) Then
                Dim mi0 As MethodInfo = t1.GetMethod("AttachShadow", BindingFlags.Static Or BindingFlags.NonPublic)
                value = mi0.Invoke(Nothing, New Object(0) {value})
            End If
            Return CType(value,System.Collections.Generic.SortedList(Of System.Guid, Global.Lorvonia.TTSessionLibrary.TTRankingData))
        End Get
    End Property
    
    <ShadowingAttribute("_feedbackCount")>  _
    Public Property _feedbackCount() As Integer
        Get
            ' CType on the boxed field value applies VB conversion to produce the Integer.
            Return CType(m_privateObject.GetField("_feedbackCount"),Integer)
        End Get
        Set
            m_privateObject.SetField("_feedbackCount", CType(value,Integer))
        End Set
    End Property
    
    ''' <summary>
    ''' _questions and _questionsLookup are separate fields, one a list and one a String-keyed
    ''' sorted list. Replacing one through this accessor does not change the other.
    ''' </summary>
    <ShadowingAttribute("_questions")>  _
    Public Property _questions() As System.Collections.Generic.List(Of Global.Lorvonia.TTSessionLibrary.TTQuestion)
        Get
            Dim value
            value = m_privateObject.GetField("_questions")
            Dim t1 = GetType(System.Collections.Generic.List(Of Global.Lorvonia.TTSessionLibrary.TTQuestion))
            If (t1.IsSubclassOf(GetType(Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow))) Then
                Dim mi0 As MethodInfo = t1.GetMethod("AttachShadow", BindingFlags.Static Or BindingFlags.NonPublic)
                value = mi0.Invoke(Nothing, New Object(0) {value})
            End If
            Return CType(value,System.Collections.Generic.List(Of Global.Lorvonia.TTSessionLibrary.TTQuestion))
        End Get
        Set
            m_privateObject.SetField("_questions", CType(value,System.Collections.Generic.List(Of Global.Lorvonia.TTSessionLibrary.TTQuestion)))
        End Set
    End Property
    
    ''' <summary>
    ''' Same read pattern with the BaseShadow check, applied to the String-keyed question lookup.
    ''' </summary>
    <ShadowingAttribute("_questionsLookup")>  _
    Public Property _questionsLookup() As System.Collections.Generic.SortedList(Of String, Global.Lorvonia.TTSessionLibrary.TTQuestion)
        Get
            Dim value
            value = m_privateObject.GetField("_questionsLookup")
            Dim t1 = GetType(System.Collections.Generic.SortedList(Of String, Global.Lorvonia.TTSessionLibrary.TTQuestion))
            If (t1.IsSubclassOf(GetType(Microsoft.VisualStudio.TestTools.UnitTesting.BaseShadow))) Then
                Dim mi0 As MethodInfo = t1.GetMethod("AttachShadow", BindingFlags.Static Or BindingFlags.NonPublic)
                value = mi0.Invoke(Nothing, New Object(0) {value})
            End If
            Return CType(value,System.Collections.Generic.SortedList(Of String, Global.Lorvonia.TTSessionLibrary.TTQuestion))
        End Get
        Set
            ' SetField stores exactly the SortedList passed in, so its key comparer and contents
            ' are what the wrapped code sees afterwards.
            m_privateObject.SetField("_questionsLookup", CType(value,System.Collections.Generic.SortedList(Of String, Global.Lorvonia.TTSessionLibrary.TTQuestion)))
        End Set
    End Property
    
End Class
