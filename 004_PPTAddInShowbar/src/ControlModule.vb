Namespace Global.TTResponseWare
    ''' <summary>
    ''' The add-in's session state: the open session and the showbar form.
    ''' </summary>
    Friend Module ControlModule
        Public m_oSession As TTSession
        Public m_oShowbar As Global.PPTAddInShowbar.frmMain
    End Module
End Namespace
