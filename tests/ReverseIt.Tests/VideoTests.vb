Imports System.Diagnostics
Imports System.IO

''' <summary>
''' Open, Reverse Audio, ReverseIt, Cancel and the format radios, through Main on a one-second clip
''' (a test pattern with a rising tone) that ffmpeg makes here.
''' </summary>
<TestFixture>
Public Class VideoTests

    Private clip As String
    Private main As ReverseIt.Main
    ''' <summary>
    ''' Set by Reversed when bgrReverseAudio completes; Reset clears it before each test.
    ''' </summary>
    Private done As Boolean

    <OneTimeSetUp>
    Public Sub MakeClip()
        clip = Path.Combine(Path.GetTempPath(), "reverseit-clip.avi")
        ' One second of a 320x240, 30 fps test pattern with 22050 Hz 16-bit sound whose pitch, 200
        ' + 1600t Hz, rises from 200 to 1800 Hz.
        FFmpeg("-f lavfi -i testsrc=size=320x240:rate=30:d=1 -f lavfi -i aevalsrc=sin(2*PI*(200+800*t)*t):s=22050:d=1 -c:v mpeg4 -q:v 2 -c:a pcm_s16le -y " & clip)
    End Sub

    <SetUp>
    Public Sub Reset()
        main = ShowMain()
        ' Removing first keeps Reversed attached once, as SetUp runs before every test and may get
        ' the same Main.
        RemoveHandler main.bgrReverseAudio.RunWorkerCompleted, AddressOf Reversed
        AddHandler main.bgrReverseAudio.RunWorkerCompleted, AddressOf Reversed
        ' Cancel puts Main back to its idle state after any earlier test.
        main.btnCancel.PerformClick()
        main.ckAudio.Checked = False
        main.optoutputwmv8.Checked = True
        done = False
    End Sub

    Private Sub Reversed(ByVal sender As Object, ByVal e As EventArgs)
        done = True
    End Sub

    ''' <summary>Runs ffmpeg and returns what it wrote to standard output.</summary>
    Private Shared Function FFmpeg(ByVal arguments As String) As Byte()
        Dim info As New ProcessStartInfo("ffmpeg", "-v error -nostdin " & arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(info), output As New MemoryStream()
            ' Standard output is drained before WaitForExit, so a full pipe can't stall ffmpeg.
            p.StandardOutput.BaseStream.CopyTo(output)
            p.WaitForExit()
            Assert.AreEqual(0, p.ExitCode, "ffmpeg " & arguments)
            Return output.ToArray()
        End Using
    End Function

    Private Shared Function Frame(ByVal input As String) As Bitmap
        ' Frames are scaled to 640x480 so Difference samples the same grid from any source.
        Return New Bitmap(New MemoryStream(FFmpeg(input & " -frames:v 1 -s 640x480 -c:v bmp -f image2pipe -")))
    End Function

    ''' <summary>The mean difference of two frames' pixels, outside the stamp's place.</summary>
    Private Shared Function Difference(ByVal a As Bitmap, ByVal b As Bitmap) As Double
        Dim sum As Double = 0, n As Integer = 0
        ' Every eighth pixel from (4,4): 79 columns by 59 rows, less the 20 by 15 that fall in the
        ' box x 240 to 399, y 180 to 299 around the centre, gives 4361 points.
        For y As Integer = 4 To 475 Step 8
            For x As Integer = 4 To 635 Step 8
                If x < 240 OrElse x >= 400 OrElse y < 180 OrElse y >= 300 Then
                    Dim p As Color = a.GetPixel(x, y), q As Color = b.GetPixel(x, y)
                    ' Absolute R, G and B differences are added, so the mean runs from 0 to 765.
                    sum += Math.Abs(CInt(p.R) - q.R) + Math.Abs(CInt(p.G) - q.G) + Math.Abs(CInt(p.B) - q.B)
                    n += 1
                End If
            Next
        Next
        Return sum / n
    End Function

    ''' <summary>Zero crossings of the first and the second half of a file's sound.</summary>
    Private Shared Function Crossings(ByVal file As String) As Integer()
        ' Sound comes out as mono 11025 Hz signed 16-bit little-endian, two bytes per sample.
        Dim pcm() As Byte = FFmpeg("-i " & file & " -ac 1 -ar 11025 -f s16le -")
        Dim counts(1) As Integer
        ' A crossing is a sign change between neighbouring samples, counted in the half that holds
        ' the later sample; a higher pitch crosses more often.
        For i As Integer = 2 To pcm.Length - 2 Step 2
            If (BitConverter.ToInt16(pcm, i - 2) < 0) <> (BitConverter.ToInt16(pcm, i) < 0) Then
                counts(If(i < pcm.Length \ 2, 0, 1)) += 1
            End If
        Next
        Return counts
    End Function

    Private Sub Open()
        ' The wait ends once textFile shows the clip path and bgrGetAudio is no longer busy; the
        ' open dialog is answered with the clip path.
        Answer(Sub() main.btnOpen.PerformClick(), Function() main.textFile.Text = clip AndAlso Not main.bgrGetAudio.IsBusy, main.OpenFileDialog1, clip)
        Assert.AreEqual("Status: Loading Video", main.lblStatus.Text)
    End Sub

    Private Function Render(ByVal output As String) As List(Of String)
        ' Deleting first keeps a file left by an earlier run from being checked.
        File.Delete(output)
        ' A render is over when textFile is emptied; the save dialog gets the output path and any
        ' message boxes are collected.
        Return Answer(Sub() main.btnReverse.PerformClick(), Function() main.textFile.Text = "", main.SaveFileDialog1, output)
    End Function

    <Test>
    Public Sub OpenWithReverseAudioThenReverseItSavesTheClipBackwardsWithTheTrialStamp()
        Dim output As String = Path.Combine(Path.GetTempPath(), "reverseit-out.wmv")
        main.ckAudio.Checked = True
        Open()
        Dim seconds As Decimal = GetType(ReverseIt.Main).GetField("Seconds", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(main)
        Assert.That(seconds, [Is].InRange(0.9D, 1D), "the first frame is grabbed one step before the clip's end")
        WaitUntil(Function() done)
        Assert.IsEmpty(Render(output))

        Dim frames As String = Text.Encoding.ASCII.GetString(FFmpeg("-i " & output & " -map 0:v -f null - -progress pipe:1"))
        ' The last frame= line of the progress output is the total; the one-second 30 fps clip
        ' gives about 30.
        Dim count As Integer = CInt(frames.Split({"frame="}, StringSplitOptions.None).Last().Split(ControlChars.Lf)(0))
        Assert.That(count, [Is].InRange(27, 33))

        Dim first As Bitmap = Frame("-i " & output)
        ' The clip's frame 0.1 s before its end should match the output's first frame, at under
        ' half the difference from the clip's first frame.
        Dim last As Bitmap = Frame("-sseof -0.1 -i " & clip & " -update 1")
        Assert.Less(Difference(first, last), Difference(first, Frame("-i " & clip)) / 2)
        Dim stamp As Color = first.GetPixel(320, 240)
        Assert.That(CInt(stamp.R) + stamp.G + stamp.B, [Is].GreaterThan(700), "the trial stamp, white, in the centre")

        Dim sound() As Integer = Crossings(output)
        ' The clip's tone rises, so reversed it falls: the first half must cross zero over 1.3
        ' times as often as the second.
        Assert.Greater(sound(0), sound(1) * 1.3, "the rising tone falls")
    End Sub

    <Test>
    Public Sub CheckingReverseAudioReversesTheOpenClipsSound()
        Open()
        Dim wave As String = Home & "/temp.wav"
        WaitUntil(Function() File.Exists(wave))
        Dim before() As Byte = File.ReadAllBytes(wave)
        main.ckAudio.Checked = True
        ' Ticked again while the worker is busy, and again once it is done: the sound is reversed once.
        main.ckAudio.Checked = False
        main.ckAudio.Checked = True
        WaitUntil(Function() done)
        main.ckAudio.Checked = False
        main.ckAudio.Checked = True
        ' Toggling after the worker is done starts no new worker.
        Assert.IsFalse(main.bgrReverseAudio.IsBusy)
        Dim after() As Byte = File.ReadAllBytes(wave)
        Assert.AreEqual(before.Length, after.Length)
        ' The data chunk's size sits at bytes 40 to 43, after "data" at 36, so data is the offset
        ' where samples start.
        Dim data As Integer = before.Length - BitConverter.ToInt32(before, 40)
        Assert.AreEqual("data", Text.Encoding.ASCII.GetString(before, 36, 4))
        ' More than 20000 bytes of samples, so the comparison covers real sound.
        Assert.That(after.Length - data, [Is].GreaterThan(20000))
        For i As Integer = data To before.Length - 4 Step 4
            ' Frames mirror about the data: the one at data matches the one at length - 4, the
            ' next the one four bytes before.
            Assert.AreEqual(BitConverter.ToInt32(before, i), BitConverter.ToInt32(after, before.Length - 4 - (i - data)), "sample frame at byte " & i)
        Next
    End Sub

    <Test>
    Public Sub ReverseItWithNoClipAsksForOne()
        Assert.AreEqual({"Open a file to reverse."}, Answer(Sub() main.btnReverse.PerformClick()))
        ' With no clip the click only shows a message, and the frame timer never starts.
        Assert.IsFalse(main.Timer1.Enabled)
    End Sub

    <Test>
    Public Sub AnUnreadableWmv9ProfileIsAnEncoderProblem()
        Dim profile As String = Home & "/Profiles/" & main.cboWMVProfiles.SelectedItem & ".prx"
        Dim shipped() As Byte = File.ReadAllBytes(profile)
        ' Text in place of XML makes the selected profile unreadable; Finally puts the shipped
        ' bytes back for later tests.
        File.WriteAllText(profile, "not a profile")
        Try
            main.optoutputwmv9.Checked = True
            Open()
            Assert.AreEqual({"There is a problem, check the encoder."}, Render(Path.Combine(Path.GetTempPath(), "reverseit-9.wmv")))
        Finally
            File.WriteAllBytes(profile, shipped)
        End Try
    End Sub

    <Test>
    Public Sub CancelStopsReversingAndResetsTheState()
        Open()
        ' Cancel is clicked between two frames, once three have been grabbed.
        Dim cancel As EventHandler = Sub() If CInt(main.textCount.Text) > 100002 Then main.btnCancel.PerformClick()
        AddHandler main.Timer1.Tick, cancel
        main.btnReverse.PerformClick()
        ' Cancel stops Timer1, which ends the wait; the handler comes off so later tests aren't
        ' cancelled.
        WaitUntil(Function() Not main.Timer1.Enabled)
        RemoveHandler main.Timer1.Tick, cancel
        Assert.AreEqual("", main.textFile.Text)
        ' Cancel sets the frame counter back to its start, 100000.
        Assert.AreEqual("100000", main.textCount.Text)
        Assert.AreEqual("Status:", main.lblStatus.Text)
    End Sub

    <Test>
    Public Sub EachFormatEnablesOnlyItsProfileList()
        ' Each radio enables its own list and disables the other: WMV 9 the profile list, WMV 8
        ' the codec list.
        main.optoutputwmv9.Checked = True
        Assert.IsFalse(main.codecList.Enabled)
        Assert.IsTrue(main.cboWMVProfiles.Enabled)
        main.optoutputwmv8.Checked = True
        Assert.IsTrue(main.codecList.Enabled)
        Assert.IsFalse(main.cboWMVProfiles.Enabled)
    End Sub
End Class
