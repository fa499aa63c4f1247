<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("PowerPointHost")>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Lorvonia.Tests")>

''' <summary>
''' The add-in class that PowerPoint calls when it loads the add-in.
''' </summary>
Public Class ThisAddIn
    Public Sub ThisAddIn_Startup(ByVal sender As Object, ByVal e As EventArgs)
        TTResponseWare.ControlModule.m_oSession = New TTSession()
        TTResponseWare.ControlModule.m_oShowbar = New frmMain()
    End Sub
End Class
