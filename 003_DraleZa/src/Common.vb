''' <summary>
''' The program's shared helpers: the session library's Common (DisplayString and the rest) and
''' the program's settings.
''' </summary>
Public Class Common
    Inherits Lorvonia.TTSessionLibrary.Common

    Public Shared g_oSettings As New ProgramSettings()

    Public Class ProgramSettings
        ''' <summary>The user's state: state standards of other states are left out of exports.</summary>
        Public Property UserState As String = ""
    End Class
End Class
