' Stops response-device polling and pulls results for the session's current question, and captures
' the whole multi-monitor desktop into one bitmap. UpdatePollingStatus and UpdateStatusLabel have
' empty bodies.
Imports TTPollingController
Imports TTResponseWare
Friend Class frmMain


    Public Sub UpdatePollingStatus()
    End Sub

    Public Sub EndPolling(Optional ByVal OverrideShowResults As Boolean = False)
        ' Shutdown polling
        ResponseDevices.EndPolling(False)

        ' Results are fetched only when a question is active and the devices report fresh data, so
        ' ending polling with no new responses skips GetResults.
        If (ControlModule.m_oSession.CurrentQuestion IsNot Nothing) AndAlso ResponseDevices.HasFreshData Then
            ControlModule.m_oSession.CurrentQuestion.GetResults()
        End If
    End Sub

    Public Sub UpdateStatusLabel(ByVal bPolling As Boolean)
    End Sub

    Public Function GetScreenShot() As System.Drawing.Bitmap
        Try
            Dim fullRect As Rectangle = System.Drawing.Rectangle.Empty
            Dim screens As Screen() = Screen.AllScreens
            Dim minX As Integer = Integer.MaxValue
            Dim minY As Integer = Integer.MaxValue

            ' For example, a 1920x1080 screen at (0,0) plus a 1280x1024 screen at (-1280,0) give a
            ' union of 3200x1080 and a copy origin of (-1280,0).
            For Each scr As Screen In Screen.AllScreens
                fullRect = Rectangle.Union(fullRect, scr.Bounds)
                If scr.Bounds.Left < minX Then minX = scr.Bounds.Left
                If scr.Bounds.Top < minY Then minY = scr.Bounds.Top
            Next

            Dim CopySize As New Size()
            CopySize.Width = fullRect.Width
            CopySize.Height = fullRect.Height

            Dim mybitmap As New Bitmap(fullRect.Width, fullRect.Height)
            Using g As Graphics = Graphics.FromImage(mybitmap)
                g.CopyFromScreen(minX, minY, 0, 0, CopySize, CopyPixelOperation.SourceCopy)
            End Using
            Return mybitmap

        Catch ex As Exception
            ' Any failure returns Nothing, so callers must check the result.
            Return Nothing
        End Try
    End Function
End Class
