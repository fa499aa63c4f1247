' Rewrites question and narrative HTML by scanning it tag by tag. ForEachTag copies text between
' tags unchanged, parses each complete tag other than "<!" and "<?" ones into a TagObject, hands
' it to a caller's edit, and writes it back rebuilt. HtmlCleanUp and the two class/style
' converters supply edits that change tags, while FindFirstLineHeight only reads them. Because
' TagObject moves style and class attributes into Styles and Classes, each rewritten tag comes out
' as name, other attributes, class, style. Each public method keeps one Static StringBuilder that
' every call clears and reuses.
Imports System.Drawing
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Rewrites the HTML of questions and narratives tag by tag: font sizes to rem, images inline,
''' inline styles to classes and back.
''' </summary>
Public Class HTMLUtilities

    ''' <summary>
    ''' The image is stretched to exactly the given size, with no aspect-ratio correction. The
    ''' source is not disposed, and the caller owns the new bitmap.
    ''' </summary>
    Public Shared Function ResizeImage(ByVal image As Image, ByVal newWidth As Integer, ByVal newHeight As Integer) As Image
        Dim result As New Bitmap(newWidth, newHeight)
        Using g As Graphics = Graphics.FromImage(result)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(image, 0, 0, newWidth, newHeight)
        End Using
        Return result
    End Function

    ''' <summary>
    ''' Font sizes become rem when convertToRem is set; images whose source is a file under
    ''' workingPath are embedded as base64 data when insertImages is set.
    ''' </summary>
    Public Shared Function HtmlCleanUp(ByVal incoming As String, ByVal workingPath As String, ByVal convertToRem As Boolean, ByVal insertImages As Boolean) As String
        Static outgoing As New StringBuilder()
        ' Clearing the shared builder first keeps text from an earlier call out of this result.
        outgoing.Clear()
        ForEachTag(incoming, outgoing, Sub(tag As TagObject)
            If convertToRem Then tag.FixFontSizes()
            Dim src As String = tag.FindKeyValue("src")
            ' Sources that are already "data:" URIs are skipped, as are src attributes on tags
            ' other than img.
            If insertImages AndAlso String.Equals(tag.Name, "img", StringComparison.OrdinalIgnoreCase) AndAlso src IsNot Nothing AndAlso Not src.StartsWith("data:") Then
                ' If src is rooted, Path.Combine returns it in place of workingPath. A src that
                ' names no existing file, such as a web URL, is left unchanged.
                Dim file As String = Path.Combine(If(workingPath, ""), src)
                If IO.File.Exists(file) Then
                    ' The MIME subtype is taken from the file's extension: "Pic.PNG" gives
                    ' "data:image/png;base64," followed by the file's bytes.
                    Dim data As String = "data:image/" & Path.GetExtension(file).TrimStart("."c).ToLowerInvariant() & ";base64," & Common.ImageFileToBase64String(file)
                    tag.SetAttribute("src", data)
                End If
            End If
        End Sub)
        Return outgoing.ToString()
    End Function

    ''' <summary>A tag holding every style of a class loses those styles and gets the class.</summary>
    Public Shared Function ReplaceStylesWithClasses(ByVal source As String, ByVal classReplacements As SortedList(Of String, List(Of KeyValuePair(Of String, String)))) As String
        Static outgoing As New StringBuilder()
        outgoing.Clear()
        ForEachTag(source, outgoing, Sub(tag As TagObject)
            For Each cls As KeyValuePair(Of String, List(Of KeyValuePair(Of String, String))) In classReplacements
                ' A class applies only when the tag has every one of its styles with an equal
                ' value; extra styles on the tag stay. For class big = {color: red}, style="color:
                ' red; margin: 0" becomes class="big" style="margin: 0;". Classes are tried in key
                ' order, so styles removed for one class can stop a later class from matching. A
                ' class with no styles is skipped so it is not added to every tag.
                If cls.Value.Count > 0 AndAlso cls.Value.TrueForAll(Function(s) tag.ReadStyle(s.Key) = s.Value) Then
                    For Each s As KeyValuePair(Of String, String) In cls.Value
                        tag.SetStyle(s.Key, Nothing)
                    Next
                    tag.AddClass(cls.Key)
                End If
            Next
        End Sub)
        Return outgoing.ToString()
    End Function

    ''' <summary>A tag with a listed class loses the class and gets its styles inline.</summary>
    Public Shared Function ReplaceClassesWithStyles(ByVal source As String, ByVal classReplacements As SortedList(Of String, List(Of KeyValuePair(Of String, String)))) As String
        Static outgoing As New StringBuilder()
        outgoing.Clear()
        ForEachTag(source, outgoing, Sub(tag As TagObject)
            For Each cls As KeyValuePair(Of String, List(Of KeyValuePair(Of String, String))) In classReplacements
                ' The class name matches ignoring case. Its styles overwrite inline styles of the
                ' same name, and when several classes are listed, later keys win.
                If tag.HasClass(cls.Key) Then
                    tag.RemoveClass(cls.Key)
                    For Each s As KeyValuePair(Of String, String) In cls.Value
                        tag.SetStyle(s.Key, s.Value)
                    Next
                End If
            Next
        End Sub)
        Return outgoing.ToString()
    End Function

    ''' <summary>The number at the start of a CSS value, e.g. "12" of "12px"; "" when there is none.</summary>
    Public Shared Function GetNumericValue(ByVal value As String) As String
        ' The pattern takes an optional minus, digits and at least one digit after any decimal
        ' point: "12px" gives "12", ".5em" gives ".5", "-3pt" gives "-3", and "+2" or "auto" give
        ' "".
        Dim m As Match = Regex.Match(If(value, ""), "^\s*(-?\d*\.?\d+)")
        Return If(m.Success, m.Groups(1).Value, "")
    End Function

    ''' <summary>The line-height of the first tag that sets one; Nothing when none does.</summary>
    Public Shared Function FindFirstLineHeight(ByVal source As String) As String
        Static outgoing As New StringBuilder()
        outgoing.Clear()
        Dim found As String = Nothing
        ForEachTag(source, outgoing, Sub(tag As TagObject)
            ' Only the first tag that sets a line-height is kept. Later tags are still parsed and
            ' written to the builder, whose text is unused.
            If found Is Nothing Then found = tag.ReadStyle("line-height")
        End Sub)
        Return found
    End Function

    ''' <summary>Copies source into outgoing, handing each tag to edit before writing it back.</summary>
    Private Shared Sub ForEachTag(ByVal source As String, ByVal outgoing As StringBuilder, ByVal edit As Action(Of TagObject))
        ' A Nothing source leaves outgoing untouched.
        If source Is Nothing Then Return
        Dim pos As Integer = 0
        While pos < source.Length
            Dim start As Integer = source.IndexOf("<"c, pos)
            If start < 0 Then Exit While
            ' Text before the next "<" is copied verbatim.
            outgoing.Append(source, pos, start - pos)
            Dim finish As Integer = source.IndexOf(">"c, start)
            ' A "<" with no ">" after it is not a tag: everything from it onward is copied
            ' unchanged by the final append.
            If finish < 0 Then pos = start : Exit While
            Dim text As String = source.Substring(start, finish - start + 1)
            ' Comments, doctypes and processing instructions pass through as they are, without
            ' parsing.
            If text.StartsWith("<!") OrElse text.StartsWith("<?") Then
                outgoing.Append(text)
            Else
                ' Disposing the tag after it is written only clears its collections.
                Using tag As New TagObject(text)
                    edit(tag)
                    tag.Write(outgoing)
                End Using
            End If
            pos = finish + 1
        End While
        ' This copies the text after the last tag, or the rest of the source after an unclosed
        ' "<".
        If pos < source.Length Then outgoing.Append(source, pos, source.Length - pos)
    End Sub

    ''' <summary>One HTML tag: its name, attributes, styles and classes.</summary>
    Public Class TagObject
        Implements IDisposable

        ''' <summary>
        ''' States of the character scanner in the constructor: reading the tag name, an attribute
        ''' name, an unquoted value, or a value inside double or single quotes.
        ''' </summary>
        Public Enum ReadStage
            NONE
            TAG_NAME
            PROPERTY_NAME
            PLAIN_PROPERTY_VALUE
            QUOTE_PROPERTY_VALUE
            SINGLE_QUOTE_PROPERTY_VALUE
        End Enum

        Public Name As String = ""
        ''' <summary>
        ''' These hold attributes other than style and class. A bare attribute is stored with the
        ''' value "".
        ''' </summary>
        Public Properties As New Dictionary(Of String, String)
        Public Styles As New Dictionary(Of String, String)
        Public Classes As New List(Of String)
        Public EndTag As Boolean
        ''' <summary>
        ''' Set when the tag text ends in "/", so Write can put " /" back.
        ''' </summary>
        Private _selfClosing As Boolean

        Public Sub New(ByVal tagText As String)
            Dim stage As ReadStage = ReadStage.NONE
            Dim key As New StringBuilder(), value As New StringBuilder()
            ' A name ended by spaces is a bare attribute unless "=" follows.
            Dim spaced As Boolean
            ' "<br/>" leaves "br" and sets _selfClosing, and "</p>" leaves "p" and sets EndTag.
            Dim body As String = tagText.Trim().TrimStart("<"c).TrimEnd(">"c)
            If body.EndsWith("/") Then _selfClosing = True : body = body.Substring(0, body.Length - 1)
            If body.StartsWith("/") Then EndTag = True : body = body.Substring(1)
            ' The appended space flushes a final unquoted value. For <img src=a.png alt="x y"
            ' hidden> the scan yields name img, src "a.png", alt "x y" (quoted values may hold
            ' spaces) and, after the loop, the bare attribute hidden.
            For Each c As Char In body & " "
                Select Case stage
                    Case ReadStage.NONE, ReadStage.TAG_NAME
                        If Char.IsWhiteSpace(c) Then
                            If stage = ReadStage.TAG_NAME Then stage = ReadStage.PROPERTY_NAME
                        Else
                            ' Characters before the first whitespace build the name; whitespace
                            ' before the name is skipped.
                            stage = ReadStage.TAG_NAME : Name &= c
                        End If
                    Case ReadStage.PROPERTY_NAME
                        If c = "="c Then
                            stage = ReadStage.PLAIN_PROPERTY_VALUE : spaced = False
                        ElseIf Char.IsWhiteSpace(c) Then
                            ' For a = "b" the space after a only marks it spaced, and the "=" that
                            ' follows still gives it a value.
                            spaced = key.Length > 0
                        Else
                            ' A new name after whitespace confirms that the previous name was a
                            ' bare attribute, so it is stored before the new name starts.
                            If spaced Then SetAttribute(key.ToString(), "") : key.Clear() : spaced = False
                            key.Append(c)
                        End If
                    Case ReadStage.PLAIN_PROPERTY_VALUE
                        ' A quote opens a quoted value only as the value's first character; in
                        ' a=x"y the quote is kept as text.
                        If value.Length = 0 AndAlso c = """"c Then
                            stage = ReadStage.QUOTE_PROPERTY_VALUE
                        ElseIf value.Length = 0 AndAlso c = "'"c Then
                            stage = ReadStage.SINGLE_QUOTE_PROPERTY_VALUE
                        ElseIf Char.IsWhiteSpace(c) Then
                            ' Whitespace before an unquoted value is skipped, so a= b gives a="b".
                            If value.Length > 0 Then EndProperty(key, value, stage)
                        Else
                            value.Append(c)
                        End If
                    Case ReadStage.QUOTE_PROPERTY_VALUE, ReadStage.SINGLE_QUOTE_PROPERTY_VALUE
                        ' Only the same kind of quote that opened the value closes it, so the
                        ' other kind may appear inside.
                        If c = If(stage = ReadStage.QUOTE_PROPERTY_VALUE, """"c, "'"c) Then
                            EndProperty(key, value, stage)
                        Else
                            value.Append(c)
                        End If
                End Select
            Next
            ' This stores a bare attribute left at the end of the tag, such as hidden in the
            ' example above.
            If spaced Then SetAttribute(key.ToString(), "")
        End Sub

        ''' <summary>
        ''' stage is ByRef so the constructor's loop resumes reading attribute names.
        ''' </summary>
        Private Sub EndProperty(ByVal key As StringBuilder, ByVal value As StringBuilder, ByRef stage As ReadStage)
            SetAttribute(key.ToString(), value.ToString())
            key.Clear() : value.Clear()
            stage = ReadStage.PROPERTY_NAME
        End Sub

        ''' <summary>The key of data that equals name, ignoring case; Nothing when there is none.</summary>
        Public Function FindKey(ByVal name As String, ByVal data As Dictionary(Of String, String)) As String
            ' The dictionaries compare keys case-sensitively, so this linear scan gives lookups
            ' that ignore case while keys keep their original spelling.
            For Each k As String In data.Keys
                If String.Equals(k, name, StringComparison.OrdinalIgnoreCase) Then Return k
            Next
            Return Nothing
        End Function

        Public Function FindKeyValue(ByVal name As String) As String
            Dim k As String = FindKey(name, Properties)
            Return If(k Is Nothing, Nothing, Properties(k))
        End Function

        Public Function HasClass(ByVal className As String) As Boolean
            Return Classes.Exists(Function(c) String.Equals(c, className, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Sub AddClass(ByVal className As String)
            ' Duplicates are refused ignoring case, and the first spelling is kept.
            If Not HasClass(className) Then Classes.Add(className)
        End Sub

        Public Sub RemoveClass(ByVal className As String)
            Classes.RemoveAll(Function(c) String.Equals(c, className, StringComparison.OrdinalIgnoreCase))
        End Sub

        Public Sub Remove(ByVal name As String)
            Dim k As String = FindKey(name, Properties)
            If k IsNot Nothing Then Properties.Remove(k)
        End Sub

        ''' <summary>Font sizes in px or pt become rem (16px = 12pt = 1rem).</summary>
        Public Sub FixFontSizes()
            ' Sizes convert at 16px or 12pt per rem: "18px" gives "1.125rem" and "9pt" gives
            ' "0.75rem". Other units such as "1.5em", and words such as "large", are left
            ' unchanged.
            Dim size As String = ReadStyle("font-size")
            If size Is Nothing Then Return
            Dim number As Double
            If Not Double.TryParse(GetNumericValue(size), NumberStyles.Float, CultureInfo.InvariantCulture, number) Then Return
            ' The unit is whatever follows the number, trimmed and lowercased, so "12 PX" gives
            ' "px".
            Dim unit As String = size.Trim().Substring(GetNumericValue(size).Length).Trim().ToLowerInvariant()
            Dim perRem As Double = If(unit = "px", 16.0, If(unit = "pt", 12.0, 0.0))
            ' Formatting with "0.###" keeps at most three decimals and drops trailing zeros.
            If perRem > 0 Then SetStyle("font-size", (number / perRem).ToString("0.###", CultureInfo.InvariantCulture) & "rem")
        End Sub

        Public Function ReadStyle(ByVal name As String) As String
            Dim k As String = FindKey(name, Styles)
            Return If(k Is Nothing, Nothing, Styles(k))
        End Function

        ''' <summary>The style and class attributes are split into Styles and Classes.</summary>
        Public Sub SetAttribute(ByVal name As String, ByRef value As String)
            If String.Equals(name, "style", StringComparison.OrdinalIgnoreCase) Then
                For Each decl As String In If(value, "").Split(";"c)
                    Dim parts As String() = decl.Split(New Char() {":"c}, 2)
                    If parts.Length = 2 AndAlso parts(0).Trim() <> "" Then SetStyle(parts(0).Trim(), parts(1).Trim())
                Next
            ElseIf String.Equals(name, "class", StringComparison.OrdinalIgnoreCase) Then
                ' Classes are split on spaces only.
                For Each c As String In If(value, "").Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                    AddClass(c)
                Next
            Else
                ' Removing first replaces an existing attribute written with different case, and
                ' the new spelling is kept.
                Remove(name)
                Properties(name) = value
            End If
        End Sub

        ''' <summary>Sets a style; Nothing or "" removes it.</summary>
        Public Sub SetStyle(ByVal name As String, ByVal value As String)
            Dim k As String = FindKey(name, Styles)
            If k IsNot Nothing Then Styles.Remove(k)
            ' The old entry is removed under whatever case it has, so renaming the case and
            ' deleting both work. An empty value leaves the style deleted.
            If Not String.IsNullOrEmpty(value) Then Styles(name) = value
        End Sub

        Public Sub Write(ByVal builder As StringBuilder)
            builder.Append("<"c)
            If EndTag Then builder.Append("/"c)
            builder.Append(Name)
            For Each p As KeyValuePair(Of String, String) In Properties
                builder.Append(" "c).Append(p.Key)
                ' Only a Nothing value is written bare. Parsed bare attributes hold "", so hidden
                ' comes back as hidden="".
                If p.Value IsNot Nothing Then builder.Append("=""").Append(p.Value).Append(""""c)
            Next
            If Classes.Count > 0 Then builder.Append(" class=""").Append(String.Join(" ", Classes)).Append(""""c)
            If Styles.Count > 0 Then
                builder.Append(" style=""")
                ' Styles are written as "name: value;" pairs separated by spaces.
                builder.Append(String.Join(" ", Styles.Select(Function(s) s.Key & ": " & s.Value & ";")))
                builder.Append(""""c)
            End If
            If _selfClosing Then builder.Append(" /")
            builder.Append(">"c)
        End Sub

        ''' <summary>
        ''' There are no unmanaged resources; Dispose just empties the collections, so the tag is
        ''' empty afterwards.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Properties.Clear()
            Styles.Clear()
            Classes.Clear()
        End Sub
    End Class
End Class
