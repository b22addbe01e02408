' Part of the stand-ins for DexterLib and AxVIDEOEDITLib: runs Debian's ffmpeg and ffprobe, which
' do their media work.
Imports System.Diagnostics
Imports System.IO

Friend Module FFmpeg

    ''' <summary>
    ''' Runs ffmpeg or ffprobe and returns what it wrote to standard output; lines is handed each
    ''' line as it comes. A failing run throws IOException with what the program said.
    ''' </summary>
    Function Run(ByVal program As String, ByVal arguments As String, Optional ByVal lines As Action(Of String) = Nothing) As String
        Dim info As New ProcessStartInfo(program, "-v error " & arguments)
        info.UseShellExecute = False
        info.RedirectStandardInput = True
        info.RedirectStandardOutput = True
        info.RedirectStandardError = True
        info.CreateNoWindow = True
        Using p As Process = Process.Start(info)
            p.StandardInput.Close()
            Dim errors = p.StandardError.ReadToEndAsync()
            Dim output As New System.Text.StringBuilder()
            Dim line As String = p.StandardOutput.ReadLine()
            While line IsNot Nothing
                output.AppendLine(line)
                If lines IsNot Nothing Then lines(line)
                line = p.StandardOutput.ReadLine()
            End While
            p.WaitForExit()
            If p.ExitCode <> 0 Then
                Throw New IOException(program & ": " & errors.Result)
            End If
            Return output.ToString()
        End Using
    End Function

    ''' <summary>
    ''' The program passes Windows paths; ffmpeg gets the path that the file has here, quoted.
    ''' </summary>
    Function Arg(ByVal file As String) As String
        If Path.DirectorySeparatorChar = "/"c Then
            file = file.Replace("\"c, "/"c)
        End If
        Return """" & file & """"
    End Function

    Function Number(ByVal value As Double) As String
        Return value.ToString("0.######", Globalization.CultureInfo.InvariantCulture)
    End Function
End Module
