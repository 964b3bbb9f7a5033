' The form's timers tick on the thread that pumps its messages, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own uniquely named temp
    ''' folder and its own form.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "skyeye-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly form As New Form1()
    ''' <summary>
    ''' Set by the theory before WriteFrames runs, so both the saved files and FramePath use the
    ''' same extension.
    ''' </summary>
    Private frameType As String = ".jpg"

    ' Writes sky1 to skyN of frameType, plain gray frames each brighter than the one before;
    ' frame spot also has a white point at (80, 60).
    Private Sub WriteFrames(ByVal count As Integer, Optional ByVal spot As Integer = 0)
        ' CreateDirectory does nothing if the folder already exists.
        Directory.CreateDirectory(folder)
        For i = 1 To count
            Using frame As New Bitmap(160, 120)
                Using g = Graphics.FromImage(frame)
                    ' Frame i is a flat gray of Shade(i) on every channel, so frame 1 is 30 and
                    ' frame 8 is 100.
                    g.Clear(Color.FromArgb(Shade(i), Shade(i), Shade(i)))
                    ' The 8-pixel circle spans 76 to 84 on both axes, which centres it on (80,
                    ' 60).
                    If i = spot Then g.FillEllipse(Brushes.White, 76, 56, 8, 8)
                End Using
                ' The encoder follows frameType, so the .png theory case gets real PNG files
                ' rather than JPEG data under a .png name.
                frame.Save(FramePath(i), If(frameType = ".png", Imaging.ImageFormat.Png, Imaging.ImageFormat.Jpeg))
            End Using
        Next
    End Sub

    Private Shared Function Shade(ByVal number As Integer) As Integer
        ' Each step adds 10: frame 3 gives 50. Channels stay under 256 for up to 23 frames.
        Return 20 + number * 10
    End Function

    Private Function FramePath(ByVal number As Integer) As String
        Return Path.Combine(folder, "sky" & number & frameType)
    End Function

    ' What FilePath_Click does with the file that the dialog gives.
    Private Sub OpenFrame(ByVal number As Integer)
        form.Show()
        ' The full path, the bare file name and the extension are set separately, just as the
        ' dialog handler would set them, before the parser reads them.
        form.SavedPath = FramePath(number)
        form.TempString = "sky" & number & frameType
        form.ImageFormatType = frameType
        form.FilenameParser()
    End Sub

    Private Shared Sub PumpUntil(ByVal done As Func(Of Boolean))
        ' On timeout the loop just returns without failing, so the assertion that follows reports
        ' the error.
        Dim deadline = DateTime.Now.AddSeconds(10)
        Do Until done() OrElse DateTime.Now > deadline
            ' The form's timers tick only while this thread processes messages, so the wait has to
            ' keep pumping them.
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
    End Sub

    Private Function Shown(ByVal number As Integer) As String
        ' This is the expected FrameNumber text: the frame number, a carriage return, then the
        ' file's last write time in the default string form.
        Return "Frame Number: " & number & vbCr & File.GetLastWriteTime(FramePath(number))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        ' Windows will not delete a directory that is the process's working directory, so the
        ' working directory is moved to the temp path first.
        Environment.CurrentDirectory = Path.GetTempPath()
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub Opens_with_the_bound_settings()
        ' The settings are changed before the form is built, so the values the assertions check
        ' can only come from the bindings.
        Dim settings = Global.SkyEyeViewer.My.MySettings.Default
        settings.PlaybackFPS_ = 7
        settings.CreateFPS_ = 4
        settings.SensitivityTrackbar_ = 150
        settings.MovieFormatComboBox_ = "AVI"
        Try
            Using opened As New Form1()
                opened.Show()
                Assert.Equal(7D, opened.NumericUpDown1.Value)
                Assert.Equal(7, opened.Framerate)
                Assert.Equal(4D, opened.Create_FPS_Up_Dn.Value)
                Assert.Equal(150, opened.TrackBar2.Value)
                ' Index 3 is the entry that the "AVI" setting selects.
                Assert.Equal(3, opened.MovieFormatComboBox.SelectedIndex)
                ' A changed control goes back into the setting that is saved on exit.
                opened.NumericUpDown1.Value = 12
                Assert.Equal(12D, settings.PlaybackFPS_)
            End Using
        Finally
            ' Reload discards the changed values in memory, so later tests see the stored settings
            ' again.
            settings.Reload()
        End Try
    End Sub

    <Fact>
    Public Sub Opening_a_frame_shows_it_and_spans_the_folder()
        WriteFrames(6)
        OpenFrame(3)
        Assert.Equal(3, form.Filenumber)
        Assert.Equal(Shown(3), form.FrameNumber.Text)
        Assert.NotNull(form.PictureBox1.Image)
        ' Opening frame 3 of 6 makes the slider run from the opened frame to the last one in the
        ' folder.
        Assert.Equal(3, form.TrackBar1.Minimum)
        Assert.Equal(6, form.TrackBar1.Maximum)
    End Sub

    <Fact>
    Public Sub Play_steps_at_the_framerate_and_pause_stops()
        WriteFrames(8)
        OpenFrame(1)
        form.NumericUpDown1.Value = 20
        form.Play_Click(Nothing, EventArgs.Empty)
        ' At 20 frames per second, the interval is 1000 / 20 = 50 ms.
        Assert.Equal(50, form.Timer1.Interval)
        Assert.Equal("Pause", form.Play.Text)
        PumpUntil(Function() form.Filenumber >= 3)
        form.Play_Click(Nothing, EventArgs.Empty)
        Dim paused = form.Filenumber
        Assert.Equal("Play", form.Play.Text)
        ' Val reads the number after the label's first four characters. A pause on frame 3 (gray
        ' 50) must read between 78 and 82.
        Assert.InRange(Val(form.ADUValueLabel.Text.Substring(4)), Shade(paused) + 28, Shade(paused) + 32)
        Assert.Equal(Shown(paused), form.FrameNumber.Text)
        ' At 50 ms per tick, 200 ms would give about four more steps if the timer were still
        ' running.
        Threading.Thread.Sleep(200)
        Application.DoEvents()
        Assert.Equal(paused, form.Filenumber)
    End Sub

    <Fact>
    Public Sub Go_to_shows_the_typed_frame()
        WriteFrames(6)
        OpenFrame(1)
        form.TextBox1.Text = "4"
        form.Go_To_Click(Nothing, EventArgs.Empty)
        Assert.Equal(Shown(4), form.FrameNumber.Text)
        Assert.Equal(4, form.TrackBar1.Value)
        ' The box is emptied once the frame has been shown.
        Assert.Equal("", form.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub Steps_go_back_and_forth_and_holding_steps_on()
        WriteFrames(12)
        OpenFrame(1)
        form.Backward_Click(Nothing, EventArgs.Empty)
        ' Stepping back from the first frame leaves the frame number at 1.
        Assert.Equal(1, form.Filenumber)
        form.Forward_Click(Nothing, EventArgs.Empty)
        form.Forward_Click(Nothing, EventArgs.Empty)
        Assert.Equal(Shown(3), form.FrameNumber.Text)
        form.Backward_Click(Nothing, EventArgs.Empty)
        Assert.Equal(Shown(2), form.FrameNumber.Text)

        ' The form's handler is invoked directly with these arguments, so holding the button needs
        ' no real mouse press.
        Dim press As New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)
        form.Forward_MouseDown(Nothing, press)
        PumpUntil(Function() form.Filenumber >= 5)
        form.Forward_MouseUp(Nothing, press)
        Dim released = form.Filenumber
        Assert.Equal(Shown(released), form.FrameNumber.Text)
        ' If the hold timer kept running, the frame would move on during this wait.
        Threading.Thread.Sleep(300)
        Application.DoEvents()
        Assert.Equal(released, form.Filenumber)

        form.Backward_MouseDown(Nothing, press)
        ' Holding Backward steps down until frame 1, where stepping stops.
        PumpUntil(Function() form.Filenumber = 1)
        form.Backward_MouseUp(Nothing, press)
        Assert.Equal(Shown(1), form.FrameNumber.Text)
    End Sub

    <Fact>
    Public Sub Seeking_shows_the_frame_the_slider_points_at()
        WriteFrames(6)
        OpenFrame(1)
        ' Setting Value from code does not raise Scroll, so the handler is then called directly.
        form.TrackBar1.Value = 5
        form.TrackBar1_Scroll(Nothing, EventArgs.Empty)
        Assert.Equal(5, form.Filenumber)
        Assert.Equal(Shown(5), form.FrameNumber.Text)
    End Sub

    <Fact>
    Public Sub Scanning_rings_and_saves_the_frame_with_a_new_bright_point()
        WriteFrames(8, spot:=4)
        OpenFrame(1)
        Dim labels As New List(Of String)
        Dim ringed As Boolean
        ' The scan moves TrackBar1 after each frame; at frame 5 Start is pressed again to pause.
        AddHandler form.TrackBar1.ValueChanged,
            Sub()
                labels.Add(form.Anomaly_Location_Label.Text)
                ' At slider value 3, the handler checks for a yellow pixel 60 pixels to the right
                ' of the reported anomaly point.
                If form.TrackBar1.Value = 3 Then
                    ringed = CType(form.PictureBox1.Image, Bitmap).GetPixel(form.pixel_x + 60, form.pixel_y).ToArgb() = Color.Yellow.ToArgb()
                End If
                ' A second click on Start while the scan is running pauses it, which ends the scan
                ' before frame 8.
                If form.TrackBar1.Value = 5 Then form.Detection_Button.PerformClick()
            End Sub
        form.Detection_Button.PerformClick()

        ' There is one label per slider move: the first reads "Scanning...", and the next three
        ' all read the same point.
        Assert.Equal({"Scanning...", "x=38, y=30", "x=38, y=30", "x=38, y=30"}, labels)
        Assert.True(ringed)
        ' DateString names the current date, and the folder with that name is made beside the
        ' frames.
        Dim saved = Path.Combine(folder, DateString, "anomaly1.jpg")
        ' The saved copy must match frame 4 byte for byte, so the file itself is copied rather
        ' than re-encoded.
        Assert.Equal(File.ReadAllBytes(FramePath(4)), File.ReadAllBytes(saved))
        Assert.Equal(1, Directory.GetFiles(Path.GetDirectoryName(saved)).Length)
        Assert.Equal("Paused", form.Anomaly_Location_Label.Text)
        Assert.Equal("Start", form.Detection_Button.Text)
    End Sub

    <Fact>
    Public Sub Sensitivity_sets_how_much_brighter_a_point_must_be()
        WriteFrames(4, spot:=3)
        OpenFrame(2)
        form.TrackBar2.Value = 300
        ' At 300, the white point on frame 3's gray 50 is not reported, so no date folder is made.
        form.Detect_Anomaly()
        Assert.False(Directory.Exists(Path.Combine(folder, DateString)))
        form.TrackBar2.Value = 60
        form.Detect_Anomaly()
        Assert.True(File.Exists(Path.Combine(folder, DateString, "anomaly1.jpg")))
    End Sub

    <Fact>
    Public Sub Moving_over_the_picture_reads_the_place_and_magnitude()
        WriteFrames(2)
        OpenFrame(1)
        ' This moves the real cursor, so the test needs an interactive desktop.
        Cursor.Position = form.PictureBox1.PointToScreen(New Point(40, 30))
        PumpUntil(Function() form.Mouse_Location_Label.Text <> "")
        Assert.Matches("^x=40, y=30  Mag=[0-9.]+$", form.Mouse_Location_Label.Text)
    End Sub

    <Theory>
    <InlineData(".jpg")>
    <InlineData(".png")>
    Public Sub Create_makes_a_movie_of_the_chosen_frames(ByVal type As String)
        frameType = type
        WriteFrames(8)
        OpenFrame(1)
        form.Forward_Click(Nothing, EventArgs.Empty)
        ' The start is marked at frame 2, after one step forward.
        form.StartFrame_Click(Nothing, EventArgs.Empty)
        form.TextBox1.Text = "6"
        form.EndFrame_Click(Nothing, EventArgs.Empty)
        form.MovieFormatComboBox.SelectedIndex = 3
        ' Create_Movie takes mencoder.exe from beside the running program; under dotnet test
        ' that is the SDK's test host, so the build's copy goes there for this test.
        Dim encoder = Path.Combine(Application.StartupPath, "mencoder.exe")
        ' Overwrite is true, so a copy left behind by an earlier run is replaced.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "mencoder.exe"), encoder, True)
        Try
            form.CreateMovie_Click(Nothing, EventArgs.Empty)
            Assert.Equal("Processing...", form.Label6.Text)
            ' Timer3 runs Create_Movie, and Timer4 then empties SubFolder and resets the label.
            PumpUntil(Function() form.Label6.Text = "Create Movie:")
        Finally
            File.Delete(encoder)
        End Try
        ' The first chunk after "movi" holds the first encoded frame, and is empty when the
        ' encoder could not decode the frames.
        Dim movie = File.ReadAllBytes(Path.Combine(folder, "video1.avi"))
        ' After "movi00dc", the little-endian size field sits 8 bytes on, past "movi" and "00dc".
        ' A value above zero means the first frame was encoded.
        Assert.True(BitConverter.ToInt32(movie, Text.Encoding.ASCII.GetString(movie).IndexOf("movi00dc") + 8) > 0)
        Assert.False(Directory.Exists(Path.Combine(folder, "SubFolder")))
        Assert.Equal("Create Movie:", form.Label6.Text)
    End Sub
End Class
