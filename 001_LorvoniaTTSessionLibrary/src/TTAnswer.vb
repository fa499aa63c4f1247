Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class TTAnswer
    Implements System.ComponentModel.INotifyPropertyChanged
    Public ReadOnly Property Files() As System.Collections.Generic.IEnumerable(Of String)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property HTML() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property HTMLWithFullImagePaths() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property ID() As System.Guid
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As System.Guid)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property IsCorrect() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property IsOverriden() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Points() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Question() As MultiChoiceQuestion
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property Text() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property TTProperty(ByVal p0 As String) As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property ValueType() As TTValueType
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As TTValueType)
            Throw New NotImplementedException()
        End Set
    End Property
    Private _files As System.Collections.Generic.List(Of String)
    Private _html As String
    Private _isOverridden As Boolean
    Private _points As Double
    Private _properties As System.Collections.Generic.SortedList(Of String, String)
    Private _question As MultiChoiceQuestion
    Private _text As String
    Private _valueType As TTValueType
    Public Sub AddFile(ByVal p0 As String)
        Throw New NotImplementedException()
    End Sub
    Public Sub ClearFiles()
        Throw New NotImplementedException()
    End Sub
    Public Sub CopyAnswer(ByVal p0 As TTAnswer)
        Throw New NotImplementedException()
    End Sub
    Public Sub DeleteFile(ByVal p0 As String)
        Throw New NotImplementedException()
    End Sub
    Public Sub NotifyPropertyChanged(ByVal p0 As String)
        Throw New NotImplementedException()
    End Sub
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Public Sub SetPoints(ByVal p0 As Double)
        Throw New NotImplementedException()
    End Sub
    Public Sub UnsetPoints()
        Throw New NotImplementedException()
    End Sub
End Class
