Namespace My.Resources
    ''' <summary>The program's localized strings, read from Localization.resx.</summary>
    Friend Module Localization
        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("DraleZa.Localization", GetType(Localization).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property CleaningRTFError() As String
            Get
                Return ResourceManager.GetString("CleaningRTFError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Export() As String
            Get
                Return ResourceManager.GetString("Export", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ExportFailed() As String
            Get
                Return ResourceManager.GetString("ExportFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ExportNoOKRTF() As String
            Get
                Return ResourceManager.GetString("ExportNoOKRTF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ExportOKRTF() As String
            Get
                Return ResourceManager.GetString("ExportOKRTF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ExportingToRTF() As String
            Get
                Return ResourceManager.GetString("ExportingToRTF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HotSpotImageFailure_Size() As String
            Get
                Return ResourceManager.GetString("HotSpotImageFailure_Size", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NoAnswer() As String
            Get
                Return ResourceManager.GetString("NoAnswer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property QuestionRTFExportFailed() As String
            Get
                Return ResourceManager.GetString("QuestionRTFExportFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property QuestionRTFExportFailure() As String
            Get
                Return ResourceManager.GetString("QuestionRTFExportFailure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RTFExport_RationaleFailed() As String
            Get
                Return ResourceManager.GetString("RTFExport_RationaleFailed", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
