' Stand-in for AxVIDEOEDITLib.AxVideoEdit, a video-editing ActiveX control that can't be had here.
' It keeps a timeline of pictures, clips and one sound track, and hands the encoding to ffmpeg.
' ffmpeg has no WMV 9 encoder: WMV 8 profiles and WMV 9 .prx profiles both encode with wmv2 (sound
' wmav2), at the bitrate and frame size of the profile. The licence key is kept, not checked.
' Events reach the program on the thread that created the control, after the call that caused them.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports System.Xml

Namespace AxVIDEOEDITLib

    Public Class _DVideoEditEvents_ProcessingEvent
        Public iDuration As Integer
        Public iCurPos As Integer

        Public Sub New(ByVal iDuration As Integer, ByVal iCurPos As Integer)
            Me.iDuration = iDuration
            Me.iCurPos = iCurPos
        End Sub
    End Class

    ''' <summary>The WMV 8 profiles that the control encodes, by index.</summary>
    Public Class WMVProfileList
        Friend ReadOnly Names() As String = {
            "Video 8 for LAN, 640x480, 1 Mbps",
            "Video 8 for broadband, 320x240, 384 Kbps",
            "Video 8 for dial-up, 160x120, 56 Kbps"}
        Friend ReadOnly Settings(,) As Integer = {{1000000, 640, 480}, {384000, 320, 240}, {56000, 160, 120}}

        Public ReadOnly Property Count As Integer
            Get
                Return Names.Length
            End Get
        End Property

        Public Function FindWMVProfileName(ByVal index As Integer) As String
            Return Names(index)
        End Function
    End Class

    Public Class AxVideoEdit
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly context As SynchronizationContext
        Private ReadOnly timeline As New List(Of String())
        Private sound() As String
        Private mWMVProfile As Integer
        Private mWMVCustomFileName As String

        Public Event Processing(ByVal sender As Object, ByVal e As _DVideoEditEvents_ProcessingEvent)
        Public Event Complete(ByVal sender As Object, ByVal e As EventArgs)

        Public Sub New()
            context = If(SynchronizationContext.Current, New WindowsFormsSynchronizationContext())
            WMVProfiles = New WMVProfileList()
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property OcxState As System.Windows.Forms.AxHost.State
        Public Property LicenseKey As String
        Public Property OutputWMV As Boolean
        Public ReadOnly Property WMVProfiles As WMVProfileList

        ''' <summary>The WMV 8 profile to encode with; setting it sets aside a custom profile.</summary>
        Public Property WMVProfile As Integer
            Get
                Return mWMVProfile
            End Get
            Set(ByVal value As Integer)
                mWMVProfile = value
                mWMVCustomFileName = Nothing
            End Set
        End Property

        ''' <summary>A WMV 9 .prx profile to encode with, in place of WMVProfile.</summary>
        Public Property WMVCustomFileName As String
            Get
                Return mWMVCustomFileName
            End Get
            Set(ByVal value As String)
                mWMVCustomFileName = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>Empties the timeline.</summary>
        Public Sub InitControl()
            timeline.Clear()
            sound = Nothing
        End Sub

        ''' <summary>
        ''' Appends a picture, shown for dblDuration seconds, or that many seconds of a clip from
        ''' dblStart on. The stand-in does not use iFlags.
        ''' </summary>
        Public Function AddVideo(ByVal strFile As String, ByVal dblStart As Double, ByVal dblDuration As Double, ByVal iFlags As Integer) As Boolean
            timeline.Add({strFile, FFmpeg.Number(dblStart), FFmpeg.Number(dblDuration)})
            Return True
        End Function

        ''' <summary>The sound track: dblLength seconds of a clip or WAV, from dblStart on.</summary>
        Public Function AddAudio(ByVal strFile As String, ByVal dblStart As Double, ByVal dblLength As Double) As Boolean
            sound = {strFile, FFmpeg.Number(dblStart), FFmpeg.Number(dblLength)}
            Return True
        End Function

        ''' <summary>
        ''' Writes the sound track as a PCM WAV with the channels, sample rate and bytes per sample
        ''' given, then raises Complete. Returns False, raising nothing, when that fails.
        ''' </summary>
        Public Function Save2Wave(ByVal strFile As String, ByVal iChannels As Integer, ByVal iSampleRate As Integer, ByVal iBytesPerSample As Integer) As Boolean
            Try
                FFmpeg.Run("ffmpeg", SoundInput() & " -map 0:a:0 -map_metadata -1 -fflags +bitexact -flags +bitexact -ac " & iChannels & " -ar " & iSampleRate &
                    " -c:a " & If(iBytesPerSample = 1, "pcm_u8", "pcm_s" & (8 * iBytesPerSample) & "le") & " -f wav -y " & FFmpeg.Arg(strFile))
            Catch ex As IOException
                Return False
            End Try
            Raise(Sub() RaiseEvent Complete(Me, EventArgs.Empty))
            Return True
        End Function

        ''' <summary>
        ''' Starts encoding the timeline into a WMV file and returns True, or False when the profile
        ''' can't be used. Processing is raised as the encoding goes on, Complete once it has ended.
        ''' </summary>
        Public Function Save(ByVal strFile As String) As Boolean
            Dim bitrate, width, height As Integer
            If String.IsNullOrEmpty(mWMVCustomFileName) Then
                bitrate = WMVProfiles.Settings(mWMVProfile, 0)
                width = WMVProfiles.Settings(mWMVProfile, 1)
                height = WMVProfiles.Settings(mWMVProfile, 2)
            ElseIf Not ReadProfile(mWMVCustomFileName, bitrate, width, height) Then
                Return False
            End If

            Dim list As String = Path.GetTempFileName()
            Dim duration As Double = 0
            Using writer As New StreamWriter(list)
                For Each item As String() In timeline
                    writer.WriteLine("file " & FFmpeg.Arg(item(0)).Replace("""", "'"))
                    If Not {".bmp", ".jpg", ".png", ".gif"}.Contains(Path.GetExtension(item(0)).ToLowerInvariant()) Then
                        writer.WriteLine("inpoint " & item(1))
                        writer.WriteLine("outpoint " & FFmpeg.Number(CDbl(item(1)) + CDbl(item(2))))
                    End If
                    writer.WriteLine("duration " & item(2))
                    duration += CDbl(item(2))
                Next
            End Using

            Dim total As Integer = CInt(duration * 1000)
            Dim arguments As String = "-f concat -safe 0 -i " & FFmpeg.Arg(list) & If(sound Is Nothing, "", " " & SoundInput() & " -map 1:a:0 -c:a wmav2 -b:a 64k") &
                " -map 0:v:0 -vf scale=" & width & ":" & height & ",fps=30 -c:v wmv2 -b:v " & bitrate & " -progress pipe:1 -f asf -y " & FFmpeg.Arg(strFile)
            Dim worker As New Thread(
                Sub()
                    Try
                        FFmpeg.Run("ffmpeg", arguments,
                            Sub(line)
                                If line.StartsWith("out_time_us=") AndAlso IsNumeric(line.Substring(12)) Then
                                    Dim position As Integer = CInt(Math.Min(total, Math.Max(0, CLng(line.Substring(12)) \ 1000)))
                                    Raise(Sub() RaiseEvent Processing(Me, New _DVideoEditEvents_ProcessingEvent(total, position)))
                                End If
                            End Sub)
                    Catch ex As IOException
                    Finally
                        File.Delete(list)
                        Raise(Sub() RaiseEvent Complete(Me, EventArgs.Empty))
                    End Try
                End Sub)
            worker.IsBackground = True
            worker.Start()
            Return True
        End Function

        Private Function SoundInput() As String
            Return "-ss " & sound(1) & " -t " & sound(2) & " -i " & FFmpeg.Arg(sound(0))
        End Function

        ''' <summary>
        ''' Reads the video stream's bitrate and frame size from a .prx profile; False when the file
        ''' can't be read or holds no video stream.
        ''' </summary>
        Private Shared Function ReadProfile(ByVal file As String, ByRef bitrate As Integer, ByRef width As Integer, ByRef height As Integer) As Boolean
            Try
                Dim profile As New XmlDocument()
                profile.Load(file)
                Dim stream As XmlElement = profile.SelectSingleNode("/profile/streamconfig[@majortype='{73646976-0000-0010-8000-00AA00389B71}']")
                Dim header As XmlElement = stream.SelectSingleNode(".//bitmapinfoheader")
                bitrate = CInt(stream.GetAttribute("bitrate"))
                width = CInt(header.GetAttribute("biwidth"))
                height = CInt(header.GetAttribute("biheight"))
                Return bitrate > 0 AndAlso width > 0 AndAlso height > 0
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Raises an event on the thread that created the control, after this call.</summary>
        Private Sub Raise(ByVal handler As Action)
            context.Post(Sub(state) handler(), Nothing)
        End Sub
    End Class
End Namespace
