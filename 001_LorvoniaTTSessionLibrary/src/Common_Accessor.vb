Option Strict Off
Option Explicit On



Imports Microsoft.VisualStudio.TestTools.UnitTesting
Imports System
Imports System.Reflection


'''<summary>
'''Common_Accessor shadow 
'''</summary>
<Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("Lorvonia.TTSessionLibrary.Common")> _
Public Class Common_Accessor

    Inherits BaseShadow

    ''' <summary>
    ''' The assembly name, version included, must match the library the tests load. If the type
    ''' cannot be resolved here, the shared initializer fails and every member of this accessor
    ''' throws on first use.
    ''' </summary>
    Protected Shared m_privateType As PrivateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.Common")

    '''<summary>
    '''Creates a shadow accessor for the Common class as it 
    '''exists in the Private fields. This field is the containing type and is used for static methods, and
    '''fields.
    '''</summary>
    '''<param name="o">The object to shadow. This should only be a System.Type for static accessors.</param>
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub

    '''<summary>
    '''Gets the PrivateType object to access Private static fields and methods.
    '''</summary>
    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property

    '''<summary>
    '''Attaches an accessor to object 'o'
    '''</summary>
    '''<param name="o">The object to shadow. This should be any class or base class in the heirarchy of the 'this' pointer.</param>
    Public Shared Function AttachShadow(ByVal o As Object) As Common_Accessor
        ' Passing m_privateType makes member lookup use Common rather than the runtime type of o,
        ' so this also works when o is a derived type.
        Return New Common_Accessor(New PrivateObject(o, m_privateType))
    End Function

    '''<summary>
    '''GetAttrValue shadow: Return an attribute value as a string. This method hides any NullReferenceExceptions
    '''that occur and if there are any, will return an empty string otherwise it removes
    '''any extra spaces around the value
    '''</summary>
    '''<param name="oNode"></param>
    '''<returns></returns>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetAttrValue@1")> _
   Public Shared Function GetAttrValue(ByVal oNode As System.Xml.XmlAttribute) As String
        Dim ret As String
        ' In Visual Basic, Dim x(0) holds one element, so both arrays have length 1: one slot per
        ' parameter of the private method.
        Dim paramTypes(0) As System.Type
        Dim paramValues(0) As Object

        ' The type array picks the private method by exact signature. It must list that method's
        ' parameter types in order, or no method is found.
        paramTypes(0) = GetType(System.Xml.XmlAttribute)
        paramValues(0) = oNode
        ' InvokeStatic returns Object. With Option Strict Off this assignment converts it to
        ' String implicitly.
        ret = m_privateType.InvokeStatic("GetAttrValue", paramTypes, paramValues)
        GetAttrValue = ret
    End Function

    '''<summary>
    '''GetDouble shadow: Parse a value as a double, any errors return 0
    '''</summary>
    '''<param name="sValue"></param>
    '''<returns></returns>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetDouble@1")> _
    Public Shared Function GetDouble(ByVal sValue As String) As Double
        Dim ret As Double
        Dim paramTypes(0) As System.Type
        Dim paramValues(0) As Object

        paramTypes(0) = GetType(String)
        paramValues(0) = sValue
        ret = m_privateType.InvokeStatic("GetDouble", paramTypes, paramValues)
        GetDouble = ret
    End Function

    '''<summary>
    '''ReadBoolean shadow: the event writers and the presentation application use different values to represent Boolean data;
    '''Common.ReadBoolean reads "1", "-1", "true", "t", "y" and "yes" (any case) as True and any other value as False
    '''</summary>
    '''<param name="sValue"></param>
    '''<returns></returns>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ReadBoolean@1")> _
    Public Shared Function ReadBoolean(ByVal sValue As String) As Boolean
        Dim ret As Boolean
        Dim paramTypes(0) As System.Type
        Dim paramValues(0) As Object

        paramTypes(0) = GetType(String)
        paramValues(0) = sValue
        ret = m_privateType.InvokeStatic("ReadBoolean", paramTypes, paramValues)
        ReadBoolean = ret
    End Function

    '''<summary>
    '''GetFieldName shadow: Return the recognized name for this response field number These are listed as 
    '''field names for the Field/Value data instead of field numbers, 
    '''for example: 0=First Name is stored as response-name="First Name" 
    '''Previously the writer dialog had better header"-ed names for these fields but the data recorded was not always the same; 
    '''e.g. the location data was not space delimited, it was a comma-delimited list without spaces; if users asked for alternate forms, 
    '''this will not be a problem once only the official field names are used --- but different columns will 
    '''confuse any reader. 
    '''Note that Field numbers below 14 are all hidden from users, was never 
    '''offered while Field numbers 10 and 11 are reserved for Poll names and Date.  Field 12 is only supposed to 
    '''be a tpname
    '''</summary>
    '''<param name="iField"></param>
    '''<returns></returns>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetFieldName@1")> _
    Public Shared Function GetFieldName(ByVal iField As Global.Lorvonia.TTSessionLibrary.TTStandardHeaders) As String
        Dim ret As String
        Dim paramTypes(0) As System.Type
        Dim paramValues(0) As Object

        paramTypes(0) = GetType(Global.Lorvonia.TTSessionLibrary.TTStandardHeaders)
        ' The type entry must be the enum type itself, not its underlying integer type, to match
        ' the private signature.
        paramValues(0) = iField
        ret = m_privateType.InvokeStatic("GetFieldName", paramTypes, paramValues)
        GetFieldName = ret
    End Function

    '''<summary>
    '''LookupFieldName shadow: return the TT Standard Header enum for the header name
    '''</summary>
    '''<param name="sField"></param>
    '''<returns></returns>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("LookupFieldName@1")> _
    Public Shared Function LookupFieldName(ByVal sField As String) As Global.Lorvonia.TTSessionLibrary.TTStandardHeaders
        Dim ret As Global.Lorvonia.TTSessionLibrary.TTStandardHeaders
        Dim paramTypes(0) As System.Type
        Dim paramValues(0) As Object

        paramTypes(0) = GetType(String)
        paramValues(0) = sField
        ret = m_privateType.InvokeStatic("LookupFieldName", paramTypes, paramValues)
        LookupFieldName = ret
    End Function

    '''<summary>
    '''CopyDirectory shadow: copy/overwrite all files from sSource -> sPath recursively
    '''folder name is not preserved as ASSUMPTION is sPath = sSource & Common.GetName (slides).
    '''Only intended to be called to send media to the server and is NOT AVAILABLE TO STUDENTS
    '''</summary>
    '''<param name="sSource"></param>
    '''<param name="sPath"></param>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CopyDirectory@2")> _
          Public Shared Sub CopyDirectory(ByVal sSource As String, ByVal sPath As String)
        ' Upper bound 1 gives two elements, source then destination, in the private method's
        ' parameter order.
        Dim paramTypes(1) As System.Type
        Dim paramValues(1) As Object

        paramTypes(0) = GetType(String)
        paramTypes(1) = GetType(String)
        paramValues(0) = sSource
        paramValues(1) = sPath
        ' Nothing is returned, so a test can only observe the copy through the file system or
        ' through an exception from this call.
        m_privateType.InvokeStatic("CopyDirectory", paramTypes, paramValues)

    End Sub

    '''<summary>
    '''CopyFile shadow: copy the specified file to the specified path.  Note:
    '''  - Files with the same name will be overwritten
    '''  - Directories will be created as needed
    '''This function is only used to send media to the server and is NOT AVAILABLE TO STUDENTS
    '''</summary>
    '''<param name="sSource">The full path to a file to be copied</param>
    '''<param name="sPath">The full path to a directory to copy the file to.</param>
    '''<param name="sFileName">Optional: if not empty, use the specified name for the copy instead of the sSource file name</param>
    '''<returns>
    '''Returns True if the file was copied successfully or if it doesn't exist but no errors occurred.
    '''Returns False if the file could not be copied or an invalid directory was specified.
    '''</returns>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("CopyFile@3")> _
        Public Shared Function CopyFile(ByVal sSource As String, ByVal sPath As String, ByVal sFileName As String) As Boolean
        Dim ret As Boolean
        Dim paramTypes(2) As System.Type
        Dim paramValues(2) As Object

        paramTypes(0) = GetType(String)
        paramTypes(1) = GetType(String)
        paramTypes(2) = GetType(String)
        paramValues(0) = sSource
        paramValues(1) = sPath
        ' sFileName is always passed, even when empty, because the private method is looked up
        ' with all three string parameters.
        paramValues(2) = sFileName
        ret = m_privateType.InvokeStatic("CopyFile", paramTypes, paramValues)
        CopyFile = ret
    End Function

    '''<summary>
    '''ConvertImagePathsToFull shadow: Given a string of HTML, change any image URLs that are relative (just a file name) to full URLs.
    '''sWorkingPath is the full path to the directory containing the files referred to by the URLs in sHTML.
    ''' comeFromNarratives = images stored in subdirectories
    '''</summary>
    '''<param name="sHTML"></param>
    '''<param name="workingPath"></param>
    '''<param name="comeFromNarratives"></param>
    '''<returns></returns>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ConvertImagePathsToFull@3")> _
    Public Shared Function ConvertImagePathsToFull(ByVal sHTML As String, ByVal workingPath As String, Optional ByVal comeFromNarratives As Boolean = Nothing) As String
        Dim ret As String
        Dim paramTypes(2) As System.Type
        Dim paramValues(2) As Object

        paramTypes(0) = GetType(String)
        paramTypes(1) = GetType(String)
        ' The flag is always sent, because the lookup uses three parameter types. An omitted
        ' argument still goes through as its default.
        paramTypes(2) = GetType(Boolean)
        paramValues(0) = sHTML
        paramValues(1) = workingPath
        ' An Optional Boolean defaulted to Nothing is False, so callers that omit it invoke the
        ' private method with False.
        paramValues(2) = comeFromNarratives
        ret = m_privateType.InvokeStatic("ConvertImagePathsToFull", paramTypes, paramValues)
        ConvertImagePathsToFull = ret
    End Function

    '''<summary>
    '''RemoveMCETags shadow: We need to replace extra tags <p> and </p> when these tags are right at the beginning of the string and the end of it
    '''All the other tags will remains the same
    '''The function also removes newline characters and carriage returns
    '''</summary>
    '''<param name="html"></param>
    '''<returns></returns>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("RemoveMCETags@1")> _
    Public Shared Function RemoveMCETags(ByVal html As String) As String
        Dim ret As String
        Dim paramTypes(0) As System.Type
        Dim paramValues(0) As Object

        paramTypes(0) = GetType(String)
        paramValues(0) = html
        ret = m_privateType.InvokeStatic("RemoveMCETags", paramTypes, paramValues)
        RemoveMCETags = ret
    End Function

    '''<summary>
    '''GetImageFormat shadow: Given a file extension, return the associated ImageFormat object
    '''</summary>
    '''<param name="extension"></param>
    '''<returns></returns>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("GetImageFormat@1")> _
    Public Shared Function GetImageFormat(ByVal extension As String) As System.Drawing.Imaging.ImageFormat
        Dim ret As System.Drawing.Imaging.ImageFormat
        Dim paramTypes(0) As System.Type
        Dim paramValues(0) As Object

        paramTypes(0) = GetType(String)
        paramValues(0) = extension
        ret = m_privateType.InvokeStatic("GetImageFormat", paramTypes, paramValues)
        GetImageFormat = ret
    End Function

    '''<summary>
    '''BitmapToBase64StringAsFormat shadow: Just an override of the method to take an ImageFormat object instead of just
    '''returning a PNG
    '''</summary>
    '''<param name="bitmap"></param>
    '''<param name="format"></param>
    '''<returns></returns>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("BitmapToBase64StringAsFormat@2")> _
    Public Shared Function BitmapToBase64StringAsFormat(ByVal bitmap As System.Drawing.Bitmap, ByVal format As System.Drawing.Imaging.ImageFormat) As String
        Dim ret As String
        Dim paramTypes(1) As System.Type
        Dim paramValues(1) As Object

        paramTypes(0) = GetType(System.Drawing.Bitmap)
        paramTypes(1) = GetType(System.Drawing.Imaging.ImageFormat)
        paramValues(0) = bitmap
        paramValues(1) = format
        ret = m_privateType.InvokeStatic("BitmapToBase64StringAsFormat", paramTypes, paramValues)
        BitmapToBase64StringAsFormat = ret
    End Function

    '''<summary>
    '''ImageFileToBase64String shadow: Given an image file, return a base64 encoded string of the image (useful for embedding in webpages as inline images)
    '''</summary>
    '''<param name="fileName"></param>
    '''<returns></returns>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ImageFileToBase64String@1")> _
    Public Shared Function ImageFileToBase64String(ByVal fileName As String) As String
        Dim ret As String
        Dim paramTypes(0) As System.Type
        Dim paramValues(0) As Object

        paramTypes(0) = GetType(String)
        paramValues(0) = fileName
        ret = m_privateType.InvokeStatic("ImageFileToBase64String", paramTypes, paramValues)
        ImageFileToBase64String = ret
    End Function

    '''<summary>
    '''IconToBase64String shadow: Return a string that represents the icon as a base64 PNG file
    '''</summary>
    '''<param name="icoIcon"></param>
    '''<returns></returns>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("IconToBase64String@1")> _
    Public Shared Function IconToBase64String(ByVal icoIcon As System.Drawing.Icon) As String
        Dim ret As String
        Dim paramTypes(0) As System.Type
        Dim paramValues(0) As Object

        paramTypes(0) = GetType(System.Drawing.Icon)
        paramValues(0) = icoIcon
        ret = m_privateType.InvokeStatic("IconToBase64String", paramTypes, paramValues)
        IconToBase64String = ret
    End Function

    '''<summary>
    '''WriteMetadata shadow: Write a string containing the items in the sortedlist. 
    '''Beware -- each item can't contain the valueSeperator or itemSeparator or else exceptions will be thrown. 
    '''</summary>
    '''<param name="source"></param>
    '''<param name="valueSeperator"></param>
    '''<param name="itemSeperator"></param>
    '''<returns></returns>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("WriteMetadata@3")> _
    Public Shared Function WriteMetadata(ByVal source As System.Collections.Generic.SortedList(Of String, String), ByVal valueSeperator As String, ByVal itemSeperator As String) As String
        Dim ret As String
        Dim paramTypes(2) As System.Type
        Dim paramValues(2) As Object

        paramTypes(0) = GetType(System.Collections.Generic.SortedList(Of String, String))
        paramTypes(1) = GetType(String)
        paramTypes(2) = GetType(String)
        paramValues(0) = source
        paramValues(1) = valueSeperator
        paramValues(2) = itemSeperator
        ' The separators are passed through unchanged. Any rule about separators appearing inside
        ' keys or values is applied by the private method, not here.
        ret = m_privateType.InvokeStatic("WriteMetadata", paramTypes, paramValues)
        WriteMetadata = ret
    End Function

    '''<summary>
    '''ReadMetadata shadow: Read a string and construct a sortedlist from it based on the item and value seperators
    '''</summary>
    '''<param name="source"></param>
    '''<param name="valueSeperator"></param>
    '''<param name="itemSeperator"></param>
    '''<returns></returns>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("ReadMetadata@3")> _
    Public Shared Function ReadMetadata(ByVal source As String, ByVal valueSeperator As String, ByVal itemSeperator As String) As System.Collections.Generic.SortedList(Of String, String)
        Dim ret As System.Collections.Generic.SortedList(Of String, String)
        Dim paramTypes(2) As System.Type
        Dim paramValues(2) As Object

        paramTypes(0) = GetType(String)
        paramTypes(1) = GetType(String)
        paramTypes(2) = GetType(String)
        paramValues(0) = source
        paramValues(1) = valueSeperator
        ' The separators come in the same order as in WriteMetadata, value separator first, so a
        ' test can reuse one pair for both calls.
        paramValues(2) = itemSeperator
        ret = m_privateType.InvokeStatic("ReadMetadata", paramTypes, paramValues)
        ReadMetadata = ret
    End Function

    '''<summary>Displays a formatted string for the application language.</summary>
    ''' <param name="message">The template string to display. This string can
    ''' have parameter placeholders that in the positions indicated will be 
    ''' replaced with the formatted param1</param>
    ''' <param name="param1">First parameter value to replace the 0 placeholder</param>
    ''' <returns>Formatted string</returns>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DisplayString@2")> _
    Public Shared Function DisplayString(ByVal message As String, ByVal param1 As String) As String
        Dim ret As String
        Dim paramTypes(1) As System.Type
        Dim paramValues(1) As Object

        paramTypes(0) = GetType(String)
        paramTypes(1) = GetType(String)
        paramValues(0) = message
        paramValues(1) = param1
        ' Three DisplayString overloads share one name. The two-entry type array is what selects
        ' the one taking a single parameter.
        ret = m_privateType.InvokeStatic("DisplayString", paramTypes, paramValues)
        DisplayString = ret
    End Function

    '''<summary>Displays a formatted string for the application language.</summary>
    ''' <param name="message">The template string to display. This string can
    ''' have parameter placeholders that in the positions indicated will be 
    ''' replaced with the formatted param1 and/or param2</param>
    ''' <param name="param1">First parameter value to replace the 0 placeholder</param>
    ''' <param name="param2">Second parameter value to replace the 1 placeholder</param>
    ''' <returns>Formatted string</returns>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DisplayString@3")> _
    Public Shared Function DisplayString(ByVal message As String, ByVal param1 As String, ByVal param2 As String) As String
        Dim ret As String
        Dim paramTypes(2) As System.Type
        Dim paramValues(2) As Object

        paramTypes(0) = GetType(String)
        paramTypes(1) = GetType(String)
        paramTypes(2) = GetType(String)
        paramValues(0) = message
        paramValues(1) = param1
        paramValues(2) = param2
        ' A three-entry type array selects the overload taking two parameters. Changing the count
        ' here would call a different overload or none.
        ret = m_privateType.InvokeStatic("DisplayString", paramTypes, paramValues)
        DisplayString = ret
    End Function

    '''<summary>Displays a formatted string for the application language.</summary>
    ''' <param name="message">The template string to display. This string can
    ''' have parameter placeholders that in the positions indicated will be 
    ''' replaced with the formatted param1, param2, and/or param3</param>
    ''' <param name="param1">First parameter value to replace the 0 placeholder</param>
    ''' <param name="param2">Second parameter value to replace the 1 placeholder</param>
    ''' <param name="param3">Third parameter value to replace the 2 placeholder</param>
    ''' <returns>Formatted string</returns>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DisplayString@4")> _
    Public Shared Function DisplayString(ByVal message As String, ByVal param1 As String, ByVal param2 As String, ByVal param3 As String) As String
        Dim ret As String
        Dim paramTypes(3) As System.Type
        Dim paramValues(3) As Object

        paramTypes(0) = GetType(String)
        paramTypes(1) = GetType(String)
        paramTypes(2) = GetType(String)
        paramTypes(3) = GetType(String)
        paramValues(0) = message
        paramValues(1) = param1
        paramValues(2) = param2
        paramValues(3) = param3
        ret = m_privateType.InvokeStatic("DisplayString", paramTypes, paramValues)
        DisplayString = ret
    End Function


    '''<summary>
    '''Provides static read and write access to the FieldName shadowed field
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("FieldName")> _
    Public Shared Property FieldName() As String()
        Get
            Dim tmp As Object
            ' Reading a reference-typed field returns the library's own static array, not a copy.
            ' Changing its elements changes state seen by every later test in the same process.
            tmp = CType(m_privateType.GetStaticField("FieldName"), String())
            Return CType(tmp, String())
        End Get
        Set(ByVal value As String())
            ' This replaces the static array for the whole process. Restore the previous value
            ' after any test that sets it.
            m_privateType.SetStaticField("FieldName", value)
        End Set
    End Property

    '''<summary>
    '''Provides static read access to the DEBOUNCE shadowed field
    '''</summary>
    <Global.Microsoft.VisualStudio.TestTools.UnitTesting.ShadowingAttribute("DEBOUNCE")> _
    Public Shared ReadOnly Property DEBOUNCE() As Integer
        Get
            ' No setter is offered, so tests can only read this value.
            Return CType(m_privateType.GetStaticField("DEBOUNCE"), Integer)
        End Get
    End Property
End Class
