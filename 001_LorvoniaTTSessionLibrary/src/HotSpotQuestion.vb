Imports System.Xml
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO

''' <summary>
''' A question answered by picking a point on an image. Areas are the correct regions: a point
''' inside any shape of any region is correct. The image is kept as its encoded bytes and saved in
''' the session file with the regions.
''' </summary>
Public Class HotSpotQuestion
    Inherits TTQuestion
    ''' <summary>The open-file filter for the images a hot-spot question takes.</summary>
    Public Const IMAGE_FILTER As String = "Image files (*.jpg;*.jpeg;*.png;*.gif;*.bmp)|*.jpg;*.jpeg;*.png;*.gif;*.bmp"
    ''' <summary>The largest image file (bytes) a hot-spot question takes.</summary>
    Public Const MAX_HOTSPOT_IMAGE_SIZE As Long = 1024 * 1024
    Private ReadOnly _areas As New List(Of HotSpotGroup)
    Private _imageData As Byte()

    Public ReadOnly Property Areas() As List(Of HotSpotGroup)
        Get
            Return _areas
        End Get
    End Property
    Public Overrides ReadOnly Property BaseQuestionType() As TTQuestionType
        Get
            Return TTQuestionType.HotSpot
        End Get
    End Property
    Public Overrides ReadOnly Property TPQuestionType() As TTQuestionType
        Get
            Return TTQuestionType.HotSpot
        End Get
    End Property
    ''' <summary>Graded when it has a region.</summary>
    Public Overrides ReadOnly Property IsGraded() As Boolean
        Get
            Return _areas.Count > 0
        End Get
    End Property
    Public Overrides ReadOnly Property MaxPoints() As Double
        Get
            Return If(IsGraded, Math.Max(ScoringInfo.Correct, ScoringInfo.Incorrect), 0.0)
        End Get
    End Property
    ''' <summary>The question's image, Nothing when it has none.</summary>
    Public Function LoadHotSpotImage() As Image
        If _imageData Is Nothing Then Return Nothing
        Return Image.FromStream(New MemoryStream(_imageData))
    End Function
    ''' <summary>Keeps the image (as JPEG, GIF or BMP when it is one, else PNG); Nothing removes it.</summary>
    Public Sub SaveHotSpotImage(ByVal img As Image)
        If img Is Nothing Then
            _imageData = Nothing
            Return
        End If
        Dim format As ImageFormat = ImageFormat.Png
        For Each f As ImageFormat In {ImageFormat.Jpeg, ImageFormat.Gif, ImageFormat.Bmp}
            If img.RawFormat.Equals(f) Then format = f
        Next
        Using ms As New MemoryStream()
            img.Save(ms, format)
            _imageData = ms.ToArray()
        End Using
    End Sub
    ''' <summary>
    ''' The bitmap as PNG when that stays within MAX_HOTSPOT_IMAGE_SIZE, else re-encoded as JPEG.
    ''' </summary>
    Public Shared Function CompressImage(ByVal bmp As Bitmap) As Image
        Dim ms As New MemoryStream()
        bmp.Save(ms, ImageFormat.Png)
        If ms.Length > MAX_HOTSPOT_IMAGE_SIZE Then
            ms = New MemoryStream()
            Dim codec As ImageCodecInfo = ImageCodecInfo.GetImageEncoders().First(Function(c) c.FormatID = ImageFormat.Jpeg.Guid)
            Dim params As New EncoderParameters(1)
            params.Param(0) = New EncoderParameter(Imaging.Encoder.Quality, 80L)
            bmp.Save(ms, codec, params)
        End If
        ms.Position = 0
        Return Image.FromStream(ms)
    End Function
    Public Overrides Function GetNewResponseObject() As TTResponse
        Return New HotSpotResponse()
    End Function
    ''' <summary>The region a point falls in, Nothing when none.</summary>
    Friend Function FindArea(ByVal point As PointF) As HotSpotGroup
        Return _areas.FirstOrDefault(Function(g) g.ContainsPoint(point))
    End Function
    ''' <summary>ScoringInfo.Correct for a point inside a region, else ScoringInfo.Incorrect.</summary>
    Public Overrides Function InternalScore(ByVal response As TTResponse) As Double
        Dim hr As HotSpotResponse = TryCast(response, HotSpotResponse)
        If hr IsNot Nothing Then hr.Group = If(hr.Invalid, Nothing, FindArea(hr.Point))
        If Not IsGraded Then
            response.State = TTValueType.NoValue
            Return 0.0
        End If
        Dim inside As Boolean = hr IsNot Nothing AndAlso hr.Group IsNot Nothing
        response.State = If(inside, TTValueType.Correct, TTValueType.Incorrect)
        Return If(inside, ScoringInfo.Correct, ScoringInfo.Incorrect)
    End Function
    Public Overrides Function GetResults() As TTResults
        Return GetResults(Nothing)
    End Function
    ''' <summary>One result per region (1, 2, ...) and one for points outside them, each with its points.</summary>
    Public Overrides Function GetResults(ByVal participants As ICollection(Of TTParticipant)) As TTResults
        Dim given As List(Of TTResponse) = GetRestrictedResponseSet(participants)
        Dim results As New TTResults()
        Dim list As New List(Of TTResult)
        For i As Integer = 0 To _areas.Count
            Dim r As New TTResult()
            r.Name = If(i < _areas.Count, (i + 1).ToString(), "")
            r.Key = r.Name
            r.ValueType = If(i < _areas.Count, TTValueType.Correct, If(IsGraded, TTValueType.Incorrect, TTValueType.NoValue))
            r.PointResponses = New List(Of PointResponse)
            list.Add(r)
        Next
        Dim correct As Integer = 0
        For Each resp As TTResponse In given
            Dim hr As HotSpotResponse = TryCast(resp, HotSpotResponse)
            If hr Is Nothing OrElse hr.Invalid Then Continue For
            Dim area As HotSpotGroup = FindArea(hr.Point)
            Dim r As TTResult = list(If(area Is Nothing, _areas.Count, _areas.IndexOf(area)))
            r.Count += 1
            r.PointResponses.Add(hr.PointResponse)
            If area IsNot Nothing Then correct += 1
        Next
        For Each r As TTResult In list
            results.AddResult(r.Key, r)
        Next
        results.Responses = given.Count
        results.Responders = given.Count
        results.Participants = GetParticipantListCount(participants)
        results.TotalCorrect = correct
        Return results
    End Function
    Public Overrides Function LoadChild(ByVal reader As XmlReader) As Boolean
        If reader.LocalName <> XMLTags.kHotSpot Then Return MyBase.LoadChild(reader)
        Dim x As XElement = XMLMethods.ReadElement(reader)
        Dim img As XElement = x.Element(XMLTags.kHotSpotImage)
        _imageData = If(img Is Nothing OrElse img.Value.Length = 0, Nothing, Convert.FromBase64String(img.Value))
        _areas.Clear()
        Dim areas As XElement = x.Element(XMLTags.kAreas)
        If areas IsNot Nothing Then
            For Each g As XElement In areas.Elements(XMLTags.kGroup)
                Dim group As New HotSpotGroup()
                group.Load(XMLMethods.ElementReader(g))
                _areas.Add(group)
            Next
        End If
        Return True
    End Function
    ''' <summary>Writes the HotSpot element: the image (base64, with its size) and the regions.</summary>
    Public Overrides Sub SaveChildren(ByRef xWriter As XmlWriter, ByVal bQuestionList As Boolean)
        MyBase.SaveChildren(xWriter, bQuestionList)
        xWriter.WriteStartElement(XMLTags.kHotSpot)
        If _imageData IsNot Nothing Then
            xWriter.WriteStartElement(XMLTags.kHotSpotImage)
            Using img As Image = LoadHotSpotImage()
                xWriter.WriteAttributeString(XMLTags.kWidth, XmlConvert.ToString(img.Width))
                xWriter.WriteAttributeString(XMLTags.kHeight, XmlConvert.ToString(img.Height))
            End Using
            xWriter.WriteBase64(_imageData, 0, _imageData.Length)
            xWriter.WriteEndElement()
        End If
        xWriter.WriteStartElement(XMLTags.kAreas)
        For Each g As HotSpotGroup In _areas
            g.Save(xWriter)
        Next
        xWriter.WriteEndElement()
        xWriter.WriteEndElement()
    End Sub
End Class
