''' <summary>
''' Each test drives Form1 as the program makes it: shown, its Load makes the stand-in camera on
''' the test's own frames in WEBCAM_FRAMES, and the message boxes and dialogs that a job opens
''' are answered here, as a user would.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own random folder under the temp path, and Dispose deletes it
    ''' with everything the test wrote there.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private form As Form1
    ''' <summary>
    ''' Answer removes an answer only when a button with that text is found on a box other than the
    ''' form, so an answer can be queued before the box that needs it opens.
    ''' </summary>
    Private ReadOnly answers As New Queue(Of String) 'buttons to press, in turn
    Private ReadOnly shown As New List(Of String) 'what the message boxes said, or the dialogs' types
    ''' <summary>
    ''' WithEvents is what lets Answer handle its Tick; the timer is only made in Open, so tests
    ''' that never call Open have no answerer.
    ''' </summary>
    Private WithEvents answerer As Timer

    Public Sub New()
        Directory.CreateDirectory(folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If answerer IsNot Nothing Then answerer.Dispose()
        If form IsNot Nothing Then form.Dispose()
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' Solid 320 by 240 pictures; the assigned function name is the returned value.
    ''' </summary>
    Private Function Frame(colour As Color) As Bitmap
        Frame = New Bitmap(320, 240)
        Using g As Graphics = Graphics.FromImage(Frame)
            g.Clear(colour)
        End Using
    End Function

    'Writes the frames for the stand-in camera and opens Form1 on them.
    Private Sub Open(ParamArray frames As Bitmap())
        ' The frames get a subfolder of their own because the camera shows every file in its
        ' folder, and the tests also write scripts, marker files and photos into the main folder.
        Dim frameFolder As String = Path.Combine(folder, "frames")
        Directory.CreateDirectory(frameFolder)
        For i = 0 To frames.Length - 1
            ' Frames are named 0.png, 1.png and so on, and are shown in sorted name order, which
            ' matches their order here only while there are fewer than ten.
            frames(i).Save(Path.Combine(frameFolder, i & ".png"), Imaging.ImageFormat.Png)
        Next
        ' This must be set before Form1 is made, since the camera reads the variable when it is
        ' created.
        Environment.SetEnvironmentVariable("WEBCAM_FRAMES", frameFolder)
        ' The timer runs on the UI thread, and a modal box keeps pumping messages, so Answer still
        ' ticks while a PerformClick is blocked inside MsgBox or ShowDialog.
        answerer = New Timer With {.Interval = 50, .Enabled = True}
        form = New Form1
        form.Show()
    End Sub

    ''' <summary>
    ''' Runs the message loop until done is true or the time is up; a timeout does not fail here, so
    ''' the next assertion reports it. Pump(Function() False, 1.5) just lets 1.5 seconds pass, more
    ''' than one camera tick.
    ''' </summary>
    Private Sub Pump(done As Func(Of Boolean), Optional seconds As Double = 6)
        Dim deadline As Date = Now.AddSeconds(seconds)
        Do Until done() OrElse Now > deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    'Presses the next answer's button on the open message box or dialog.
    Private Sub Answer(sender As Object, e As EventArgs) Handles answerer.Tick
        If answers.Count = 0 Then Exit Sub
        ' Form1 itself is skipped, so only a message box or dialog can take an answer.
        For Each dialog As Form In Application.OpenForms
            Dim button As Button = FindButton(dialog, answers.Peek())
            If dialog IsNot form AndAlso button IsNot Nothing Then
                ' A box with a private msgbox_text field is recorded by its text, any other dialog
                ' by its type name, as in the DialogForm of the Video Source test.
                Dim text As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                shown.Add(If(text Is Nothing, dialog.GetType().Name, text.GetValue(dialog)))
                ' Dequeued before the click, so the next answer is already at the front if the
                ' click leads straight to another box.
                answers.Dequeue()
                button.PerformClick()
                ' At most one button is pressed per tick, and the loop over OpenForms stops
                ' because the click can change that collection.
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Depth first, so buttons nested in panels are found; the first exact match wins.
    ''' </summary>
    Private Function FindButton(parent As Control, text As String) As Button
        For Each child As Control In parent.Controls
            If TypeOf child Is Button AndAlso child.Text = text Then Return child
            FindButton = FindButton(child, text)
            If FindButton IsNot Nothing Then Exit Function
        Next
        Return Nothing
    End Function

    'A click on ImgCapture where the pointer stands, as a user's click.
    Private Sub ClickPicture(x As Integer, y As Integer, Optional raise As String = "OnClick")
        ' The pointer is moved to the same point given in the event arguments, so the form's
        ' handler sees one point whichever of the two it reads.
        Cursor.Position = form.ImgCapture.PointToScreen(New Point(x, y))
        ' OnClick and OnDoubleClick are protected, so they are called through reflection; raise
        ' names the one to call.
        GetType(Control).GetMethod(raise, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.ImgCapture, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    Private Sub Mark()
        ' From (10,20) to (40,60) the area is x 10, y 20, width 30, height 40, so (25,40) lies
        ' inside it and (100,100) outside.
        ClickPicture(10, 20)
        ClickPicture(40, 60)
    End Sub

    'Camera Start and an area, then waits for the first frame.
    Private Sub StartCamera()
        form.btnStart.PerformClick()
        Mark()
        Pump(Function() form.ImgCapture.Image IsNot Nothing)
    End Sub

    'Camera Start, an area, Start detect, then waits for a motion.
    Private Sub Detect()
        StartCamera()
        ' The OK is for the "Detect is running" box that btnSave opens.
        answers.Enqueue("OK")
        form.btnSave.PerformClick()
        ' A motion can only be counted once a later frame differs, about a second after Start
        ' detect.
        Pump(Function() form.motion > 0)
    End Sub

    <Fact>
    Public Sub StartOpensTheMainWindow()
        Open()
        Assert.Equal("WebcamMotionDetector", form.Text)
        Assert.Equal(16, form.Icon.Width)
        Assert.Equal({"File", "Actions", "Camera"}, form.MainMenuStrip.Items.Cast(Of ToolStripItem).Select(Function(item) item.Text))
        Assert.Equal({"Open file", "Close file", "Take Photo", "Count"}, {form.Button1.Text, form.Button2.Text, form.Button3.Text, form.Button4.Text})
    End Sub

    <Fact>
    Public Sub CameraStartShowsEachFrameGreyedInsideTheArea()
        Open(Frame(Color.Red), Frame(Color.Yellow))
        StartCamera()
        Dim picture As Bitmap = form.ImgCapture.Image
        ' Inside the area the expected grey is the mean of red's channels, (255+0+0)/3 = 85;
        ' outside it the pixel keeps its colour.
        Assert.Equal(Color.FromArgb(85, 85, 85), picture.GetPixel(25, 40))
        Assert.Equal(Color.FromArgb(255, 0, 0), picture.GetPixel(100, 100))
        ' Waits for the yellow frame, seen as the outside pixel no longer being red.
        Pump(Function() CType(form.ImgCapture.Image, Bitmap).GetPixel(100, 100) <> Color.FromArgb(255, 0, 0))
        ' (255+255+0)/3 = 170 for yellow.
        Assert.Equal(Color.FromArgb(170, 170, 170), CType(form.ImgCapture.Image, Bitmap).GetPixel(25, 40))
    End Sub

    <Fact>
    Public Sub CameraStopStopsAndClears()
        Open(Frame(Color.Black), Frame(Color.White))
        Detect()
        form.btnStop.PerformClick()
        Dim motions As Long = form.motion
        ' Longer than one camera tick, so a timer still running would change a picture or the
        ' count.
        Pump(Function() False, 1.5)
        Assert.False(form.Timer1.Enabled OrElse form.Timer2.Enabled)
        Assert.Null(form.ImgVideo.Image)
        Assert.Null(form.ImgCapture.Image)
        Assert.Empty(form.ImgCapture.Controls)
        'Started again, a new area is not compared with the old reference frame.
        StartCamera()
        Pump(Function() False, 1.5)
        Assert.Equal(motions, form.motion)
    End Sub

    <Fact>
    Public Sub TwoClicksMarkTheAreaAndADoubleClickDeletesIt()
        Open(Frame(Color.Black))
        Mark()
        Dim panel As Control = Assert.Single(form.ImgCapture.Controls.Cast(Of Control))
        Assert.Equal(New Rectangle(10, 20, 30, 40), panel.Bounds)
        Assert.Equal(Color.Blue, panel.BackColor)
        ' With No the area stays; the prompt is still recorded, so shown holds it twice.
        answers.Enqueue("No")
        ClickPicture(25, 40, "OnDoubleClick")
        Assert.Single(form.ImgCapture.Controls)
        answers.Enqueue("Yes")
        ClickPicture(25, 40, "OnDoubleClick")
        Assert.Equal({"Delete the points?", "Delete the points?"}, shown)
        Assert.Empty(form.ImgCapture.Controls)
        ClickPicture(50, 50)
        ClickPicture(60, 70)
        ' After the delete a fresh pair of clicks marks a new area: (50,50) to (60,70) gives width
        ' 10 and height 20.
        Assert.Equal(New Rectangle(50, 50, 10, 20), form.ImgCapture.Controls(0).Bounds)
    End Sub

    <Fact>
    Public Sub StartDetectNeedsAnAreaThenKeepsAGreyedReference()
        Open(Frame(Color.Red))
        form.btnStart.PerformClick()
        answers.Enqueue("OK")
        ' Without an area this only warns, and Timer2 stays off.
        form.btnSave.PerformClick()
        Assert.False(form.Timer2.Enabled)
        Mark()
        answers.Enqueue("OK")
        form.btnSave.PerformClick()
        Assert.Equal({"Choose your two points!", "Detect is running"}, shown)
        Pump(Function() form.ImgCapture2.Image IsNot Nothing)
        Assert.Equal(Color.FromArgb(85, 85, 85), CType(form.ImgCapture2.Image, Bitmap).GetPixel(25, 40))
    End Sub

    <Fact>
    Public Sub AChangedAreaTurnsThePanelRedAndCountsAMotion()
        Dim changed As Bitmap = Frame(Color.Black)
        ' The changed pixel lies inside the area.
        changed.SetPixel(25, 40, Color.White)
        Open(Frame(Color.Black), changed)
        Detect()
        Assert.True(form.motion > 0)
        Assert.Equal(Color.Red, form.ImgCapture.Controls(0).BackColor)
    End Sub

    <Fact>
    Public Sub AnAreaMarkedBackwardsAndUnchangedIsNoMotion()
        Dim changed As Bitmap = Frame(Color.Black)
        ' This change lies outside the area, so it must not count.
        changed.SetPixel(100, 100, Color.White)
        Open(Frame(Color.Black), changed)
        ClickPicture(40, 60)
        ClickPicture(10, 20)
        ' Clicked from the far corner first, the area still comes out as the same rectangle.
        Assert.Equal(New Rectangle(10, 20, 30, 40), form.ImgCapture.Controls(0).Bounds)
        Detect()
        Assert.Equal(0, form.motion)
        Assert.Equal(Color.Blue, form.ImgCapture.Controls(0).BackColor)
    End Sub

    <Fact>
    Public Sub OpenFileStartsTheFileOnEachMotion()
        Open(Frame(Color.Black), Frame(Color.White))
        Dim script As String = Path.Combine(folder, "mark.sh")
        ' The script marks its run by creating "started"; vbLf keeps the line endings the shell
        ' expects, and chmod makes it runnable directly.
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "touch " & folder & "/started" & vbLf)
        Process.Start("chmod", "+x " & script).WaitForExit()
        form.OpenFileDialog1.FileName = script
        answers.Enqueue("Cancel")
        form.Button1.PerformClick()
        Assert.Equal("", form.TextBox1.Text)
        form.OpenFileDialog1.FileName = script
        answers.Enqueue("Open")
        form.Button1.PerformClick()
        Assert.EndsWith("mark.sh", form.TextBox1.Text)
        Assert.Equal(Color.Green, form.Button1.ForeColor)
        Detect()
        Pump(Function() File.Exists(Path.Combine(folder, "started")))
        Assert.True(File.Exists(Path.Combine(folder, "started")))
        ' A second click clears the choice; the concatenation is empty only if both the file name
        ' and the text box are empty.
        form.Button1.PerformClick()
        Assert.Equal("", form.OpenFileDialog1.FileName & form.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub CloseFileKillsTheProgramOnEachMotion()
        Open(Frame(Color.Black), Frame(Color.White))
        'A copy under a name of its own, since every process of that name is killed.
        Dim program As String = Path.Combine(folder, "wmd" & Path.GetRandomFileName().Substring(0, 8))
        File.Copy("/usr/bin/xeyes", program)
        form.OpenFileDialog2.FileName = program
        answers.Enqueue("Open")
        form.Button2.PerformClick()
        ' After Open, the dialog's FileName holds only the file name, without its folder.
        Assert.Equal(Path.GetFileName(program), form.OpenFileDialog2.FileName)
        Dim running As Process = Process.Start(program)
        Detect()
        ' True only if the process ends within five seconds, that is, it was killed on the motion.
        Assert.True(running.WaitForExit(5000))
    End Sub

    <Fact>
    Public Sub TakePhotoSavesTheFrameOnEachMotion()
        Open(Frame(Color.Black), Frame(Color.White))
        ' Preset, so the OK picks the test's folder as the one for photos.
        form.FolderBrowserDialog1.SelectedPath = folder
        answers.Enqueue("OK")
        form.Button3.PerformClick()
        Assert.Equal(Color.Green, form.Button3.ForeColor)
        Detect()
        ' The first saved photo, at the frame size.
        Using photo As New Bitmap(Path.Combine(folder, "Image 1.JPG"))
            Assert.Equal(New Size(320, 240), photo.Size)
        End Using
    End Sub

    <Fact>
    Public Sub CountShowsTheMotions()
        Open()
        form.motion = 2
        answers.Enqueue("OK")
        form.Button4.PerformClick()
        Assert.Equal({"Motion detected 2"}, shown)
    End Sub

    <Fact>
    Public Sub VideoFormatShowsTheFormatWhileTheCameraRuns()
        Open(Frame(Color.Black))
        ' While the camera is stopped, the menu only says so; once it runs, the size of the
        ' current frame is shown.
        answers.Enqueue("OK")
        form.VideoFormatToolStripMenuItem.PerformClick()
        form.btnStart.PerformClick()
        answers.Enqueue("OK")
        form.VideoFormatToolStripMenuItem.PerformClick()
        Assert.Equal({"Camera is stopped!", "320 x 240"}, shown)
    End Sub

    <Fact>
    Public Sub VideoSourceOpensTheSourceWhileTheCameraRuns()
        Open(Frame(Color.Black))
        answers.Enqueue("OK")
        form.VideoSourceToolStripMenuItem.PerformClick()
        form.btnStart.PerformClick()
        ' The folder browser has no msgbox_text field, so it is recorded by its type name.
        answers.Enqueue("Cancel")
        form.VideoSourceToolStripMenuItem.PerformClick()
        Assert.Equal({"Camera is stopped!", "DialogForm"}, shown)
    End Sub

    <Fact>
    Public Sub ExitClosesTheProgram()
        Open()
        form.ExitToolStripMenuItem.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub
End Class
