' Lets the user edit a hot spot question's image and its first group of areas. The constructor
' loads both into hotSpotCanvas, and Save writes the canvas image and areas back to the question,
' then calls Score. Cancel only closes the dialog with a Cancel result. Key presses go to the
' canvas first, and the form's default handling runs only when the canvas reports the key
' unhandled.
Imports Lorvonia.TTSessionLibrary
Imports TTUI

Public Class frmHotSpotEditor
    Private _question As HotSpotQuestion = Nothing
    Public Sub New(question As HotSpotQuestion, fromSessionEditor As Boolean)

        ' This call is required by the designer.
        InitializeComponent()
        Me.KeyPreview = True    'So we can handle key events
        'Load the image from the Question into the HotSpot editor
        Dim hsg As HotSpotGroup = Nothing
        ' Only the first area group is edited, and if Areas is Nothing or empty the canvas starts
        ' with no group.
        If question.Areas IsNot Nothing AndAlso question.Areas.Count > 0 Then
            hsg = question.Areas(0)
        End If
        hotSpotCanvas.LoadData(question.LoadHotSpotImage(), hsg)
        ' Replacing the image is hidden when the dialog is opened from the session editor.
        btnChangeImage.Visible = Not fromSessionEditor
        _question = question
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Me.DialogResult = DialogResult.OK
        'Save the image and coordinates back to the question
        _question.SaveHotSpotImage(hotSpotCanvas.HotSpotImage)
        ' Areas is emptied and then refilled with at most one group, so saving a canvas with no
        ' shapes leaves the question with an empty Areas list.
        _question.Areas.Clear()
        If hotSpotCanvas.Areas.Shapes.Count > 0 Then
            _question.Areas.Add(hotSpotCanvas.Areas)
        End If
        _question.Score()
        Me.Close()
    End Sub

    Private Sub btnChangeImage_Click(sender As Object, e As EventArgs) Handles btnChangeImage.Click
        Dim newImage As Image = PromptForImage(Me)
        ' Passing Nothing as the group drops the existing spots along with the old image, while a
        ' cancelled or failed prompt leaves the canvas unchanged.
        If newImage IsNot Nothing Then
            'delete the spots
            'Change the image
            hotSpotCanvas.LoadData(newImage, Nothing)
        End If
    End Sub

    Public Shared Function PromptForImage(parent As System.Windows.Forms.IWin32Window) As Image
        Dim returnImage As Image = Nothing
        Dim ofd As New OpenFileDialog()
        ofd.Filter = Lorvonia.TTSessionLibrary.HotSpotQuestion.IMAGE_FILTER
        ofd.Multiselect = False
        ofd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
        ofd.FilterIndex = 0
        ofd.RestoreDirectory = True
        ofd.CheckFileExists = True
        ' Any exception while loading or compressing the file returns Nothing with no message, and
        ' an oversized JPEG shows a message and also returns Nothing.
        If ofd.ShowDialog(parent) = DialogResult.OK Then
            Try
                ' The size limit is tested against the encoded length of the compressed image, and
                ' only when the compressed result is JPEG.
                returnImage = Lorvonia.TTSessionLibrary.HotSpotQuestion.CompressImage(New Bitmap(ofd.FileName))
                ' If we have to resave it as JPEG, and the file size is still exceeding limit, then display error message
                If returnImage.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Jpeg) AndAlso _
                    EncodedJpegLength(returnImage) > Lorvonia.TTSessionLibrary.HotSpotQuestion.MAX_HOTSPOT_IMAGE_SIZE Then
                    TTMsgBox.ShowForm(My.Resources.Localization.HotSpotImageFailure_Size, MsgBoxStyle.OkOnly, "", Nothing, "OK")
                    returnImage = Nothing
                End If

            Catch ex As Exception
                returnImage = Nothing
            End Try
        End If
        Return returnImage
    End Function

    ''' <summary>
    ''' The size comes from re-encoding the image as JPEG in memory, so it can differ from the
    ''' length of the file on disk.
    ''' </summary>
    Private Shared Function EncodedJpegLength(img As Image) As Long
        Using ms As New IO.MemoryStream()
            img.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
            Return ms.Length
        End Using
    End Function

    Private Sub btnAddSpot_Click(sender As Object, e As EventArgs) Handles btnAddSpot.Click
        hotSpotCanvas.InsertArea()
    End Sub

    Private Sub btnClearSpots_Click(sender As Object, e As EventArgs) Handles btnClearSpots.Click
        hotSpotCanvas.Areas = Nothing
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        Dim retVal As Boolean
        ' keyData packs the key code with modifier flags, so masking with Keys.KeyCode strips the
        ' modifiers, and each modifier is then tested as its own bit.
        If hotSpotCanvas.HandleKeyDown(Me, keyData And Keys.KeyCode, (keyData And Keys.Shift) <> 0, (keyData And Keys.Control) <> 0, _
                (keyData And Keys.Alt) <> 0) Then
            retVal = True
        Else
            retVal = MyBase.ProcessCmdKey(msg, keyData)
        End If
        Return retVal
    End Function

    Private Sub frmHotSpotEditor_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' KeyPreview, set in the constructor, lets the form receive these events before its child
        ' controls do.
        e.Handled = hotSpotCanvas.HandleKeyDown(sender, e.KeyCode, e.Shift, e.Control, e.Alt)
    End Sub

End Class
