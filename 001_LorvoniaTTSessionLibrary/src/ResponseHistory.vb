''' <summary>Every response one device gave to one question, oldest first.</summary>
Public Class ResponseHistory
    ''' <summary>
    ''' The device ID is fixed at construction and defaults to Nothing; only the entries change
    ''' afterwards.
    ''' </summary>
    Public Sub New(Optional ByVal deviceID As String = Nothing)
        _deviceID = deviceID
    End Sub
    Public ReadOnly Property DeviceID() As String
        Get
            Return _deviceID
        End Get
    End Property
    ''' <summary>The latest entry, Nothing when there is none.</summary>
    Public ReadOnly Property Last() As ResponseEntry
        Get
            If _responseHistory.Count = 0 Then Return Nothing
            Return _responseHistory(_responseHistory.Count - 1)
        End Get
    End Property
    ''' <summary>
    ''' This returns the live list rather than a copy, so later additions show through it.
    ''' </summary>
    Public ReadOnly Property ResponseHistory() As System.Collections.Generic.IEnumerable(Of ResponseEntry)
        Get
            Return _responseHistory
        End Get
    End Property
    Private _deviceID As String
    Private _responseHistory As New System.Collections.Generic.List(Of ResponseEntry)
    ''' <summary>
    ''' Entries are appended without sorting, so oldest-first order and Last hold only when callers
    ''' add entries in time order.
    ''' </summary>
    Public Sub AddResponseEntry(ByVal response As String, ByVal timeStamp As Date)
        _responseHistory.Add(New ResponseEntry(response, timeStamp))
    End Sub
    ''' <summary>
    ''' Removes every entry but keeps the device ID.
    ''' </summary>
    Friend Sub Clear()
        _responseHistory.Clear()
    End Sub
End Class
