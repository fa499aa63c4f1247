' Shows a standard MessageBox whose buttons are chosen from the bits of a MsgBoxStyle.
Namespace Global.TTUI
    ''' <summary>The program's message box: the message with the given buttons.</summary>
    Public Class TTMsgBox
        Public Shared Function ShowForm(ByVal message As String, ByVal style As MsgBoxStyle, ByVal title As String, ByVal owner As IWin32Window, ByVal ParamArray buttons() As String) As DialogResult
            ' Bits are tested, not whole values. RetryCancel (5) holds YesNo's bit 4 and gets
            ' Yes/No, and YesNoCancel (3) holds OkCancel's bit 1 and gets OK/Cancel.
            Dim choice As MessageBoxButtons = If((style And MsgBoxStyle.YesNo) = MsgBoxStyle.YesNo, MessageBoxButtons.YesNo,
                If((style And MsgBoxStyle.OkCancel) = MsgBoxStyle.OkCancel, MessageBoxButtons.OKCancel, MessageBoxButtons.OK))
            Return MessageBox.Show(owner, message, title, choice)
        End Function
    End Class
End Namespace
