' Stand-in for DexterLib.MediaDetClass, DirectShow's media detector (a COM class that can't be had
' here). It reads a clip's stream length and grabs frames through ffprobe and ffmpeg.
Imports System.Globalization
Imports System.IO

Namespace DexterLib

    Public Class MediaDetClass

        ''' <summary>The clip.</summary>
        Public Property Filename As String

        ''' <summary>The index of the stream that StreamLength and WriteBitmapBits use.</summary>
        Public Property CurrentStream As Integer

        ''' <summary>
        ''' The current stream's length in seconds, or the clip's where the stream gives none.
        ''' </summary>
        Public ReadOnly Property StreamLength As Double
            Get
                Dim text As String = FFmpeg.Run("ffprobe", "-select_streams " & CurrentStream &
                    " -show_entries stream=duration:format=duration -of default=nw=1:nk=1 " & FFmpeg.Arg(Filename))
                For Each value As String In text.Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                    Dim seconds As Double
                    If Double.TryParse(value, NumberStyles.Float, CultureInfo.InvariantCulture, seconds) Then
                        Return seconds
                    End If
                Next
                Throw New IOException("No length for stream " & CurrentStream & " of " & Filename)
            End Get
        End Property

        ''' <summary>
        ''' Writes the frame at dblStreamTime seconds as a iWidth x iHeight bitmap. A time past the
        ''' end gives the last frame.
        ''' </summary>
        Public Sub WriteBitmapBits(ByVal dblStreamTime As Double, ByVal iWidth As Integer, ByVal iHeight As Integer, ByVal szFilename As String)
            Dim output As String = "-map 0:" & CurrentStream & " -s " & iWidth & "x" & iHeight & " -pix_fmt bgr24 -c:v bmp -f image2 -y " & FFmpeg.Arg(szFilename)
            File.Delete(szFilename)
            FFmpeg.Run("ffmpeg", "-ss " & FFmpeg.Number(dblStreamTime) & " -i " & FFmpeg.Arg(Filename) & " -frames:v 1 " & output)
            If Not File.Exists(szFilename) Then
                ' Past the end: each frame of the last second overwrites the one before.
                FFmpeg.Run("ffmpeg", "-sseof -1 -i " & FFmpeg.Arg(Filename) & " -update 1 " & output)
            End If
        End Sub
    End Class
End Namespace
