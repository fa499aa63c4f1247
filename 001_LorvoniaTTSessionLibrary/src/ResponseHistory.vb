Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class ResponseHistory
    Public ReadOnly Property DeviceID() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Last() As ResponseEntry
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property ResponseHistory() As System.Collections.Generic.IEnumerable(Of ResponseEntry)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private _deviceID As String
    Private _responseHistory As System.Collections.Generic.List(Of ResponseEntry)
    Public Sub AddResponseEntry(ByVal p0 As String, ByVal p1 As Date)
        Throw New NotImplementedException()
    End Sub
End Class
