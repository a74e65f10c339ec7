''' <summary>
''' Stand-in for the webcam and its WebCam_Capture library, which cannot be had here. Its video
''' source is the folder of pictures named by WEBCAM_FRAMES: after Start they are put into the
''' PictureBox handed to InitializeWebCam, in file-name order and round again, one each second.
''' </summary>
Public Class Webcam
    Dim picture As PictureBox
    Dim folder As String = Environment.GetEnvironmentVariable("WEBCAM_FRAMES")
    Dim frame As Integer = 0 'Next picture to show
    Dim WithEvents clock As New Timer With {.Interval = 1000}

    Public Sub InitializeWebCam(ByRef pictureBox As PictureBox)
        picture = pictureBox
    End Sub

    Public Sub Start()
        clock.Start()
        ShowFrame()
    End Sub

    Public Sub [Stop]()
        clock.Stop()
    End Sub

    Private Sub ShowFrame() Handles clock.Tick
        Dim files As String() = If(Directory.Exists(folder), Directory.GetFiles(folder), New String() {})
        If files.Length = 0 Then
            picture.Image = Nothing
            Exit Sub
        End If
        Array.Sort(files)
        Using source As New Bitmap(files(frame Mod files.Length))
            picture.Image = New Bitmap(source)
        End Using
        frame += 1
    End Sub

    'Video Source: choose another folder of pictures
    Public Sub AdvanceSetting()
        If Not clock.Enabled Then Exit Sub
        Using dialog As New FolderBrowserDialog With {.SelectedPath = folder}
            If dialog.ShowDialog() = DialogResult.OK Then
                folder = dialog.SelectedPath
                frame = 0
            End If
        End Using
    End Sub

    'Video format: the size of the current frame
    Public Sub ResolutionSetting()
        If clock.Enabled AndAlso picture.Image IsNot Nothing Then
            MsgBox(picture.Image.Width & " x " & picture.Image.Height)
        End If
    End Sub
End Class
