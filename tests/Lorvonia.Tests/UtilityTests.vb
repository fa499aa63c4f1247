' Checks the shared helper modules through their accessor wrappers. Common handles parsing, field
' names, metadata strings, image paths, files and image encoding. XMLMethods writes and reads
' nodes, HTMLUtilities rewrites styles and tags, and History records events. Each test passes
' small literal inputs and asserts exact outputs, so the assertions also record edge cases.
' Examples are unparsable numbers reading as 0, Nothing reading as False or as an empty string,
' and unknown field names falling back to Custom.
Imports System.Collections.Generic
Imports System.IO
Imports System.Xml

Public Class UtilityTests
    <Fact>
    Public Sub CommonHelpersReadNumbersBooleansAndFieldNames()
        ' GetDouble returns 0 for text that is not a number instead of throwing. ReadBoolean takes
        ' "1" or "True" as true and treats Nothing as false.
        Assert.Equal(2.5, Common_Accessor.GetDouble("2.5"))
        Assert.Equal(0.0, Common_Accessor.GetDouble("abc"))
        Assert.True(Common_Accessor.ReadBoolean("1"))
        Assert.True(Common_Accessor.ReadBoolean("True"))
        Assert.False(Common_Accessor.ReadBoolean("0"))
        Assert.False(Common_Accessor.ReadBoolean(Nothing))
        ' GetFieldName and LookupFieldName round-trip a standard header, and an unknown name maps
        ' to Custom instead of failing.
        Assert.Equal(TTStandardHeaders.LastName, Common_Accessor.LookupFieldName(Common_Accessor.GetFieldName(TTStandardHeaders.LastName)))
        Assert.Equal(TTStandardHeaders.Custom, Common_Accessor.LookupFieldName("no such field"))
        Assert.Equal("a-b-c", Common_Accessor.DisplayString("{0}-{1}-{2}", "a", "b", "c"))
        Assert.Equal("", Common_Accessor.GetAttrValue(Nothing))
    End Sub

    <Fact>
    Public Sub MetadataStringsRoundTripAndRefuseSeparators()
        Dim list As New SortedList(Of String, String) From {{"a", "1"}, {"b", "2"}}
        ' Pairs are joined with the given separators in the SortedList's key order. ReadMetadata
        ' splits the text back into an equal list.
        Dim text As String = Common_Accessor.WriteMetadata(list, "=", ";")
        Assert.Equal("a=1;b=2", text)
        Assert.Equal(list, Common_Accessor.ReadMetadata(text, "=", ";"))
        ' A value that contains the pair separator ";" could not be split back correctly, so
        ' writing it must throw.
        list("c") = "x;y"
        Assert.ThrowsAny(Of Exception)(Sub() Common_Accessor.WriteMetadata(list, "=", ";"))
    End Sub

    <Fact>
    Public Sub ImagePathsBecomeFullOnlyWhereRelative()
        Dim dir As String = Path.GetTempPath()
        ' Three sources: a bare relative file, an absolute http URL and a relative path inside a
        ' subfolder.
        Dim html As String = "<img src=""a.png""><img src=""http://x/b.png""><img src=""sub/c.png"">"
        ' With the flag False, only a.png becomes a full file URI; sub/c.png is left as written.
        ' With True, the subfolder path is converted too. The http source is left alone in both
        ' cases.
        Dim full As String = Common_Accessor.ConvertImagePathsToFull(html, dir, False)
        Assert.Contains(New Uri(Path.Combine(dir, "a.png")).AbsoluteUri, full)
        Assert.Contains("src=""http://x/b.png""", full)
        Assert.Contains("src=""sub/c.png""", full)
        Assert.Contains(New Uri(Path.Combine(dir, "sub/c.png")).AbsoluteUri, Common_Accessor.ConvertImagePathsToFull(html, dir, True))
        ' RemoveMCETags drops the tags and the line break, joining "te" and "xt" into "text".
        Assert.Equal("text", Common_Accessor.RemoveMCETags("<p>te" & vbCrLf & "xt</p>"))
    End Sub

    <Fact>
    Public Sub FilesAndImagesCopyAndEncode()
        ' A GUID folder name keeps test runs from colliding in the shared temp directory.
        Dim src As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(Path.Combine(src, "inner"))
        File.WriteAllText(Path.Combine(src, "inner", "f.txt"), "x")
        Dim dest As String = src & "-copy"
        ' The copy is recursive: the file inside the "inner" subfolder appears at the same
        ' relative path under dest.
        Common_Accessor.CopyDirectory(src, dest)
        Assert.True(File.Exists(Path.Combine(dest, "inner", "f.txt")))
        ' The "new" folder does not exist yet, so CopyFile creates it and writes the file under
        ' the new name g.txt.
        Assert.True(Common_Accessor.CopyFile(Path.Combine(src, "inner", "f.txt"), Path.Combine(dest, "new"), "g.txt"))
        Assert.True(File.Exists(Path.Combine(dest, "new", "g.txt")))
        ' A missing source file still returns True.
        Assert.True(Common_Accessor.CopyFile(Path.Combine(src, "missing.txt"), dest, ""))
        Using bmp As New Drawing.Bitmap(2, 2)
            ' A 2x2 bitmap is encoded as PNG base64, then decoded, to check that the image
            ' survives the round trip.
            Dim b64 As String = Common_Accessor.BitmapToBase64StringAsFormat(bmp, Common_Accessor.GetImageFormat(".png"))
            Using back As New Drawing.Bitmap(New MemoryStream(Convert.FromBase64String(b64)))
                Assert.Equal(2, back.Width)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub XmlHelpersWriteAndReadBack()
        Dim sb As New Text.StringBuilder()
        Using w As XmlWriter = XmlWriter.Create(sb, New XmlWriterSettings() With {.OmitXmlDeclaration = True})
            w.WriteStartElement("r")
            ' The value holds "<" and a control character. Reading it back gives "a<b", so "<" is
            ' escaped and the control character is dropped.
            XMLMethods_Accessor.SimpleNode(w, "s", "a<b" & ChrW(1))
            ' ConditionalNode writes nothing for an empty string (checked below) but does write
            ' the True flag.
            XMLMethods_Accessor.ConditionalNode(w, "empty", "")
            XMLMethods_Accessor.ConditionalNode(w, "flag", True)
            XMLMethods_Accessor.SimpleNode(w, "d", XMLMethods_Accessor.WriteXMLDate(New Date(2020, 1, 2, 3, 4, 5)))
            XMLMethods_Accessor.SimpleNode(w, "n", "42")
            w.WriteEndElement()
        End Using
        Assert.DoesNotContain("<empty", sb.ToString())
        Using r As XmlReader = XmlReader.Create(New StringReader(sb.ToString()))
            ' Each Read call consumes the current element, so reads follow the write order.
            ' Because the empty node was never written, the flag comes right after s.
            r.MoveToContent() : r.ReadStartElement("r")
            Assert.Equal("a<b", XMLMethods_Accessor.ReadXMLString(r))
            Assert.True(XMLMethods_Accessor.ReadXMLBoolean(r))
            Assert.Equal(New Date(2020, 1, 2, 3, 4, 5), XMLMethods_Accessor.ReadXMLDate(r))
            Assert.Equal(42, XMLMethods_Accessor.ReadXMLInteger(r))
        End Using
        Assert.Equal("a &amp; b", XMLMethods_Accessor.XMLEscape("a & b"))
        Assert.Equal("a & b", XMLMethods_Accessor.XMLUnEscape("a &amp; b"))
    End Sub

    <Fact>
    Public Sub HtmlUtilitiesRewriteTags()
        Dim html As String = "<p style=""font-size: 24px; color: red;"">x</p>"
        ' With the third argument True, px font sizes become rem: 24px gives 1.5rem here, and 16px
        ' gives 1rem in the next test, a divisor of 16.
        Assert.Contains("font-size: 1.5rem;", HTMLUtilities_Accessor.HtmlCleanUp(html, "", True, False))
        Dim classes As New SortedList(Of String, List(Of KeyValuePair(Of String, String))) From {
            {"red", New List(Of KeyValuePair(Of String, String)) From {New KeyValuePair(Of String, String)("color", "red")}}}
        ' A style that matches a class's property list is replaced by that class name and removed
        ' from the style. ReplaceClassesWithStyles turns it back into an inline style.
        Dim withClass As String = HTMLUtilities_Accessor.ReplaceStylesWithClasses(html, classes)
        Assert.Contains("class=""red""", withClass)
        Assert.DoesNotContain("color", withClass)
        Assert.Contains("color: red;", HTMLUtilities_Accessor.ReplaceClassesWithStyles(withClass, classes))
        ' GetNumericValue strips the unit. FindFirstLineHeight returns the first line-height value
        ' it finds, or Nothing if there is none.
        Assert.Equal("12", HTMLUtilities_Accessor.GetNumericValue("12px"))
        Assert.Equal("2em", HTMLUtilities_Accessor.FindFirstLineHeight("<b>a</b><p style=""line-height: 2em"">"))
        Assert.Null(HTMLUtilities_Accessor.FindFirstLineHeight("<b>a</b>"))
    End Sub

    <Fact>
    Public Sub HtmlUtilitiesReadSpacesAroundEquals()
        ' Spaces around "=" are accepted, and a bare attribute such as alt is written back with an
        ' empty quoted value.
        Assert.Equal("<img src=""dot.png"" alt="""">", HTMLUtilities_Accessor.HtmlCleanUp("<img src = ""dot.png"" alt>", "", False, False))
        Assert.Equal("<p style=""font-size: 1rem;"">", HTMLUtilities_Accessor.HtmlCleanUp("<p style = ""font-size: 16px"">", "", True, False))
    End Sub

    <Fact>
    Public Sub HistoryRecordsEventsWithParameters()
        Dim h As New History()
        ' Add on the accessor returns the new event, and parameters are then added to it. Both
        ' show up in the real History's events list.
        Dim acc As History_Accessor = History_Accessor.AttachShadow(h)
        Dim ev As Object = acc.Add(History_Accessor.EventType.CREATED)
        History_Accessor.HistoryEvent.AttachShadow(ev).Add("owner", "Ann", Nothing)
        Assert.Single(h.events)
        Assert.Equal(History.EventType.CREATED, h.events(0).eventType)
        Assert.Equal("Ann", h.events(0).parameters(0).value)
    End Sub
End Class
