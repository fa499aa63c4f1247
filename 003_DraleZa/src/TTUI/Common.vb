Namespace Global.TTUI
    Public Class Common
        ''' <summary>How a button shows its image: in its own colours or tinted to the style.</summary>
        Public Enum DefaultImageColor
            ColorfulImage
            MonochromeImage
        End Enum
    End Class
End Namespace
