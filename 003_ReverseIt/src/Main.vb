' Reverses a video by grabbing still frames from its end back to its start and encoding them as a
' new WMV file. Opening a file sets up a frame grabber on it and starts a background worker that
' extracts the audio to temp.wav; a later Complete event or ticking the audio box reverses that
' wave once. Reverse clears the frame folders and starts Timer1, whose ticks step the grab time
' back 33 ms each and save numbered bitmaps, watermarked into the reg folder in the trial. When
' the time runs out, RenderVideo feeds the frames, and optionally the audio, to the encoder and
' resets the form's state.
Imports System.IO
Public Class Main
    ''' <summary>
    ''' Frame grabber made anew on each Open; Timer1_Tick reads frames through it, guarded by the
    ''' textFile check.
    ''' </summary>
    Dim md As DexterLib.MediaDetClass
    ''' <summary>
    ''' Current grab time in milliseconds, counting down from one interval before the end toward
    ''' zero.
    ''' </summary>
    Dim mSeconds As Double
    ''' <summary>
    ''' Stream length in seconds, as StreamLength gives it; the audio calls use it as the end time.
    ''' </summary>
    Dim len As Double
    ''' <summary>
    ''' mSeconds converted to seconds, the position passed to WriteBitmapBits.
    ''' </summary>
    Dim Seconds As Decimal

    ''' <summary>
    ''' Frames grabbed in the current run; it feeds the progress bar and status text and is reset to
    ''' zero by Cancel and RenderVideo.
    ''' </summary>
    Dim cnt As Int32

    ''' <summary>
    ''' Root under which the ReverseIt, temp, reg and Profiles folders live.
    ''' </summary>
    Dim dir As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

    ''' <summary>
    ''' Shown modally while the encoder saves; RenderVideo replaces it before each save, and the
    ''' Processing and Complete handlers update and close it.
    ''' </summary>
    Dim frmProgress As New Form2
    ''' <summary>
    ''' True from Open until Reverse is clicked, so a Complete event in that span belongs to the
    ''' audio extraction rather than to a render.
    ''' </summary>
    Dim mDoAudio As Boolean
    ''' <summary>
    ''' Set when a reversal of temp.wav starts, so each Open reverses the wave at most once.
    ''' </summary>
    Dim mAudioReversed As Boolean


    Private Sub btnReverse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReverse.Click

        Dim file As String

        Dim folder As String = dir & "\ReverseIt\temp\"

        ' Frames left from an earlier run are removed so they are not rendered with this one. Both
        ' folders must exist, which Main_Load ensures.
        For Each file In Directory.GetFiles(folder)
            System.IO.File.Delete(file)
        Next

        ' Watermarked trial frames go here and must be cleared too, or old ones would be rendered
        ' with the new run.
        folder = dir & "\ReverseIt\reg\"

        For Each file In Directory.GetFiles(folder)
            System.IO.File.Delete(file)
        Next

        prgLongProcess.Value = 0


        ' Clearing this keeps the render's Complete event from starting an audio reversal.
        mDoAudio = False

        Timer1.Start()

    End Sub

    ''' <summary>
    ''' Prepares a picked file: the grab start is one timer interval before the end, so the first
    ''' tick reads a valid frame.
    ''' </summary>
    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click


        OpenFileDialog1.Filter = "AVI files (*.avi)|*.avi|WMV files (*wmv) |*.wmv"
        ' Index 2 preselects the WMV filter.
        OpenFileDialog1.FilterIndex = 2

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then

            md = New DexterLib.MediaDetClass()
            md.Filename = OpenFileDialog1.FileName
            md.CurrentStream = 0

            len = md.StreamLength

            mSeconds = len * 1000

            Timer1.Interval = 33

            ' Worked example: a 2-second clip gives 2000 - 33 = 1967 ms, so the first frame is
            ' read at 1.967 s.
            mSeconds = mSeconds - Timer1.Interval

            Seconds = CDec(mSeconds / 1000)

            textFile.Text = OpenFileDialog1.FileName
            lblStatus.Text = "Status: Loading Video"

            ' Audio extraction runs in the background while the user picks options; its end raises
            ' Complete, which may start the reversal.
            bgrGetAudio.RunWorkerAsync()

            mDoAudio = True
            mAudioReversed = False

        End If

    End Sub

    ''' <summary>
    ''' Each tick saves one frame, numbered upward while its time steps back, so ascending file
    ''' names give the video in reverse.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Dim folder As String
        Dim img As Bitmap
        Dim img2 As Bitmap

        Dim shot As System.Drawing.Graphics

        If textFile.Text = "" Then
            Timer1.Stop()
            MsgBox("Open a file to reverse.")
            Exit Sub
        End If

        folder = dir & "\ReverseIt\temp\"

        ' The file name is the running counter, starting at 100000 after Cancel or a render.
        md.WriteBitmapBits(CDbl(Seconds), 640, 480, folder & textCount.Text & ".bmp")


        ' This title string, set in Main_Load, is the only trial test here; RenderVideo also
        ' picks its folder by it, so both must change with the titles.
        If Me.Text = "ReverseIt Media Software -- Trial Version" Then

            Using ofs As New System.IO.FileStream(folder & textCount.Text & ".bmp", IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)

                img = New Bitmap(ofs)

                ' The watermark is scaled to a quarter of the frame; for 640x480 it is 160x120.
                img2 = New Bitmap(My.Resources.demo, CInt(img.Width / 4), CInt(img.Height / 4))

                shot = System.Drawing.Graphics.FromImage(img)

                ' Centers the watermark: for 640x480 it lands at x = (640 - 160) \ 2 = 240 and y =
                ' 240 - 60 = 180.
                shot.DrawImage(img2, (img.Width - img2.Width) \ 2, img.Height \ 2 - img2.Height \ 2)

                img.Save(Path.Combine(dir, "ReverseIt", "reg", textCount.Text & ".bmp"))

                shot.Dispose()
                img2.Dispose()
                img.Dispose()
                ofs.Close()
            End Using

        End If


        ' About 30 frames a second are grabbed, so len times 33 stays above the frame count; a
        ' 2-second clip gives a maximum of 66.
        prgLongProcess.Maximum = CInt(len * Timer1.Interval)
        prgLongProcess.Value = cnt

        textCount.Text = CInt(textCount.Text) + 1

        cnt = cnt + 1

        ' Continuing the 2-second example: after n ticks the time is 1967 - 33n ms, so 60 frames
        ' are written, the last at 20 ms, before the time drops to -13 and the run ends.
        mSeconds = mSeconds - Timer1.Interval

        lblStatus.Text = "Status: Reversing frame " & cnt.ToString
        Seconds = CDec(mSeconds / 1000)

        If mSeconds <= 0 Then

            Timer1.Stop()

            ' 100000.bmp is the first grabbed frame, the one taken nearest the clip's end; it is
            ' removed from the temp folder before rendering.
            Dim firstFrameExists As Boolean = My.Computer.FileSystem.FileExists(folder & "100000.bmp")

            If firstFrameExists Then
                ' Mono's My.Computer.FileSystem.DeleteFile takes the file for a folder; this one does not.
                Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(folder & "100000.bmp",
                                   Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs,
                                   Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
            End If

            ' Restores the percent scale the encoder's progress uses.
            prgLongProcess.Maximum = 100
            prgLongProcess.Value = 0

            RenderVideo()

        End If

    End Sub

    Private Sub Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Exit raises FormClosing again under Mono; that nested call must not exit once more.
        If e.CloseReason <> CloseReason.ApplicationExitCall Then Application.Exit()
    End Sub

    ''' <summary>
    ''' Prepares the working folders, sets the title that selects trial or full behavior, and fills
    ''' both profile lists.
    ''' </summary>
    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AxVideoEdit1.LicenseKey = "YOUR_VIDEOEDIT_LICENSE_KEY"

        If Not My.Computer.FileSystem.DirectoryExists(dir & "\ReverseIt\") Then
            My.Computer.FileSystem.CreateDirectory(dir & "\ReverseIt\")
        End If

        If Not My.Computer.FileSystem.DirectoryExists(dir & "\ReverseIt\reg\") Then
            My.Computer.FileSystem.CreateDirectory(dir & "\ReverseIt\reg\")
        End If

        If Not My.Computer.FileSystem.DirectoryExists(dir & "\ReverseIt\temp\") Then
            My.Computer.FileSystem.CreateDirectory(dir & "\ReverseIt\temp\")
        End If

        If Trial.FullVersion Then
            Me.Text = "ReverseIt Media Software -- Full Version"
            RegisterToolStripMenuItem.Enabled = False
        Else
            Me.Text = "ReverseIt Media Software -- Trial Version"
        End If

        Dim strDirectory As String = dir & "\ReverseIt\Profiles\"
        ' The Profiles folder is not created here, so it must already exist for this listing.
        Dim files() As String = Directory.GetFiles(strDirectory, "*.prx")
        Dim strFile As String

        For Each strFile In files
            cboWMVProfiles.Items.Add(Path.GetFileNameWithoutExtension(strFile))
        Next

        Dim i As Integer

        ' The list order matches the profile index RenderVideo passes as WMVProfile for the WMV8
        ' option.
        For i = 0 To AxVideoEdit1.WMVProfiles.Count - 1
            codecList.Items.Add(AxVideoEdit1.WMVProfiles.FindWMVProfileName(i))
        Next

        codecList.SelectedIndex = 0
        cboWMVProfiles.SelectedIndex = 0

    End Sub

    Private Sub BuyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BuyToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://www.solmero.com")
    End Sub

    Private Sub RegisterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegisterToolStripMenuItem.Click
        Trial.Show()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        About.Show()
    End Sub

    Private Sub LicenseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LicenseToolStripMenuItem.Click
        License.Show()
    End Sub

    ''' <summary>
    ''' Extracts the whole audio track into temp.wav, then counts its progress from 0 to 100,
    ''' stopping early if Cancel requested it.
    ''' </summary>
    Private Sub bgrGetAudio_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgrGetAudio.DoWork

        Dim lgVal As Boolean

        AxVideoEdit1.InitControl()
        lgVal = AxVideoEdit1.AddAudio(OpenFileDialog1.FileName, 0, len)
        lgVal = AxVideoEdit1.Save2Wave(dir & "\ReverseIt\temp.wav", 2, 11025, 2)

        Dim i As Int32
        Dim j As Int32

        For i = 1 To 10000
            For j = 1 To 10000
            Next
            If bgrGetAudio.CancellationPending Then
                Exit For
            End If
            ' i runs to 10000, so the reported value is i / 100, reaching 100 on the last pass.
            bgrGetAudio.ReportProgress(100 * i / 10000)
        Next

    End Sub

    Private Sub bgrGetAudio_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgrGetAudio.ProgressChanged
        prgLongProcess.Value = e.ProgressPercentage
    End Sub

    ''' <summary>
    ''' Waits two seconds, then reverses all of temp.wav and saves it back in place, so RenderVideo
    ''' picks up the reversed audio under the same name.
    ''' </summary>
    Private Sub bgrReverseAudio_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgrReverseAudio.DoWork
        System.Threading.Thread.Sleep(2000)
        WaveEdit1.Key = "YOUR_WAVEEDIT_KEY"
        WaveEdit1.Load(dir & "\ReverseIt\temp.wav", 1)

        WaveEdit1.SelectAll()
        WaveEdit1.FxReverse()
        WaveEdit1.SaveAs(dir & "\ReverseIt\temp.wav", 1)
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Stops the grab and asks both workers to stop, then restores the state a fresh Open expects.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Timer1.Stop()
            If bgrGetAudio.IsBusy Then
                bgrGetAudio.CancelAsync()
            End If

            If bgrReverseAudio.IsBusy Then
                bgrReverseAudio.CancelAsync()
            End If

        Catch ex As Exception

        End Try

        prgLongProcess.Value = 0
        prgLongProcess.Maximum = 100
        lblStatus.Text = "Status:"
        mSeconds = 0
        len = 0
        Seconds = Nothing
        cnt = 0
        textFile.Text = ""
        ' Restores the first frame number, which the first-frame deletion in Timer1_Tick looks
        ' for.
        textCount.Text = "100000"
        OpenFileDialog1.FileName = ""

    End Sub


    ''' <summary>
    ''' Encodes the grabbed frames into a WMV chosen by the user, then resets the form for the next
    ''' file.
    ''' </summary>
    Private Sub RenderVideo()
        Dim dirInfo As DirectoryInfo

        Dim strPath As String

        ' The full version renders the unmarked frames in temp; any other title renders the
        ' watermarked frames in reg.
        If Me.Text = "ReverseIt Media Software -- Full Version" Then
            strPath = dir & "\ReverseIt\temp\"
        Else
            strPath = dir & "\ReverseIt\reg\"
        End If
        dirInfo = New DirectoryInfo(strPath)
        Dim files As FileInfo() = dirInfo.GetFiles("*.bmp")
        Dim file As FileInfo
        ' Each frame is added with a duration of 1/30 s, close to the 33 ms grab step, so the
        ' output keeps roughly the source speed.
        Dim avRate As Double = 1 / 30
        Dim lgVal As Boolean

        If optoutputwmv8.Checked Then

            AxVideoEdit1.OutputWMV = True

            ' With WMV8 chosen, the list index picks a built-in profile; with WMV9, a .prx file
            ' from the Profiles folder is used by name.
            AxVideoEdit1.WMVProfile = codecList.SelectedIndex

        ElseIf optoutputwmv9.Checked Then
            AxVideoEdit1.OutputWMV = True

            AxVideoEdit1.WMVCustomFileName = dir & "\ReverseIt\Profiles\" & cboWMVProfiles.SelectedItem & ".prx"
        Else

        End If


        AxVideoEdit1.InitControl()

        ' Frames are added in name order, which is capture order for the six-digit names.
        Array.Sort(files, Function(a, b) String.CompareOrdinal(a.Name, b.Name))
        For Each file In files
            AxVideoEdit1.AddVideo(strPath & file.Name, 0, avRate, 2)
        Next

        If ckAudio.Checked Then
            ' temp.wav is reversed only if a reversal has run since Open; the file is added whole,
            ' up to the clip's length.
            AxVideoEdit1.AddAudio(dir & "\ReverseIt\temp.wav", 0, len)
        End If

        SaveFileDialog1.Filter = "wmv file(*.wmv)|*.wmv||"

        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then

            lgVal = AxVideoEdit1.Save(SaveFileDialog1.FileName)

            If lgVal = True Then
                ' A fresh progress form is shown modally; Processing events fill it and Complete
                ' closes it.
                frmProgress = New Form2
                frmProgress.ShowDialog()
            Else
                MsgBox("There is a problem, check the encoder.")
            End If
        End If

        ' Reset matches Cancel, so a new Open starts from zero with frame names from 100000.
        lblStatus.Text = "Status:"
        mSeconds = 0
        len = 0
        Seconds = Nothing
        cnt = 0
        textFile.Text = ""
        textCount.Text = "100000"
        OpenFileDialog1.FileName = ""


    End Sub


    ''' <summary>
    ''' This handler and the WMV9 one share logic: the WMV8 option enables the built-in list, the
    ''' WMV9 option the custom profile list.
    ''' </summary>
    Private Sub optoutputwmv8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optoutputwmv8.CheckedChanged

        If optoutputwmv8.Checked Then

            codecList.Enabled = True
            cboWMVProfiles.Enabled = False

        ElseIf optoutputwmv9.Checked Then
            codecList.Enabled = False
            cboWMVProfiles.Enabled = True
        Else

        End If

    End Sub

    Private Sub optoutputwmv9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optoutputwmv9.CheckedChanged

        If optoutputwmv8.Checked Then

            codecList.Enabled = True
            cboWMVProfiles.Enabled = False

        ElseIf optoutputwmv9.Checked Then
            codecList.Enabled = False
            cboWMVProfiles.Enabled = True
        Else

        End If

    End Sub


    Private Sub ProfileEditorToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProfileEditorToolStripMenuItem1.Click
        System.Diagnostics.Process.Start(dir & "\ReverseIt\Profiles\WMProEdt.exe")
    End Sub

    Private Sub EditorHelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditorHelpToolStripMenuItem.Click
        System.Diagnostics.Process.Start(dir & "\ReverseIt\Profiles\ProfEdit.chm")
    End Sub

    ''' <summary>
    ''' Fills and closes the progress form, then, if this completion came from the audio extraction,
    ''' starts the wave reversal when audio is wanted.
    ''' </summary>
    Private Sub AxVideoEdit1_Complete(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxVideoEdit1.Complete
        frmProgress.ProgressBar1.Value = frmProgress.ProgressBar1.Maximum
        frmProgress.Close()

        If mDoAudio Then
            If ckAudio.Checked And Not mAudioReversed Then
                mAudioReversed = True
                bgrReverseAudio.RunWorkerAsync()
            End If
        End If
    End Sub

    Private Sub AxVideoEdit1_Processing(ByVal sender As System.Object, ByVal e As AxVIDEOEDITLib._DVideoEditEvents_ProcessingEvent) Handles AxVideoEdit1.Processing


        ' A zero duration leaves the previous maximum in place rather than setting it to zero.
        If e.iDuration <> 0 Then
            frmProgress.ProgressBar1.Maximum = CInt(e.iDuration)
        End If
        frmProgress.ProgressBar1.Value = e.iCurPos
    End Sub

    Private Sub VideoHelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VideoHelpToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://www.solmero.com/reverseithelp.html")
    End Sub

    Private Sub FAQToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FAQToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://www.solmero.com/faq.html")
    End Sub

    ''' <summary>
    ''' Starts the wave reversal when audio is ticked after a file is open; with no file open there
    ''' is no temp.wav yet.
    ''' </summary>
    Private Sub ckAudio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckAudio.CheckedChanged

        If textFile.Text = "" Then
            Exit Sub
        End If

        ' temp.wav is reversed once per Open; a reversal underway or done is not started again.
        If ckAudio.Checked And Not mAudioReversed Then
            mAudioReversed = True
            bgrReverseAudio.RunWorkerAsync()
        End If

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub
End Class
