' Watches a rectangle of a webcam picture, chosen by the user, and reacts when anything inside it
' changes. Timer1 copies the live frame into ImgCapture with the rectangle greyed and, while tf is
' set, compares it pixel by pixel with the reference frame that Timer2 keeps writing into
' ImgCapture2. A change turns the overlay panel red and counts a motion. Depending on the menu
' settings, it also starts a chosen file, kills processes named after a second file and saves a
' JPEG. The rectangle comes from two clicks on ImgCapture and is kept in x1, y1, x2 and y2, which
' the greying, the comparison and the buttons all share; x2 + y2 = 0 means no area is chosen.
Imports WebCam_Capture
Public Class Form1
    ''' <summary>
    ''' Goes up only when a photo is saved and supplies the number in its file name; nothing resets
    ''' it.
    ''' </summary>
    Public icount As Long = 0 'photo count
    ''' <summary>
    ''' Goes up once for each Timer1 tick that finds a change, so a change that lasts several ticks
    ''' is counted several times.
    ''' </summary>
    Public motion As Long = 0 'motion count
    Dim camera As Webcam
    ''' <summary>
    ''' Set by the second click and by btnSave, cleared by btnStop and the double-click; Timer1_Tick
    ''' compares only while it is True.
    ''' </summary>
    Dim tf As Boolean = False 'Controll the detecting
    ''' <summary>
    ''' After the second click the corners hold x1 &lt;= x2 and y1 &lt;= y2 in ImgCapture
    ''' coordinates; while they are all zero the greyscale loops touch only pixel (0,0).
    ''' </summary>
    Dim x1 As Integer 'First point x value
    Dim y1 As Integer 'First point y value
    Dim x2 As Integer 'Second point x value
    Dim y2 As Integer 'Second point y value
    ''' <summary>
    ''' Goes 0, 1, then back to 0 on the second click, and further clicks are ignored until the area
    ''' is deleted.
    ''' </summary>
    Dim s As Integer = 0 'Click count
    ''' <summary>
    ''' Overlay over the chosen area: blue means the last comparison found no change, red means it
    ''' found one.
    ''' </summary>
    Dim pan As New Panel()
    'Close the file
    Public Sub fileclose()
        Dim processes As Process() = System.Diagnostics.Process.GetProcesses()
        For i = 0 To processes.Length - 1
            ' Only works once CloseFileToolStripMenuItem_CheckedChanged has overwritten FileName
            ' with a process name; every process with that name is killed.
            If processes(i).ProcessName = OpenFileDialog2.FileName Then
                processes(i).Kill()
            End If
            ' Every Process object returned by GetProcesses is disposed, whether it was killed or
            ' not.
            processes(i).Dispose()

        Next
    End Sub
    'The comparison
    Public Sub osszehasonlit()
        ' No reference frame exists yet, because btnSave hasn't started Timer2 or the area was
        ' just redrawn, so nothing is compared.
        If ImgCapture2.Image Is Nothing Then
            Exit Sub
        End If
        ' elso is the live frame and is also the image saved as the photo, so the photo is grey
        ' only inside the area.
        Dim elso As Bitmap = New Bitmap(ImgCapture.Image)
        Dim masodik As Bitmap = New Bitmap(ImgCapture2.Image)
        Dim encounter As Integer
        Dim c As Boolean = True
        ' Bounds are inclusive: corners (10,5) and (12,6) give 3 × 2 = 6 pixels, so 5 matches out
        ' of 6 already count as a change.
        Dim pixel As Integer = (x2 - x1 + 1) * (y2 - y1 + 1)
        For i = x1 To x2
            For j = y1 To y2
                Dim a As Color = elso.GetPixel(i, j)
                If a.Equals(masodik.GetPixel(i, j)) Then
                    encounter += 1
                End If
            Next
        Next
        ' The area counts as changed when any pixel in the rectangle differs between the two frames.
        If encounter < pixel Then
            c = False
        End If
        If c = True Then
            pan.BackColor = Color.Blue
        Else
            pan.BackColor = Color.Red
            ' Each tick that finds a change starts the file again and repeats the kill, so both
            ' happen once per tick while the change lasts.
            If OpenFileDialog1.FileName <> "" Then
                'With process we open the file
                Process.Start(OpenFileDialog1.FileName)?.Dispose()
            End If
            If OpenFileDialog2.FileName <> "" Then
                fileclose()
            End If
            motion += 1
            If TakePhotoToolStripMenuItem.Checked Then
                icount += 1
                ' Str puts a space before a positive number, so the third photo is saved as "Image
                ' 3.JPG" in the chosen folder.
                elso.Save(FolderBrowserDialog1.SelectedPath & "/Image" & Str(icount) & ".JPG", System.Drawing.Imaging.ImageFormat.Jpeg)
            End If
        End If
        elso.Dispose()
        masodik.Dispose()
    End Sub
    'The function what converting black&white
    Private Function feketefeher(ByVal kep As Image) As Image
        ' Exit Function returns Nothing, so a missing camera frame empties the PictureBox; for
        ' ImgCapture2 this keeps the comparison off.
        If kep Is Nothing Then
            Exit Function
        End If
        Dim bmp As New Bitmap(kep)
        Dim i As Integer
        Dim j As Integer
        Dim RGB As Color
        ' Only the chosen rectangle is greyed and pixels outside it keep their colour.
        For i = x1 To x2
            For j = y1 To y2
                RGB = bmp.GetPixel(i, j)
                Dim r As Integer = RGB.R()
                Dim g As Integer = RGB.G()
                Dim b As Integer = RGB.B()
                ' The / operator divides as Double and the assignment rounds to Integer: r, g, b =
                ' 1, 2, 2 gives 5/3 ≈ 1.67, which is stored as 2.
                Dim v As Integer = (r + g + b) / 3
                bmp.SetPixel(i, j, Color.FromArgb(v, v, v))
            Next
        Next
        Return bmp
    End Function

    Private Sub Form1_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Both timers read ImgVideo.Image as the live frame, so the camera is tied to that
        ' PictureBox.
        camera = New Webcam
        camera.InitializeWebCam(Me.ImgVideo)
    End Sub

    Private Sub btnStart_Click(sender As Object, e As System.EventArgs) Handles btnStart.Click
        camera.Start()
        btnStart.Enabled = False
        btnStop.Enabled = True
        btnSave.Enabled = True
        ' Only Timer1 starts here, so the view is shown greyed but nothing is compared until
        ' btnSave starts Timer2.
        Timer1.Start()
    End Sub

    Private Sub btnStop_Click(sender As Object, e As System.EventArgs) Handles btnStop.Click
        camera.Stop()
        btnStop.Enabled = False
        btnSave.Enabled = False
        btnStart.Enabled = True
        Timer1.Stop()
        ' Stopping also clears the area and tf, so after a restart two new clicks and btnSave are
        ' needed before detection resumes.
        Timer2.Stop()
        ImgVideo.Image = Nothing
        ImgCapture.Image = Nothing
        ImgCapture.Controls.Remove(pan)
        tf = False
        s = 0
        x1 = 0
        x2 = 0
        y1 = 0
        y2 = 0
    End Sub

    Private Sub btnSave_Click(sender As Object, e As System.EventArgs) Handles btnSave.Click
        ' This is the same test for a chosen area that ImgCapture_Click uses.
        If x2 + y2 > 0 Then
            tf = True
            ' Timer2 keeps running, so each comparison uses the reference from the latest Timer2
            ' tick.
            Timer2.Start()
            MsgBox("Detect is running")
        Else
            MsgBox("Choose your two points!")
        End If
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As System.EventArgs) Handles Timer1.Tick
        ' The new image is set before the old one is disposed, so the PictureBox never holds a
        ' disposed image.
        Dim old As Image = ImgCapture.Image
        ImgCapture.Image = feketefeher(ImgVideo.Image)
        old?.Dispose()
        If tf = True Then
            osszehasonlit()
        End If
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As System.EventArgs) Handles Timer2.Tick
        Dim old As Image = ImgCapture2.Image
        ImgCapture2.Image = feketefeher(ImgVideo.Image)
        old?.Dispose()
    End Sub

    Private Sub ImgCapture_Click(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ImgCapture.Click
        If (x2 + y2 > 0) Then Exit Sub
        ' MousePosition is in screen coordinates; PointToClient turns it into ImgCapture
        ' coordinates, which the pixel loops then use as bitmap coordinates.
        Dim pos As Point = ImgCapture.PointToClient(MousePosition)
        s += 1
        If s = 1 Then
            'Save the first point location
            x1 = pos.X
            y1 = pos.Y
            Beep()
        ElseIf s = 2 Then
            'Save the second pint location
            x2 = pos.X
            y2 = pos.Y
            ' After Then both statements run only when the If holds, which swaps the corners:
            ' clicks at (50,40) and then (20,60) give x1=20, x2=50, y1=40, y2=60.
            If x2 < x1 Then x2 = x1 : x1 = pos.X
            If y2 < y1 Then y2 = y1 : y1 = pos.Y
            ' The panel is x2 - x1 by y2 - y1 (30 × 20 in that example), while the comparison
            ' checks 31 × 21 pixels.
            pan.Width = x2 - x1
            pan.Height = y2 - y1
            pan.Enabled = False
            pan.BackColor = Color.Blue
            pan.Location = New Point(x1, y1)
            s = 0
            'Show the panel
            ImgCapture.Controls.Add(pan)
            ' The reference frame was greyed for the old area; Timer2 makes a new one.
            ImgCapture2.Image = Nothing
            ' The comparison is switched on, but osszehasonlit returns early until Timer2 fills
            ' ImgCapture2 again.
            tf = True
            Beep()
        End If
    End Sub

    Private Sub ImgCapture_DoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ImgCapture.DoubleClick
        If MsgBox("Delete the points?", vbYesNo) = MsgBoxResult.Yes Then
            'Delete the two points
            x1 = 0
            x2 = 0
            y1 = 0
            y2 = 0
            s = 0
            'Delete the panel
            ImgCapture.Controls.Remove(pan)
            tf = False
        End If
    End Sub

    Private Sub OpenFileToolStripMenuItem_CheckedChanged(sender As Object, e As System.EventArgs) Handles OpenFileToolStripMenuItem.CheckedChanged
        If OpenFileToolStripMenuItem.Checked Then
            'Show the dialog
            If OpenFileDialog1.ShowDialog = DialogResult.Cancel Then
                ' Unchecking here raises this handler again; its Else branch clears FileName, so
                ' the code below resets the button and the text.
                OpenFileToolStripMenuItem.Checked = False
            End If
        Else
            OpenFileDialog1.FileName = ""
        End If
        'If we choose the file
        If OpenFileDialog1.FileName <> "" Then
            Button1.ForeColor = Color.Green
            Dim i1 As Integer = OpenFileDialog1.FileName.Length
            'Searching the name of the file
            For i = OpenFileDialog1.FileName.Length - 1 To 0 Step -1
                Dim r = OpenFileDialog1.FileName.Substring(i, 1)
                If r = "\" Then Exit For
                i1 -= 1
            Next
            TextBox1.Text = OpenFileDialog1.FileName.Substring(i1, OpenFileDialog1.FileName.Length - i1)
        Else
            Button1.ForeColor = Color.Black
            TextBox1.Text = ""
        End If
    End Sub

    Private Sub CloseFileToolStripMenuItem_CheckedChanged(sender As Object, e As System.EventArgs) Handles CloseFileToolStripMenuItem.CheckedChanged
        Dim proc As Process
        If CloseFileToolStripMenuItem.Checked Then
            If OpenFileDialog2.ShowDialog = DialogResult.Cancel Then
                CloseFileToolStripMenuItem.Checked = False
            End If
        Else
            OpenFileDialog2.FileName = ""
        End If

        If OpenFileDialog2.FileName <> "" Then
            Button2.ForeColor = Color.Green
            Dim i1 As Integer = OpenFileDialog2.FileName.Length
            ' Same backward scan, which shows only the file name in TextBox2.
            For i = OpenFileDialog2.FileName.Length - 1 To 0 Step -1
                Dim r = OpenFileDialog2.FileName.Substring(i, 1)
                If r = "\" Then Exit For
                i1 -= 1
            Next
            TextBox2.Text = OpenFileDialog2.FileName.Substring(i1, OpenFileDialog2.FileName.Length - i1)
            'With process we open the file
            proc = System.Diagnostics.Process.Start(OpenFileDialog2.FileName)
            ' No process when a program already running opens the file: its name can't be learnt.
            If proc Is Nothing Then CloseFileToolStripMenuItem.Checked = False : Exit Sub
            ' Under Mono the new process bears this program's name until it has loaded its own.
            System.Threading.Thread.Sleep(500)
            ' From here on FileName holds a process name, not a path; fileclose compares running
            ' processes with it, while TextBox2 keeps the file name.
            OpenFileDialog2.FileName = proc.ProcessName
            'With this we close the file
            proc.Kill()
        Else
            Button2.ForeColor = Color.Black
            TextBox2.Text = ""
        End If
    End Sub

    Private Sub CountToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles CountToolStripMenuItem.Click
        ' The count covers Timer1 ticks that found a change, not separate events.
        MsgBox("Motion detected " & motion)
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As System.EventArgs) Handles Button1.Click
        If OpenFileToolStripMenuItem.Checked Then
            ' Toggling Checked raises OpenFileToolStripMenuItem_CheckedChanged, which shows the
            ' dialog.
            OpenFileToolStripMenuItem.Checked = False
        Else
            OpenFileToolStripMenuItem.Checked = True
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As System.EventArgs) Handles Button2.Click
        If CloseFileToolStripMenuItem.Checked Then
            ' Same toggle as Button1_Click, here driving
            ' CloseFileToolStripMenuItem_CheckedChanged.
            CloseFileToolStripMenuItem.Checked = False
        Else
            CloseFileToolStripMenuItem.Checked = True
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As System.EventArgs) Handles Button3.Click
        ' Acts as a click on the menu item, whose CheckedChanged handler asks for the photo
        ' folder.
        TakePhotoToolStripMenuItem.PerformClick()
    End Sub

    Private Sub Button4_Click(sender As Object, e As System.EventArgs) Handles Button4.Click
        CountToolStripMenuItem.PerformClick()
    End Sub

    Private Sub TakePhotoToolStripMenuItem_CheckedChanged(sender As Object, e As System.EventArgs) Handles TakePhotoToolStripMenuItem.CheckedChanged
        If TakePhotoToolStripMenuItem.Checked Then
            If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Button3.ForeColor = Color.Green
                Dim i1 As Integer = FolderBrowserDialog1.SelectedPath.Length
                ' Same backward scan, so TextBox3 shows only the last folder name.
                For i = FolderBrowserDialog1.SelectedPath.Length - 1 To 0 Step -1
                    Dim r = FolderBrowserDialog1.SelectedPath.Substring(i, 1)
                    If r = "\" Then Exit For
                    i1 -= 1
                Next
                TextBox3.Text = FolderBrowserDialog1.SelectedPath.Substring(i1, FolderBrowserDialog1.SelectedPath.Length - i1)
            Else
                ' Unchecking raises this handler again, and its Else branch resets Button3 and
                ' TextBox3.
                TakePhotoToolStripMenuItem.Checked = False
            End If
        Else
            Button3.ForeColor = Color.Black
            TextBox3.Text = ""
        End If
    End Sub

    Private Sub VideoFormatToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles VideoFormatToolStripMenuItem.Click
        camera.ResolutionSetting()
        ' btnStart is enabled only before Start and after Stop, so this message appears whenever
        ' the camera isn't running.
        If btnStart.Enabled = True Then
            MsgBox("Camera is stopped!")
        End If
    End Sub

    Private Sub VideoSourceToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles VideoSourceToolStripMenuItem.Click
        camera.AdvanceSetting()
        ' Same check as in VideoFormatToolStripMenuItem_Click.
        If btnStart.Enabled = True Then
            MsgBox("Camera is stopped!")
        End If
    End Sub
End Class
