' Browses a folder of numbered image frames, each named as a text prefix, a frame number and an
' extension, showing one at a time in PictureBox1. The viewer can play the frames, step through
' them, scan them for sudden bright spots, and turn a chosen range into a movie. FilenameParser
' sets the shared state (PathString, FilenameOnly, Filenumber, ImageFormatType, MaxFileNumber)
' that the frame-loading handlers rebuild each path from, so a file must be chosen first. Timer1
' drives playback, Timer2 repeats steps while an arrow is held, and Timer3 and Timer4 bracket
' movie creation. Detect walks the frames through Detect_Anomaly and Anomaly_Found. Many methods
' end in empty Catch blocks, so a failure leaves the fields as last assigned.
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Public Class Form1
    ''' <summary>
    ''' Number of the frame now shown; every load rebuilds PathString from this, FilenameOnly and
    ''' ImageFormatType.
    ''' </summary>
    Public Filenumber As Integer
    Public Framerate As Integer
    ''' <summary>
    ''' Full path of the current frame; its folder is the base for every rebuilt path, the movie
    ''' SubFolder and the anomaly folder.
    ''' </summary>
    Public PathString As String
    ''' <summary>
    ''' Play button state: 1 while playing, 2 when paused or stopped, and 0 after a manual step, so
    ''' that the next Play click counts as 1.
    ''' </summary>
    Public ClickCount As Integer
    Public TimerSpeed As Integer
    Public SavedPath As String
    ''' <summary>
    ''' Start of the movie range; 0 means not yet set, so CreateMovie_Click refuses it.
    ''' </summary>
    Public StartFileNumber As Integer
    Public EndFileNumber As Integer
    ''' <summary>
    ''' Loop counter shared by Create_Movie and Timer4_Tick, which walk the same StartFileNumber to
    ''' EndFileNumber range.
    ''' </summary>
    Public FileCount As Integer
    Public FormatType As String
    Public TempString As String
    ''' <summary>
    ''' Frame name with every digit removed and no extension, e.g. "cam" for "cam12.jpg".
    ''' </summary>
    Public FilenameOnly As String
    Public CharCount As Integer
    ''' <summary>
    ''' True steps forward and False steps backward; Timer2_Tick reads it to choose the step.
    ''' </summary>
    Public FrameDirection As Boolean
    Public TextCount As Integer
    Public fps As Integer
    ''' <summary>
    ''' Text spliced into the mencoder command after "-lavcopts"; a single space when no codec is
    ''' named.
    ''' </summary>
    Public CodecType As String
    Public LibraryType As String
    ''' <summary>
    ''' Count of files with the current extension in the frame folder, used as the upper frame
    ''' number by play, step, slider and scan.
    ''' </summary>
    Public MaxFileNumber As Integer
    Public current_bmap As Bitmap
    Public prev_bmap As Bitmap
    Public subcounter As Integer
    ''' <summary>
    ''' Set inside Detect_Anomaly's pixel loop; Detect stops stepping while it is True, and
    ''' Anomaly_Found clears it after saving.
    ''' </summary>
    Public pixeldetected As Boolean
    Public exitWindow As Boolean
    Public pixel_x As Integer
    Public sensitivity As Integer
    ''' <summary>
    ''' Scan state: 0 idle (mouse readout active), 1 scanning, 2 pause requested or no next frame.
    ''' </summary>
    Public startButtontoggle As Integer
    Public remaining As Integer
    Public pixel_y As Integer
    ''' <summary>
    ''' Latest difference image from Detect_Anomaly; Anomaly_Found draws on it and shows it.
    ''' </summary>
    Public newbmap As Bitmap
    Public PictureLocation As Point
    Public Magnitude As Single
    Public AnomalyFileNumber As Integer
    ''' <summary>
    ''' Cycles 1, 2, 0 with each Detection_Button click; at 2 the scan loop ends and shows the saved
    ''' results.
    ''' </summary>
    Public scanPause As Integer
    ''' <summary>
    ''' First frame number parsed from the chosen file; playback wraps back to it.
    ''' </summary>
    Public MinFilenumber As Integer
    Public NewInstall As Boolean
    ''' <summary>
    ''' Frame extension including its dot, e.g. ".jpg".
    ''' </summary>
    Public ImageFormatType As String
    Public ADU_Gross As Integer
    Public ADU_Average As Integer
    Public bmap As Bitmap


    ''' <summary>
    ''' Restores the last folder path and image type from settings. Any stored type other than "jpg"
    ''' selects ".png", and an empty setting leaves ImageFormatType unset until a file is chosen.
    ''' </summary>
    Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If My.Settings.SavedPath_ <> "" Then
            SavedPath = My.Settings.SavedPath_
        End If

        If My.Settings.ImageFormatType_ <> "" Then
            If My.Settings.ImageFormatType_ = "jpg" Then
                ImageFormatType = ".jpg"
            Else
                ImageFormatType = ".png"
            End If
        End If

        ' Read here so the first Play click has a rate even if NumericUpDown1 never changes.
        Framerate = NumericUpDown1.Value

    End Sub

    Sub FilePath_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilePath.Click
        Try
            OpenFileDialog1.Title = "Choose image folder and file"
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.Filter = "jpg files (*.jpg)|*.jpg|png files (*.png)|*.png|All files (*.*)|*.*"
            OpenFileDialog1.ShowDialog()
            SavedPath = OpenFileDialog1.FileName
            TempString = OpenFileDialog1.SafeFileName
            ' The extension is taken from the last dot, with the dot, e.g. "cam0012.jpg" gives
            ' ".jpg". A cancelled dialog gives a name with no dot, so Substring throws and the
            ' Catch skips parsing.
            ImageFormatType = TempString.Substring(TempString.LastIndexOf("."))
            If SavedPath <> "" Then
                FilenameParser()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Derives the frame number, the digit-free prefix and the folder from TempString and
    ''' SavedPath, then loads that frame and sizes TrackBar1. TempString must be a bare file name
    ''' with an extension, and it is shortened in place.
    ''' </summary>
    Sub FilenameParser()
        Dim i As Integer
        Try

            Dim y As String
            Filenumber = 0
            Dim nameOnly As String
            Dim charTotal As Integer
            ' Builds the number from the first run of digits only. For "cam0012.jpg": c, a and m
            ' are skipped while Filenumber is 0, then 0, 0, 1 and 2 give 0, 0, 1 and 12, and "."
            ' ends the loop. Zeros before the first nonzero digit do not stop the search.
            For i = 0 To TempString.Length - 1
                If IsNumeric(TempString(i)) Then
                    ' Asc minus 48 turns a digit character into its value, since "0" is code 48.
                    Filenumber = Filenumber * 10 + (Asc(TempString(i)) - 48)
                ElseIf (Filenumber <> 0) Then
                    Exit For
                End If
            Next

            nameOnly = ""


            ' LastIndexOfAny gets the string "." as a one-character array, so it finds the last
            ' dot; a name without a dot makes Remove throw, and the Catch skips the rest.
            TempString = TempString.Remove(TempString.LastIndexOfAny(".")) 'This splits off the file extension
            charTotal = TempString.Length() 'This allows us to count the number of total characters in the file name now


            'The following checks to see if the filename has any numbers in it, and strips them off.
            For i = 0 To charTotal - 1

                ' Every digit in the name is dropped, not only the first run: "cam2_0012.jpg"
                ' gives prefix "cam_" but Filenumber 2.
                y = TempString.Substring(i, 1) 'This reads a single character at a time from the TempString variable
                If IsNumeric(y) Then
                    y = ""

                End If
                nameOnly = nameOnly & y
            Next

            FilenameOnly = nameOnly

            Dim Directory As String

            Directory = System.IO.Path.GetDirectoryName(SavedPath)
            ' The number is appended without its leading zeros, so "cam0012.jpg" is reloaded as
            ' "cam12.jpg" in the same folder.
            PathString = Directory & Path.DirectorySeparatorChar & FilenameOnly & Filenumber & ImageFormatType
            ' Load throws when the rebuilt name does not exist, and the Catch then skips the
            ' counting and TrackBar setup below.
            PictureBox1.Load(PathString)
            FrameNumber.Text = "Frame Number: " & Filenumber & vbCr & System.IO.File.GetLastWriteTime(PathString)

            Dim dirInfo As New System.IO.DirectoryInfo(Directory)
            ' Get the Files for the Directory.
            Dim AllFiles() As FileInfo = dirInfo.GetFiles("*" & ImageFormatType, SearchOption.TopDirectoryOnly)

            ' This counts files rather than reading their numbers: a folder holding frames 1 to
            ' 100 with that extension gives 100.
            MaxFileNumber = AllFiles.Length

            ' The slider runs from the first parsed frame up to MaxFileNumber; MinFilenumber keeps
            ' that start for playback wrap-around.
            TrackBar1.Minimum = Filenumber
            TrackBar1.Maximum = MaxFileNumber
            TrackBar1.Value = Filenumber
            MinFilenumber = Filenumber

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each click moves ClickCount through 1 (play) and 2 (pause); a manual step sets it to 0, so
    ''' the next click plays again.
    ''' </summary>
    Sub Play_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Play.Click
        Try
            ClickCount = ClickCount + 1

            If ClickCount > 2 Then
                ClickCount = 1
            End If

            If ClickCount = 1 Then
                ' At or past the last frame the timer is not started, but ClickCount is already 1,
                ' so the next click is handled as a pause.
                If Filenumber >= MaxFileNumber Then
                    Exit Sub
                End If

                ' The tick interval in milliseconds is 1000 divided by the frame rate, e.g. 4 fps
                ' gives 250 ms.
                Timer1.Interval = 1000 / Framerate
                Timer1.Enabled = True

                Play.Text = "Pause"

            End If

            If ClickCount = 2 Then
                Timer1.Enabled = False
                Play.Text = "Play"

            End If


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Advances one frame per tick, loads it, updates the brightness readout and the slider.
    ''' </summary>
    Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Dim Directory As String

            Directory = System.IO.Path.GetDirectoryName(PathString)

            Filenumber = Filenumber + 1

            PathString = Directory & Path.DirectorySeparatorChar & FilenameOnly & Filenumber & ImageFormatType

            ' Playback stops on reaching MaxFileNumber - 1, e.g. frame 99 of 100. That frame is
            ' still loaded below, and Filenumber is reset to MinFilenumber so the next Play starts
            ' over.
            If (Filenumber >= MaxFileNumber - 1) Then
                Timer1.Enabled = False
                TrackBar1.Value = Filenumber
                PathString = Directory & Path.DirectorySeparatorChar & FilenameOnly & Filenumber & ImageFormatType
                Play.Text = "Play"
                ClickCount = 2
                Filenumber = MinFilenumber
            End If

            PictureBox1.Load(PathString)
            ' The loaded image goes to Get_ADU through the bmap field, so the brightness label
            ' updates only during playback.
            bmap = PictureBox1.Image
            Get_ADU()
            TrackBar1.Value = Filenumber

            FrameNumber.Text = "Frame Number: " & Filenumber & vbCr & System.IO.File.GetLastWriteTime(PathString)


        Catch ex As Exception

        End Try
    End Sub

    Sub Go_To_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Go_To.Click
        Try
            Dim Directory As String

            Directory = System.IO.Path.GetDirectoryName(PathString)

            If TextBox1.Text = "" Then
                MessageBox.Show("Please enter frame number", "SkyEye Viewer")
            Else
                ' The typed text is converted to Integer implicitly; text that is not a number
                ' throws, and the Catch leaves TextBox1 uncleared.
                Filenumber = TextBox1.Text
                PathString = Directory & Path.DirectorySeparatorChar & FilenameOnly & Filenumber & ImageFormatType

                ' A missing frame only shows a message: the Load below then throws into the Catch,
                ' so the old image stays while Filenumber and PathString hold the typed number.
                If Not File.Exists(PathString) Then
                    MessageBox.Show("Frame number " & TextBox1.Text & " is out of range.", "SkyEye Viewer")
                End If
                PictureBox1.Load(PathString)
                TrackBar1.Value = Filenumber

                FrameNumber.Text = "Frame Number: " & Filenumber & vbCr & System.IO.File.GetLastWriteTime(PathString)

            End If

            TextBox1.Text = ""
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Steps one frame forward and stops playback.
    ''' </summary>
    Sub Forward_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Forward.Click
        Try
            Dim Directory As String

            Directory = System.IO.Path.GetDirectoryName(PathString)

            FrameDirection = True

            Timer1.Enabled = False
            Filenumber = Filenumber + 1
            PathString = Directory & Path.DirectorySeparatorChar & FilenameOnly & Filenumber & ImageFormatType
            ' The step is refused at MaxFileNumber - 1 or beyond: with 100 files, moving from 98
            ' to 99 sets Filenumber to 100 and loads nothing.
            If (Filenumber >= MaxFileNumber - 1) Then
                Filenumber = MaxFileNumber
                Exit Sub
            End If
            PictureBox1.Load(PathString)
            TrackBar1.Value = Filenumber
            FrameNumber.Text = "Frame Number: " & Filenumber & vbCr & System.IO.File.GetLastWriteTime(PathString)
            Play.Text = "Play"
            ' Resets the Play toggle so the next Play click starts playback.
            ClickCount = 0

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Holding the button starts Timer2 for repeated steps; the Click that follows release adds one
    ''' more step.
    ''' </summary>
    Sub Forward_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Forward.MouseDown
        FrameDirection = True
        Timer2.Interval = 150
        Timer2.Enabled = True
        TimerSpeed = 0
    End Sub

    Sub Forward_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Forward.MouseUp
        Timer2.Enabled = False

    End Sub

    Sub Backward_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Backward.Click

        Try
            Dim Directory As String

            Directory = System.IO.Path.GetDirectoryName(PathString)

            FrameDirection = False


            Timer1.Enabled = False
            Filenumber = Filenumber - 1
            PathString = Directory & Path.DirectorySeparatorChar & FilenameOnly & Filenumber & ImageFormatType

            ' File existence is the lower bound: a step to a missing number is undone, so stepping
            ' back stops at the first frame on disk, not at MinFilenumber.
            If Not File.Exists(PathString) Then
                Filenumber = Filenumber + 1
                Exit Sub
            End If

            PictureBox1.Load(PathString)
            TrackBar1.Value = Filenumber
            FrameNumber.Text = "Frame Number: " & Filenumber & vbCr & System.IO.File.GetLastWriteTime(PathString)
            Play.Text = "Play"
            ClickCount = 0
        Catch ex As Exception

        End Try
    End Sub

    Sub Backward_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Backward.MouseDown
        Try
            FrameDirection = False
            Timer2.Interval = 150
            Timer2.Enabled = True
            TimerSpeed = 0

        Catch ex As Exception

        End Try
    End Sub

    Sub Backward_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Backward.MouseUp
        Timer2.Enabled = False

    End Sub

    ''' <summary>
    ''' Repeats a step in FrameDirection while an arrow is held, undoing any step that lands on a
    ''' missing file. This path checks only file existence, not MaxFileNumber.
    ''' </summary>
    Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Try
            Dim Directory As String
            Directory = System.IO.Path.GetDirectoryName(PathString)
            If FrameDirection = True Then
                Filenumber = Filenumber + 1
            End If
            If FrameDirection = False Then
                Filenumber = Filenumber - 1
            End If

            PathString = Directory & Path.DirectorySeparatorChar & FilenameOnly & Filenumber & ImageFormatType
            If Not File.Exists(PathString) Then
                If FrameDirection = True Then
                    Filenumber = Filenumber - 1
                End If
                If FrameDirection = False Then
                    Filenumber = Filenumber + 1
                End If
                Exit Sub
            End If


            PictureBox1.Load(PathString)

            TrackBar1.Value = Filenumber


            FrameNumber.Text = "Frame Number: " & Filenumber & vbCr & System.IO.File.GetLastWriteTime(PathString)

            ' After more than 12 ticks at 150 ms (about 1.8 s of holding), the repeat rate rises
            ' to one step per 50 ms; MouseDown resets both the count and the interval.
            TimerSpeed = TimerSpeed + 1
            If TimerSpeed > 12 Then
                Timer2.Interval = 50
            End If
        Catch ex As Exception

        End Try
    End Sub


    Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        Framerate = NumericUpDown1.Value


        ' Applied at once, so the rate changes even while Timer1 is running.
        Timer1.Interval = 1000 / Framerate

    End Sub

    Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll

        Dim Directory As String

        Try
            ' Jumps straight to the slider's frame number; Load throws for a missing file, and the
            ' Catch keeps the previous image.
            Filenumber = TrackBar1.Value
            Directory = System.IO.Path.GetDirectoryName(PathString)
            PathString = Directory & Path.DirectorySeparatorChar & FilenameOnly & Filenumber & ImageFormatType


            PictureBox1.Load(PathString)

            FrameNumber.Text = "Frame Number: " & Filenumber & vbCr & System.IO.File.GetLastWriteTime(PathString)
            ' At or beyond MaxFileNumber, playback stops and Filenumber is pulled back to the last
            ' number, while the image and PathString stay on the slider's frame.
            If (Filenumber >= MaxFileNumber) Then
                Filenumber = MaxFileNumber - 1

                Timer1.Enabled = False

                Play.Text = "Play"
                ClickCount = 2
            End If

        Catch ex As Exception

        End Try

    End Sub

    Sub StartFrame_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StartFrame.Click
        Try
            If TextBox1.Text = "" Then
                StartFileNumber = Filenumber
            Else
                ' Val reads leading digits and returns 0 for text without them, which
                ' CreateMovie_Click then treats as unset; e.g. "12a" gives 12.
                StartFileNumber = Val(TextBox1.Text)
            End If
            TextBox1.Text = ""

        Catch ex As Exception

        End Try
    End Sub

    Sub EndFrame_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EndFrame.Click
        Try
            If TextBox1.Text = "" Then
                EndFileNumber = Filenumber
            Else
                EndFileNumber = Val(TextBox1.Text)
            End If
            TextBox1.Text = ""

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Validates the range (0 means unset; equal start and end is allowed), then defers the work to
    ''' Timer3.
    ''' </summary>
    Sub CreateMovie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateMovie.Click
        If StartFileNumber = 0 Then
            MessageBox.Show("Click on 'Start' button while desired starting frame is being displayed", "SkyEye Viewer")
        ElseIf EndFileNumber = 0 Then
            MessageBox.Show("Click on 'End' button while desired ending frame is being displayed", "SkyEye Viewer")
        ElseIf StartFileNumber > EndFileNumber Then
            MessageBox.Show("End file number must be higher than start file number", "SkyEye Viewer")
        Else
            Label6.Font = New Font(FontFamily.GenericSansSerif, 8, FontStyle.Bold)
            Label6.ForeColor = Color.ForestGreen
            Label6.Text = "Processing..."
            ' The short delay lets the "Processing..." label repaint before Create_Movie blocks
            ' the UI thread.
            Timer3.Interval = 100
            Timer3.Enabled = True
        End If
    End Sub

    Private Sub Timer3_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        ' Disabled first, so the movie is built once per click.
        Timer3.Enabled = False

        Create_Movie()
    End Sub

    Private Sub Create_FPS_Up_Dn_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Create_FPS_Up_Dn.ValueChanged

        fps = Create_FPS_Up_Dn.Value

    End Sub

    ''' <summary>
    ''' Maps the four combo entries to extension, codec and muxer text; an entry with no match
    ''' leaves the previous values.
    ''' </summary>
    Public Sub MovieFormatComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MovieFormatComboBox.SelectedIndexChanged
        If MovieFormatComboBox.SelectedIndex = 0 Then
            FormatType = "mp4"
            CodecType = " "
            LibraryType = " "
        End If

        If MovieFormatComboBox.SelectedIndex = 1 Then
            FormatType = "wmv"
            CodecType = " vcodec=wmv2:"
            LibraryType = " -of lavf "
        End If

        If MovieFormatComboBox.SelectedIndex = 2 Then
            FormatType = "swf"
            CodecType = " vcodec=flv:"
            LibraryType = " -of lavf "
        End If

        If MovieFormatComboBox.SelectedIndex = 3 Then
            FormatType = "avi"
            CodecType = " "
            LibraryType = " "
        End If

    End Sub

    ''' <summary>
    ''' Copies mencoder.exe and the chosen frames into a SubFolder, writes list.txt and a batch file
    ''' there, runs it hidden and waits, then hands cleanup to Timer4. Any missing frame in the
    ''' range throws into the Catch.
    ''' </summary>
    Sub Create_Movie()

        Try


            Dim builder As New System.Text.StringBuilder
            Dim Directory As String

            Directory = System.IO.Path.GetDirectoryName(PathString)
            ' CreateDirectory does nothing if SubFolder already exists, so a leftover folder is
            ' reused.
            System.IO.Directory.CreateDirectory(Directory & Path.DirectorySeparatorChar & "SubFolder")

            'Below, we will copy Mencoder to the desired directory
            FileCopy(Application.StartupPath & Path.DirectorySeparatorChar & "mencoder.exe", Directory & Path.DirectorySeparatorChar & "SubFolder" & Path.DirectorySeparatorChar & "mencoder.exe")

            'Below, we will copy the Image files to the desired directory
            For FileCount = StartFileNumber To EndFileNumber
                FileCopy(Directory & Path.DirectorySeparatorChar & FilenameOnly & FileCount & ImageFormatType, Directory & Path.DirectorySeparatorChar & "SubFolder" & Path.DirectorySeparatorChar & FilenameOnly & FileCount & ImageFormatType)
            Next

            'The following builds the list.txt file for mencoder.
            For FileCount = StartFileNumber To EndFileNumber
                ' list.txt names the frames in the original folder, not the copies, one full path
                ' per line in frame order.
                builder.AppendLine(Directory & Path.DirectorySeparatorChar & FilenameOnly & FileCount & ImageFormatType)
            Next
            File.WriteAllText(Directory & Path.DirectorySeparatorChar & "SubFolder" & Path.DirectorySeparatorChar & "list.txt", builder.ToString)


            'This line above creates the list.txt file in the desired directory


            'The following command is used when writing the batch file
            System.Environment.CurrentDirectory = (Directory & Path.DirectorySeparatorChar & "SubFolder")


            'Below is the code setup to write the Batch File

            If MovieFormatComboBox.SelectedIndex = 0 Then
                ' Repeats the combo mapping so the batch file matches the current selection even
                ' if SelectedIndexChanged never ran.
                FormatType = "mp4"
                CodecType = " "
                LibraryType = " "

            End If

            If MovieFormatComboBox.SelectedIndex = 1 Then
                FormatType = "wmv"
                CodecType = " vcodec=wmv2:"
                LibraryType = " -of lavf "
            End If

            If MovieFormatComboBox.SelectedIndex = 2 Then
                FormatType = "swf"
                CodecType = " vcodec=flv:"
                LibraryType = " -of lavf "
            End If

            If MovieFormatComboBox.SelectedIndex = 3 Then
                FormatType = "avi"
                CodecType = " "
                LibraryType = " "
            End If

            Dim outputfilename As String

            outputfilename = "video1" 'Name of movie file

            fps = Create_FPS_Up_Dn.Value 'This puts the fps selected by the user into the variable fps.

            Dim batchfile As New System.Text.StringBuilder
            If MovieFormatComboBox.SelectedIndex = 0 Then 'This is for creating mp4 movies
                ' For mp4, frames are scaled to 640x480 and encoded with x264 into an mp4
                ' container through lavf, giving video1.mp4.
                batchfile.AppendLine("mencoder mf://@list.txt -mf fps=" & fps & " -o " & outputfilename & "." & FormatType & " -vf scale=640:480,harddup -of lavf -lavfopts format=mp4 -ovc x264 -sws 9 -x264encopts nocabac:level_idc=30:bframes=0:bitrate=800:threads=auto:turbo=1:global_header:threads=auto:subq=2:frameref=2:partitions=all:trellis=1:chroma_me:me=umh")
            Else
                ' Example for WMV at 10 fps: "-mf w=650:h=489:fps=10:type=jpg -ovc lavc -of lavf
                ' -lavcopts vcodec=wmv2:trell". For AVI the blank CodecType and LibraryType give
                ' "-ovc lavc -lavcopts trell". type is ImageFormatType without its dot.
                batchfile.AppendLine("mencoder mf://@list.txt -mf w=650:h=489:fps=" & fps & ":type=" & ImageFormatType.Substring(1) & " -ovc lavc" & LibraryType & "-lavcopts" & CodecType & "trell -oac copy -o video1." & FormatType)
            End If
            ' xcopy with /Y overwrites any earlier video1 file of the same format in the frame
            ' folder.
            batchfile.AppendLine("xcopy video1." & FormatType & " .. /Y") 'This copies the created video into the original folder
            batchfile.AppendLine("del video1." & FormatType) 'This deletes the file copy of the video in the subfolder
            File.WriteAllText(Directory & Path.DirectorySeparatorChar & "SubFolder" & Path.DirectorySeparatorChar & "mencoder2.bat", batchfile.ToString)

            ' The path is quoted inside the /c argument so folders containing spaces work;
            ' WaitForExit keeps cleanup from starting before the encoder finishes.
            Dim startinfo As ProcessStartInfo = New ProcessStartInfo("cmd.exe", "/c """ & Directory & Path.DirectorySeparatorChar & "SubFolder" & Path.DirectorySeparatorChar & "mencoder2.bat""")
            startinfo.WindowStyle = ProcessWindowStyle.Hidden
            Process.Start(startinfo).WaitForExit()

            ' Cleanup runs about a second later on Timer4.
            Timer4.Interval = 1000
            Timer4.Enabled = True
        Catch ex As Exception
            ' Timer4 also clears what was copied before the failure and resets the label.
            Timer4.Interval = 1000
            Timer4.Enabled = True
            MessageBox.Show("The movie could not be created." & vbCr & ex.Message, "SkyEye Viewer")
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the frame copies, mencoder.exe, the batch file and list.txt, then removes SubFolder
    ''' and restores the label. File.Delete ignores missing files, but Directory.Delete fails if
    ''' anything else is left, which also skips the label reset.
    ''' </summary>
    Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        Try
            Timer4.Enabled = False
            Dim Directory As String

            Directory = System.IO.Path.GetDirectoryName(PathString)

            'The following cleans up and deletes all the files in the subfolder. 
            For FileCount = StartFileNumber To EndFileNumber
                File.Delete(Directory & Path.DirectorySeparatorChar & "SubFolder" & Path.DirectorySeparatorChar & FilenameOnly & FileCount & ImageFormatType)
            Next

            File.Delete(Directory & Path.DirectorySeparatorChar & "SubFolder" & Path.DirectorySeparatorChar & "mencoder.exe")
            File.Delete(Directory & Path.DirectorySeparatorChar & "SubFolder" & Path.DirectorySeparatorChar & "mencoder2.bat")
            File.Delete(Directory & Path.DirectorySeparatorChar & "SubFolder" & Path.DirectorySeparatorChar & "list.txt")

            ' The process leaves SubFolder first, because a folder in use as the current directory
            ' cannot be deleted.
            System.Environment.CurrentDirectory = (Directory)
            System.IO.Directory.Delete(Directory & Path.DirectorySeparatorChar & "SubFolder")

            Label6.Font = New Font(FontFamily.GenericSansSerif, 8, FontStyle.Regular)
            Label6.ForeColor = Color.Black
            Label6.Text = "Create Movie:"

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Compares frame Filenumber + 1 (current) with frame Filenumber (previous), writes a grey copy
    ''' of the current frame to newbmap, and records the position of any sharp brightening in
    ''' pixel_x and pixel_y.
    ''' </summary>
    Sub Detect_Anomaly()
        Dim Directory As String
        Try

            Directory = System.IO.Path.GetDirectoryName(PathString)
            ' "&" binds looser than "+", so this path names frame Filenumber + 1.
            If System.IO.File.Exists(Directory & Path.DirectorySeparatorChar & FilenameOnly & Filenumber + 1 & ImageFormatType) Then
                current_bmap = New Bitmap(Directory & Path.DirectorySeparatorChar & FilenameOnly & Filenumber + 1 & ImageFormatType)
            Else
                ' With no next frame, Filenumber moves to the end and startButtontoggle 2 makes
                ' Detect leave its loop.
                Filenumber = MaxFileNumber
                startButtontoggle = 2
                Exit Sub
            End If

            If System.IO.File.Exists(Directory & Path.DirectorySeparatorChar & FilenameOnly & Filenumber & ImageFormatType) Then
                prev_bmap = New Bitmap(Directory & Path.DirectorySeparatorChar & FilenameOnly & Filenumber & ImageFormatType)
            Else
                ' A missing previous frame makes the next frame compare with itself, which can
                ' never match.
                prev_bmap = New Bitmap(Directory & Path.DirectorySeparatorChar & FilenameOnly & Filenumber + 1 & ImageFormatType)
            End If

            ' New Bitmap from a file keeps that file open until disposed; the pixel work is done
            ' on copies.
            Dim bmap2 As New Bitmap(current_bmap)

            ' Lock the bitmap's bits.  
            Dim rect2 As New Rectangle(0, 0, bmap2.Width, bmap2.Height)
            ' Locking as Format24bppRgb gives 3 bytes per pixel in blue, green, red order, with
            ' each row padded out to Stride bytes.
            Dim bmpData2 As System.Drawing.Imaging.BitmapData = _
                bmap2.LockBits(rect2, System.Drawing.Imaging.ImageLockMode.ReadWrite, _
                Imaging.PixelFormat.Format24bppRgb)

            ' Get the address of the first line.
            Dim ptr2 As IntPtr = bmpData2.Scan0

            ' Declare an array to hold the bytes of the bitmap. 
            Dim bytes2 As Integer = Math.Abs(bmpData2.Stride) * bmap2.Height
            Dim rgbValues2(bytes2 - 1) As Byte

            Dim bmap1 As New Bitmap(prev_bmap)

            ' Lock the bitmap's bits.  
            Dim rect1 As New Rectangle(0, 0, bmap1.Width, bmap1.Height)
            Dim bmpData1 As System.Drawing.Imaging.BitmapData = _
                bmap1.LockBits(rect1, System.Drawing.Imaging.ImageLockMode.ReadWrite, _
                Imaging.PixelFormat.Format24bppRgb)

            ' Get the address of the first line.
            Dim ptr1 As IntPtr = bmpData1.Scan0

            ' Declare an array to hold the bytes of the bitmap. 
            Dim bytes1 As Integer = Math.Abs(bmpData1.Stride) * bmap1.Height
            Dim rgbValues1(bytes1 - 1) As Byte

            ' Output image of the same size; its bytes are filled from rgbValues, which starts
            ' zeroed.
            Dim bmp As New Bitmap(current_bmap.Width, current_bmap.Height, Imaging.PixelFormat.Format24bppRgb)

            ' Lock the bitmap's bits.  
            Dim rect As New Rectangle(0, 0, bmp.Width, bmp.Height)
            Dim bmpData As System.Drawing.Imaging.BitmapData = _
                bmp.LockBits(rect, System.Drawing.Imaging.ImageLockMode.ReadWrite, Imaging.PixelFormat.Format24bppRgb)


            ' Get the address of the first line.
            Dim ptr As IntPtr = bmpData.Scan0

            ' Declare an array to hold the bytes of the bitmap. 
            Dim bytes As Integer = Math.Abs(bmpData.Stride) * bmp.Height
            Dim rgbValues(bytes - 1) As Byte


            ' Copy the RGB values into the array.
            Marshal.Copy(ptr2, rgbValues2, 0, bytes2)
            Marshal.Copy(ptr1, rgbValues1, 0, bytes1)




            sensitivity = TrackBar2.Value
            ' Starts at byte 1 of the second row and steps one pixel. It stops two rows before the
            ' end, so the lookups at pos - Stride and pos + 2 * Stride stay inside the array.
            For pos As Integer = bmpData2.Stride + 1 To rgbValues2.Length - bmpData2.Stride * 2 - 1 Step 3

                ' Each visited byte of the current frame is copied to all three channels, giving
                ' grey; bytes never visited are written back as 0, so the top row and the last two
                ' rows come out black.
                rgbValues(pos) = rgbValues2(pos)
                rgbValues(pos + 1) = rgbValues2(pos)
                rgbValues(pos + 2) = rgbValues2(pos)


                ' A byte counts as new brightness only if it beats the previous frame by more than
                ' sensitivity, both at the same spot and at seven nearby offsets. Byte + Integer
                ' gives an Integer, so the sums never overflow. TrackBar2 runs from 60 to 300, and
                ' a sensitivity of 255 or more can never match. Only the last match in a frame is
                ' kept. A byte in the row padding past Width * 3 holds no pixel and never matches.
                If (pos Mod bmpData2.Stride < bmap2.Width * 3) And (rgbValues2(pos) > rgbValues1(pos) + sensitivity) And (rgbValues2(pos) > rgbValues1(pos + 3) + sensitivity) And (rgbValues2(pos) > rgbValues1(pos - 3) + sensitivity) And (rgbValues2(pos) > rgbValues1(pos + bmpData2.Stride * 2) + sensitivity) And (rgbValues2(pos) > rgbValues1(pos - bmpData2.Stride + 3) + sensitivity) And (rgbValues2(pos) > rgbValues1(pos - bmpData2.Stride + 1) + sensitivity) And (rgbValues2(pos) > rgbValues1(pos + bmpData2.Stride - 3) + sensitivity) And (rgbValues2(pos) > rgbValues1(pos + bmpData2.Stride + 3) + sensitivity) Then
                    ' Lets pending clicks run during a long scan, which is how a Pause click
                    ' reaches Detect.
                    Application.DoEvents()
                    pixeldetected = True
                    ' Rounded to the nearest row, so a byte in the second half of a row counts as
                    ' the next row.
                    pixel_y = Math.Round(pos / bmpData2.Stride)
                    ' Worked example with Stride 1920: pos 19501 gives pixel_y 10 and pixel_x
                    ' round(640 - 0.005 + 100.33) = 740, which the step below cuts to 100, the
                    ' column of byte 301. Pos 20401 rounds pixel_y up to 11 and gives 400
                    ' directly.
                    pixel_x = Math.Round(bmpData2.Stride / 3 - pixel_y / bmpData2.Stride - (pixel_y * bmpData2.Stride - pos) / 3)
                    If pixel_x > Math.Round((bmpData2.Stride / 3)) Then
                        pixel_x = pixel_x - Math.Round(bmpData2.Stride / 3)
                    End If


                End If
            Next pos

            ' Copy the RGB values back to the bitmap
            Marshal.Copy(rgbValues2, 0, ptr2, bytes2)
            ' Copying the whole array back leaves the output bitmap's unvisited bytes black.
            Marshal.Copy(rgbValues, 0, ptr, bytes)
            bmap2.UnlockBits(bmpData2)
            bmap1.UnlockBits(bmpData1)
            bmp.UnlockBits(bmpData)

            ' The previous output is kept while PictureBox1 shows it.
            If newbmap IsNot Nothing AndAlso newbmap IsNot PictureBox1.Image Then newbmap.Dispose()
            newbmap = bmp

            ' Disposing the bitmaps opened from files releases those files before the next frame
            ' is read.
            bmap1.Dispose()
            bmap2.Dispose()
            current_bmap.Dispose()
            prev_bmap.Dispose()
            System.GC.Collect()

            ' Only the last matching byte's coordinates survive the loop, and those are what get
            ' marked.
            If pixeldetected = True Then
                newbmap = bmp
                Anomaly_Found()
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Marks the last detected spot on newbmap and shows it, reports its position divided by fixed
    ''' factors, and copies the original next frame into a folder named by DateString.
    ''' </summary>
    Sub Anomaly_Found()
        Dim Directory As String
        Try

            DrawOnImage(newbmap)
            PictureBox1.Image = newbmap

            Anomaly_Location_Label.Text = "x=" & Math.Round(pixel_x / 2.142) & ", y=" & Math.Round(pixel_y / 2.134)
            ' Keeps the scan running; Detect continues because pixeldetected is cleared at the
            ' end.
            startButtontoggle = 1
            Directory = System.IO.Path.GetDirectoryName(PathString)

            'This code will create a directory to hold images flagged by the detection algorithm with a save time
            AnomalyFileNumber = AnomalyFileNumber + 1
            If Not System.IO.Directory.Exists(Directory & Path.DirectorySeparatorChar & DateString) Then
                System.IO.Directory.CreateDirectory(Directory & Path.DirectorySeparatorChar & DateString)
            End If

            'This code will save the images flagged as anomalies
            Dim sourceImage As String
            sourceImage = Directory & Path.DirectorySeparatorChar & FilenameOnly & Filenumber + 1 & ImageFormatType
            Dim destinationImage As String
            destinationImage = Directory & Path.DirectorySeparatorChar & DateString & Path.DirectorySeparatorChar & "anomaly" & AnomalyFileNumber & ImageFormatType
            ' Overwrites any existing copy with that name. If the copy throws, pixeldetected stays
            ' True, and Detect's remaining passes do not step.
            System.IO.File.Copy(sourceImage, destinationImage, True)
            pixeldetected = False
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Averages byte 1 of each 3-byte group of the frame in bmap and shows the result with a fixed
    ''' 30 added.
    ''' </summary>
    Public Sub Get_ADU()

        ' Get the ADU per color value from each bitmap.

        Try


            ADU_Gross = 0

            Dim bmap1 As New Bitmap(bmap)

            ' Lock the bitmap's bits.  
            Dim rect1 As New Rectangle(0, 0, bmap1.Width, bmap1.Height)
            Dim bmpData1 As System.Drawing.Imaging.BitmapData = _
                bmap1.LockBits(rect1, System.Drawing.Imaging.ImageLockMode.ReadWrite, _
                Imaging.PixelFormat.Format24bppRgb)

            ' Get the address of the first line.
            Dim ptr1 As IntPtr = bmpData1.Scan0

            ' Declare an array to hold the bytes of the bitmap. 
            Dim bytes1 As Integer = Math.Abs(bmpData1.Stride) * bmap1.Height
            Dim rgbValues1(bytes1 - 1) As Byte

            ' Copy the RGB values into the array.
            Marshal.Copy(ptr1, rgbValues1, 0, bytes1)

            For pos As Integer = 1 To rgbValues1.Length - 1 Step 3
                ADU_Gross = ADU_Gross + rgbValues1(pos)
            Next pos

            ' Unlock the bits.
            bmap1.UnlockBits(bmpData1)

            ' The divisor counts 3-byte groups including row padding; a 640x480 frame has Stride
            ' 1920 and 921600 bytes, so 307200 groups, one per pixel.
            ADU_Average = Math.Round(ADU_Gross / (rgbValues1.Length / 3))

            ADUValueLabel.Text = "ADU=" & ADU_Average + 30

            bmap1.Dispose()
            System.GC.Collect()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Clicks 1 and 2 set startButtontoggle to 1 (scan) and 2 (pause). Because Detect calls
    ''' DoEvents, this handler and a second Detect can run nested inside a running Detect loop.
    ''' </summary>
    Private Sub Detection_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Detection_Button.Click

        startButtontoggle = startButtontoggle + 1
        scanPause = scanPause + 1
        If scanPause > 2 Then
            scanPause = 0
        End If
        Detect()
    End Sub
    ''' <summary>
    ''' Runs the scan: steps Filenumber and calls Detect_Anomaly each pass until frames run out or a
    ''' pause is requested, then handles the paused state.
    ''' </summary>
    Sub Detect()
        Dim Directory As String
        Try
            If startButtontoggle = 1 Then
                Detection_Button.Text = "Pause"
                Anomaly_Location_Label.ForeColor = Color.Blue
                Anomaly_Location_Label.Text = "Scanning..."

                ' At most MaxFileNumber - 1 passes; a pass that steps nothing only resets the
                ' button text.
                For subcounter = 1 To MaxFileNumber - 1
                    ' End start button - if paused again
                    If pixeldetected = False And startButtontoggle = 1 Then

                        Filenumber = Filenumber + 1

                        Application.DoEvents()
                        Directory = System.IO.Path.GetDirectoryName(PathString)
                        PathString = Directory & Path.DirectorySeparatorChar & FilenameOnly & Filenumber & ImageFormatType

                        ' On finishing, the first saved copy becomes the new sequence: TempString
                        ' "anomaly1.jpg" makes FilenameParser set prefix "anomaly" and frame 1 in
                        ' the date folder, so Play then browses the flagged images.
                        If Filenumber >= MaxFileNumber Or scanPause = 2 Then
                            SavedPath = Directory & Path.DirectorySeparatorChar & DateString & Path.DirectorySeparatorChar & "anomaly" & AnomalyFileNumber & ImageFormatType
                            TempString = "anomaly1" & ImageFormatType
                            FilenameParser()
                            Detection_Button.Text = "Start"
                            startButtontoggle = 0
                            MessageBox.Show("Image files with anomalies detected have been saved to: " & vbCr & "     " & Directory & Path.DirectorySeparatorChar & DateString & vbCr & vbCr & _
                                            "            Click the ""Play"" button to view the images." _
                            , "SkyEye Viewer")
                            Anomaly_Location_Label.Text = "Paused"
                            AnomalyFileNumber = 1
                            Exit Sub
                        Else

                            FrameNumber.Text = "Frame Number: " & Filenumber & vbCr & System.IO.File.GetLastWriteTime(PathString)
                        End If
                        ' Set by Detect_Anomaly when no next frame exists, or by a Pause click
                        ' handled during DoEvents.
                        If startButtontoggle = 2 Then Exit For
                        Detect_Anomaly()
                        TrackBar1.Value = Filenumber
                    Else
                        Detection_Button.Text = "Start"

                    End If
                Next subcounter
                pixeldetected = False
            End If
            If startButtontoggle = 2 Then
                ' On pause the current frame is shown again, replacing any difference image;
                ' toggle 0 lets the next click start a fresh scan at 1.
                PictureBox1.Load(PathString)
                If pixeldetected = False Then
                    Anomaly_Location_Label.Text = "Paused"
                    startButtontoggle = 0
                End If
                If pixeldetected = True Then
                    Detection_Button.Text = "Start"
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Draws two circles of diameter 120 and 121 around (pixel_x, pixel_y); the second, one pixel
    ''' larger, thickens the outline.
    ''' </summary>
    Sub DrawOnImage(ByVal pict As Image)
        ' The using keyword calls Dispose for you and helps prevent
        ' memory leaks.  Always use using with GDI+ objects.
        Using gr As Graphics = Graphics.FromImage(pict)
            gr.DrawEllipse(Pens.Yellow, pixel_x - 60, pixel_y - 60, 120, 120)
            gr.DrawEllipse(Pens.Yellow, pixel_x - 60, pixel_y - 60, 121, 121)


        End Using
    End Sub

    ''' <summary>
    ''' Marks a copy of newbmap, so newbmap itself stays unmarked.
    ''' </summary>
    Sub ModifyImage(ByVal fileName As String)
        Dim pict As Bitmap = New Bitmap(newbmap)
        ' Draw the text and pictures to the image.
        DrawOnImage(pict)
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        Try
            ' The readout runs only while no scan is active.
            If startButtontoggle = 0 Then
                Mouse_Location_Label.Visible = True
                Application.DoEvents()


                PictureLocation = PictureBox1.PointToClient(Cursor.Position)
                ' ColorIntensity's string is converted to a number: intensity 255 gives 255 / 255
                ' / ln 2.4 = 1.1, and intensity 0 gives infinity, which the cap below turns into
                ' 15.
                Magnitude = Math.Round(1 / ColorIntensity() * 255 / Math.Log(2.4), 1)
                If Magnitude > 15 Then Magnitude = 15
                Mouse_Location_Label.Text = "x=" & PictureLocation.X & ", y=" & PictureLocation.Y & _
                "  Mag=" & Magnitude
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub PictureBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseLeave
        Mouse_Location_Label.Visible = False
    End Sub

    ''' <summary>
    ''' Copies the one screen pixel under the cursor, so it reads what is displayed, including
    ''' PictureBox scaling, and returns the rounded average of R, G and B as a string.
    ''' </summary>
    Function ColorIntensity() As String

        'Get the RGB components into a Color variable
        Dim screenBounds As New Rectangle(0, 0, 1, 1)
        Dim viewerSizeBMP As New Bitmap(screenBounds.Width, screenBounds.Height, Imaging.PixelFormat.Format24bppRgb)
        Dim viewerGraphics As Graphics = Graphics.FromImage(viewerSizeBMP)

        ' From here, an error skips to the next statement instead of leaving the function.
        On Error Resume Next
        Using viewerGraphics
            viewerGraphics.CopyFromScreen(Cursor.Position, Point.Empty, screenBounds.Size)
        End Using

        Dim c As Color = viewerSizeBMP.GetPixel(0, 0)
        viewerSizeBMP.Dispose()

        'Convert to average intensity if needed
        ColorIntensity = CStr(Math.Round((CDec(c.R) + c.G + c.B) / 3))


    End Function

    Private Sub TrackBar2_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar2.Scroll
        ' Detect_Anomaly also rereads TrackBar2 each frame, so a change applies from the next
        ' comparison.
        sensitivity = TrackBar2.Value
    End Sub

    Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing


    End Sub

End Class
