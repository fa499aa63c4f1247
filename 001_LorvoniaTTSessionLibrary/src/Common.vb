' Shared helpers for the session library: reading XML attributes, numbers and Booleans while
' tolerating bad input; mapping TTStandardHeaders values to and from display names; copying files
' and directory trees; rewriting image paths in HTML; turning images into base64 text; and a flat
' key/value text format. GetFieldName and LookupFieldName both index FieldName by position, so
' that array's order must match the enum's numeric values. ReadMetadata reverses WriteMetadata
' when both are given the same two separators.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml

Public Class Common
    ''' <summary>Milliseconds within which a repeated press of the same key counts once.</summary>
    Public Const DEBOUNCE As Integer = 250

    ''' <summary>The recognized name of each TTStandardHeaders field, in the enum's order.</summary>
    Public Shared FieldName As String() = {"Custom", "First Name", "Last Name", "Voting Weight", "Address 1", "Address 2",
        "City", "State", "Zip Code", "Country", "Phone", "Mobile", "Fax", "Company", "Title", "Email", "Department",
        "Student ID", "Initial Points", "User Data", "Device ID"}

    ''' <summary>
    ''' A missing attribute arrives as Nothing, and the caught NullReferenceException turns it into
    ''' "", so callers need no null check.
    ''' </summary>
    Public Shared Function GetAttrValue(ByVal oNode As XmlAttribute) As String
        Try
            Return oNode.Value.Trim()
        Catch ex As NullReferenceException
            Return ""
        End Try
    End Function

    Public Shared Function GetDouble(ByVal sValue As String) As Double
        Dim result As Double
        ' InvariantCulture makes "1.5" parse the same under any machine locale, while "1,5" fails.
        ' A Nothing or unparseable string yields 0, which callers cannot tell apart from a real
        ' zero.
        If Double.TryParse(sValue, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, result) Then Return result
        Return 0
    End Function

    ''' <summary>Event writers write Booleans as 1/0, the presentation as True/False; both are read.</summary>
    Public Shared Function ReadBoolean(ByVal sValue As String) As Boolean
        If sValue Is Nothing Then Return False
        Select Case sValue.Trim().ToLowerInvariant()
            ' "-1" is accepted because that is the numeric value of True in VB. Every other text,
            ' including "0", "false" and "", reads as False.
            Case "1", "-1", "true", "t", "y", "yes"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Shared Function GetFieldName(ByVal iField As TTStandardHeaders) As String
        ' There is no range check: an enum value beyond FieldName's last index throws
        ' IndexOutOfRangeException.
        Return FieldName(CInt(iField))
    End Function

    Public Shared Function LookupFieldName(ByVal sField As String) As TTStandardHeaders
        For i As Integer = 0 To FieldName.Length - 1
            ' The name must match a whole entry, ignoring case: "zip code" finds index 8 and
            ' returns that enum value.
            If String.Equals(FieldName(i), sField, StringComparison.OrdinalIgnoreCase) Then Return CType(i, TTStandardHeaders)
        Next
        ' Unknown names end up here, so they cannot be told apart from a real "Custom" field.
        Return TTStandardHeaders.Custom
    End Function

    Public Shared Sub CopyDirectory(ByVal sSource As String, ByVal sPath As String)
        Directory.CreateDirectory(sPath)
        For Each f As String In Directory.GetFiles(sSource)
            ' Existing destination files are overwritten, and destination files absent from the
            ' source are left in place.
            File.Copy(f, Path.Combine(sPath, Path.GetFileName(f)), True)
        Next
        For Each d As String In Directory.GetDirectories(sSource)
            ' Each subdirectory is copied by recursion into a subdirectory of the same name under
            ' the destination.
            CopyDirectory(d, Path.Combine(sPath, Path.GetFileName(d)))
        Next
    End Sub

    Public Shared Function CopyFile(ByVal sSource As String, ByVal sPath As String, ByVal sFileName As String) As Boolean
        Try
            ' A missing source counts as success, so nothing is copied and True is returned.
            If Not File.Exists(sSource) Then Return True
            Directory.CreateDirectory(sPath)
            Dim name As String = If(String.IsNullOrEmpty(sFileName), Path.GetFileName(sSource), sFileName)
            File.Copy(sSource, Path.Combine(sPath, name), True)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Image sources that are relative become file URLs under sWorkingPath: a bare file name always,
    ''' a path into a subdirectory only for narratives, whose images are stored in subdirectories.
    ''' </summary>
    Public Shared Function ConvertImagePathsToFull(ByVal sHTML As String, ByVal workingPath As String, ByVal comeFromNarratives As Boolean) As String
        If String.IsNullOrEmpty(sHTML) Then Return sHTML
        ' Group 1 holds the text up to and including "src=", group 2 the opening quote, and group
        ' 3 the value up to the matching quote through the \2 backreference. An unquoted src is
        ' not matched and stays as it is.
        Return Regex.Replace(sHTML, "(<img\b[^>]*?\bsrc\s*=\s*)([""'])(.*?)\2", Function(m As Match)
            Dim src As String = m.Groups(3).Value
            ' A colon marks a URL scheme, a data URI or a drive letter, and a leading slash marks
            ' a rooted path; any of these leaves the source as absolute.
            Dim isRelative As Boolean = Not (src.Contains(":") OrElse src.StartsWith("/") OrElse src.StartsWith("\"))
            Dim inSubdirectory As Boolean = src.Contains("/") OrElse src.Contains("\")
            If Not isRelative OrElse (inSubdirectory AndAlso Not comeFromNarratives) Then Return m.Value
            Dim full As String = New Uri(Path.Combine(workingPath, src.Replace("\", "/"))).AbsoluteUri
            Return m.Groups(1).Value & m.Groups(2).Value & full & m.Groups(2).Value
        End Function, RegexOptions.IgnoreCase)
    End Function

    ''' <summary>Drops one leading &lt;p&gt; and one trailing &lt;/p&gt;, and all line breaks.</summary>
    Public Shared Function RemoveMCETags(ByVal html As String) As String
        If html Is Nothing Then Return Nothing
        ' Line breaks are removed before the test, so "<p>a</p>" followed by a newline still
        ' matches.
        Dim s As String = html.Replace(vbCr, "").Replace(vbLf, "").Trim()
        If s.StartsWith("<p>", StringComparison.OrdinalIgnoreCase) AndAlso s.EndsWith("</p>", StringComparison.OrdinalIgnoreCase) Then
            ' 3 is the length of "<p>" and 7 is that plus the length of "</p>": "<p>Hi</p>" (9
            ' chars) gives Substring(3, 2) = "Hi".
            s = s.Substring(3, s.Length - 7)
        End If
        Return s
    End Function

    Public Shared Function GetImageFormat(ByVal extension As String) As ImageFormat
        ' A leading dot and case are ignored, so ".JPG" and "jpg" match the same way, and Nothing
        ' is treated as "".
        Select Case If(extension, "").Trim().TrimStart("."c).ToLowerInvariant()
            Case "jpg", "jpeg" : Return ImageFormat.Jpeg
            Case "gif" : Return ImageFormat.Gif
            Case "bmp" : Return ImageFormat.Bmp
            Case "tif", "tiff" : Return ImageFormat.Tiff
            Case "ico" : Return ImageFormat.Icon
            Case "emf" : Return ImageFormat.Emf
            Case "wmf" : Return ImageFormat.Wmf
            ' PNG is also the fallback for empty or unknown extensions.
            Case Else : Return ImageFormat.Png
        End Select
    End Function

    Public Shared Function BitmapToBase64StringAsFormat(ByVal bitmap As Bitmap, ByVal format As ImageFormat) As String
        Using ms As New MemoryStream()
            bitmap.Save(ms, format)
            Return Convert.ToBase64String(ms.ToArray())
        End Using
    End Function

    Public Shared Function ImageFileToBase64String(ByVal fileName As String) As String
        ' The file's bytes are encoded as they are, so the result is in whatever format the file
        ' holds.
        Return Convert.ToBase64String(File.ReadAllBytes(fileName))
    End Function

    Public Shared Function IconToBase64String(ByVal icoIcon As Icon) As String
        ' The icon is converted to a bitmap so it can be encoded as PNG, and the temporary bitmap
        ' is disposed afterwards.
        Using bmp As Bitmap = icoIcon.ToBitmap()
            Return BitmapToBase64StringAsFormat(bmp, ImageFormat.Png)
        End Using
    End Function

    Public Shared Function WriteMetadata(ByVal source As SortedList(Of String, String), ByVal valueSeperator As String, ByVal itemSeperator As String) As String
        Dim items As New List(Of String)
        For Each kv As KeyValuePair(Of String, String) In source
            For Each part As String In {kv.Key, kv.Value}
                ' The format has no escaping, so a separator inside a key or value would split
                ' differently when read back; such input is refused with an exception instead.
                If part IsNot Nothing AndAlso (part.Contains(valueSeperator) OrElse part.Contains(itemSeperator)) Then
                    Throw New ArgumentException("Metadata item contains a separator: " & part)
                End If
            Next
            ' A Nothing value is written as nothing after the separator and reads back as "".
            ' Entries come out in the SortedList's key order.
            items.Add(kv.Key & valueSeperator & kv.Value)
        Next
        Return String.Join(itemSeperator, items)
    End Function

    Public Shared Function ReadMetadata(ByVal source As String, ByVal valueSeperator As String, ByVal itemSeperator As String) As SortedList(Of String, String)
        Dim result As New SortedList(Of String, String)
        ' Empty or Nothing input gives an empty list, never Nothing.
        If String.IsNullOrEmpty(source) Then Return result
        ' Empty items are dropped, so doubled or trailing item separators are harmless.
        For Each item As String In source.Split(New String() {itemSeperator}, StringSplitOptions.RemoveEmptyEntries)
            ' The limit of 2 splits only at the first value separator: "a=b=c" gives key "a" with
            ' value "b=c".
            Dim parts As String() = item.Split(New String() {valueSeperator}, 2, StringSplitOptions.None)
            ' An item without a value separator gets "" as its value. When a key repeats, the
            ' later value replaces the earlier one.
            result(parts(0)) = If(parts.Length > 1, parts(1), "")
        Next
        Return result
    End Function

    Public Shared Function DisplayString(ByVal message As String, ByVal param1 As String) As String
        ' String.Format throws FormatException if message refers to a placeholder index beyond the
        ' parameters given.
        Return String.Format(message, param1)
    End Function

    Public Shared Function DisplayString(ByVal message As String, ByVal param1 As String, ByVal param2 As String) As String
        Return String.Format(message, param1, param2)
    End Function

    Public Shared Function DisplayString(ByVal message As String, ByVal param1 As String, ByVal param2 As String, ByVal param3 As String) As String
        Return String.Format(message, param1, param2, param3)
    End Function
End Class
