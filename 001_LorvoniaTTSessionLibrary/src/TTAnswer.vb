''' <summary>
''' One answer of a multiple-choice question: its text and HTML, whether it is correct, and its
''' points (from the question's scoring unless set by hand), with attached files and properties.
''' </summary>
Public Class TTAnswer
    Implements System.ComponentModel.INotifyPropertyChanged

    Public Sub New()
        _files = New List(Of String)
        _properties = New SortedList(Of String, String)
        _id = System.Guid.NewGuid()
        _valueType = TTValueType.Incorrect
    End Sub

    Friend Sub New(ByVal oQuestion As MultiChoiceQuestion, ByVal sText As String, ByVal valueType As TTValueType)
        Me.New()
        _question = oQuestion
        _text = sText
        _valueType = valueType
    End Sub

    Public ReadOnly Property Files() As System.Collections.Generic.IEnumerable(Of String)
        Get
            Return _files
        End Get
    End Property
    ''' <summary>The answer's HTML; an answer that only has plain text gives it HTML-encoded.</summary>
    Public Property HTML() As String
        Get
            If String.IsNullOrEmpty(_html) Then Return System.Net.WebUtility.HtmlEncode(If(_text, ""))
            Return _html
        End Get
        Set(ByVal value As String)
            _html = value
            NotifyPropertyChanged("HTML")
        End Set
    End Property
    ''' <summary>HTML with relative image sources made full with the session's working directory.</summary>
    Public ReadOnly Property HTMLWithFullImagePaths() As String
        Get
            If _question Is Nothing OrElse _question.Parent Is Nothing OrElse String.IsNullOrEmpty(_question.Parent.WorkingDirectory) Then Return HTML
            Return Common.ConvertImagePathsToFull(HTML, _question.Parent.WorkingDirectory, False)
        End Get
    End Property
    Public Property ID() As System.Guid
        Get
            Return _id
        End Get
        Set(ByVal value As System.Guid)
            _id = value
        End Set
    End Property
    Public ReadOnly Property IsCorrect() As Boolean
        Get
            Return _valueType = TTValueType.Correct
        End Get
    End Property
    ''' <summary>True while the points are set by hand (SetPoints) rather than taken from the question.</summary>
    Public ReadOnly Property IsOverriden() As Boolean
        Get
            Return _isOverridden
        End Get
    End Property
    ''' <summary>
    ''' Hand-set points, else the question's ScoringInfo.Correct for a correct answer,
    ''' ScoringInfo.Incorrect for an incorrect one; an answer without value (or question) gives 0.
    ''' </summary>
    Public ReadOnly Property Points() As Double
        Get
            If _isOverridden Then Return _points
            If _question Is Nothing Then Return 0
            Select Case _valueType
                Case TTValueType.Correct : Return _question.ScoringInfo.Correct
                Case TTValueType.Incorrect : Return _question.ScoringInfo.Incorrect
                Case Else : Return 0
            End Select
        End Get
    End Property
    Public ReadOnly Property Question() As MultiChoiceQuestion
        Get
            Return _question
        End Get
    End Property
    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = value
            NotifyPropertyChanged("Text")
        End Set
    End Property
    ''' <summary>A named property of the answer; Nothing when unset. Setting Nothing removes it.</summary>
    Public Property TTProperty(ByVal key As String) As String
        Get
            Dim value As String = Nothing
            _properties.TryGetValue(key, value)
            Return value
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then _properties.Remove(key) Else _properties(key) = value
        End Set
    End Property
    Public Property ValueType() As TTValueType
        Get
            Return _valueType
        End Get
        Set(ByVal value As TTValueType)
            _valueType = value
            NotifyPropertyChanged("ValueType")
            If _question IsNot Nothing Then _question.NotifyPropertyChanged("Answers")
        End Set
    End Property
    Private _files As System.Collections.Generic.List(Of String)
    Private _html As String
    Private _id As System.Guid
    Private _isOverridden As Boolean
    Private _points As Double
    Private _properties As System.Collections.Generic.SortedList(Of String, String)
    Private _question As MultiChoiceQuestion
    Private _text As String
    Private _valueType As TTValueType

    Friend Sub SetQuestion(ByVal oQuestion As MultiChoiceQuestion)
        _question = oQuestion
    End Sub
    Friend ReadOnly Property Properties() As SortedList(Of String, String)
        Get
            Return _properties
        End Get
    End Property
    Friend ReadOnly Property RawHTML() As String
        Get
            Return _html
        End Get
    End Property

    Public Sub AddFile(ByVal sFile As String)
        If Not _files.Contains(sFile) Then _files.Add(sFile)
    End Sub
    Public Sub ClearFiles()
        _files.Clear()
    End Sub
    ''' <summary>Takes over the source's text, HTML, value, points, files and properties (not its question or ID).</summary>
    Public Sub CopyAnswer(ByVal oSource As TTAnswer)
        _text = oSource._text
        _html = oSource._html
        _valueType = oSource._valueType
        _points = oSource._points
        _isOverridden = oSource._isOverridden
        _files = New List(Of String)(oSource._files)
        _properties = New SortedList(Of String, String)(oSource._properties)
        NotifyPropertyChanged("Text")
    End Sub
    Public Sub DeleteFile(ByVal sFile As String)
        _files.Remove(sFile)
    End Sub
    Public Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(info))
    End Sub
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>Sets the answer's points by hand; they stay until UnsetPoints.</summary>
    Public Sub SetPoints(ByVal newPoints As Double)
        _points = newPoints
        _isOverridden = True
        NotifyPropertyChanged("Points")
    End Sub
    Public Sub UnsetPoints()
        _points = 0
        _isOverridden = False
        NotifyPropertyChanged("Points")
    End Sub
End Class
