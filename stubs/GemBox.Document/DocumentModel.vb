' Stand-in for the GemBox.Document component, which no package registry here serves. It is not
' the vendor's library: it holds only the members that the DraleZa RTF converter calls, and turns
' an HTML fragment into an RTF document of the shape the converter's clean-up expects. The free
' mode that SetLicense("FREE-LIMITED-KEY") selects keeps its limit of 20 paragraphs a document.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Namespace GemBox.Document
    ''' <summary>A document read from HTML: its paragraphs, each a list of runs.</summary>
    Public Class DocumentModel
        Friend Const FreeParagraphLimit As Integer = 20
        Private ReadOnly _paragraphs As New List(Of List(Of Run))

        Friend Class Run
            Public Text As String
            Public Bold, Italic, Underline As Boolean
        End Class

        ''' <summary>
        ''' Reads every file as HTML whatever its extension, whereas GemBox.Document chooses the
        ''' reader by the file's extension.
        ''' </summary>
        Public Shared Function Load(ByVal path As String) As DocumentModel
            Return FromHtml(File.ReadAllText(path))
        End Function

        ''' <summary>
        ''' The stream is likewise read only as HTML.
        ''' </summary>
        Public Shared Function Load(ByVal stream As Stream) As DocumentModel
            Using reader As New StreamReader(stream)
                Return FromHtml(reader.ReadToEnd())
            End Using
        End Function

        Private Shared Function FromHtml(ByVal html As String) As DocumentModel
            ComponentInfo.CheckLicense()
            Dim doc As New DocumentModel()
            Dim current As New List(Of Run)
            Dim bold, italic, underline As Integer
            For Each m As Match In Regex.Matches(html, "<(/?)([a-zA-Z0-9]+)[^>]*>|([^<]+)")
                If m.Groups(3).Success Then
                    Dim text As String = Regex.Replace(Web.HttpUtility.HtmlDecode(m.Groups(3).Value), "\s+", " ")
                    If text.Trim() <> "" OrElse current.Count > 0 Then current.Add(New Run With {.Text = text, .Bold = bold > 0, .Italic = italic > 0, .Underline = underline > 0})
                    Continue For
                End If
                Dim depthChange As Integer = If(m.Groups(1).Value = "/", -1, 1)
                Select Case m.Groups(2).Value.ToLowerInvariant()
                    Case "b", "strong" : bold = Math.Max(0, bold + depthChange)
                    Case "i", "em" : italic = Math.Max(0, italic + depthChange)
                    Case "u" : underline = Math.Max(0, underline + depthChange)
                    Case "p", "div", "br", "li", "tr", "h1", "h2", "h3", "h4", "h5", "h6", "table", "ul", "ol"
                        If Not doc.EndParagraph(current) Then Return doc
                End Select
            Next
            doc.EndParagraph(current)
            Return doc
        End Function

        ''' <summary>Adds the paragraph; False when the free limit stops the document.</summary>
        Private Function EndParagraph(ByRef current As List(Of Run)) As Boolean
            If current.Exists(Function(r) r.Text.Trim() <> "") Then
                If ComponentInfo.IsFreeMode AndAlso _paragraphs.Count >= FreeParagraphLimit Then
                    ComponentInfo.OnFreeLimitReached(Me)
                    Return False
                End If
                _paragraphs.Add(current)
            End If
            current = New List(Of Run)
            Return True
        End Function

        ''' <summary>
        ''' The options are ignored, and only paragraph text with bold, italic and underline is
        ''' written, whereas GemBox.Document also writes pictures, tables, fonts and the rest of the
        ''' formatting.
        ''' </summary>
        Public Sub Save(ByVal stream As Stream, ByVal options As SaveOptions)
            Dim rtf As New StringBuilder("{\rtf1\ansi\deff0\deflang0\deflangfe0{\fonttbl{\f0\fcharset0 Times New Roman;}}{\colortbl;\red0\green0\blue0;}\margl120\margr120\margt120\margb120 ")
            For Each paragraph As List(Of Run) In _paragraphs
                rtf.Append("\pard\plain\ltrch\f0\fs24\ltrch\f1\fs22\cf1\ulnone\ulc1 ")
                For Each r As Run In paragraph
                    Dim codes As String = If(r.Bold, "\b", "") & If(r.Italic, "\i", "") & If(r.Underline, "\ul", "")
                    If codes <> "" Then rtf.Append("{").Append(codes).Append(" ")
                    For Each c As Char In r.Text.Trim(Chr(13), Chr(10))
                        Select Case c
                            Case "\"c, "{"c, "}"c : rtf.Append("\"c).Append(c)
                            Case Is > ChrW(127) : rtf.Append("\u").Append(AscW(c)).Append("?"c)
                            Case Else : rtf.Append(c)
                        End Select
                    Next
                    If codes <> "" Then rtf.Append("}")
                Next
                rtf.Append("\par").Append(vbCrLf)
            Next
            rtf.Append("}")
            Dim bytes As Byte() = Encoding.ASCII.GetBytes(rtf.ToString())
            stream.Write(bytes, 0, bytes.Length)
        End Sub
    End Class

    Public Class SaveOptions
        Public Shared ReadOnly Property RtfDefault As RtfSaveOptions
            Get
                Return New RtfSaveOptions()
            End Get
        End Property
    End Class

    Public Class RtfSaveOptions
        Inherits SaveOptions
        ''' <summary>Pictures would be written as metafiles; this stand-in writes text only.</summary>
        Public Property ExportPictureWithMetafile As Boolean
    End Class
End Namespace
