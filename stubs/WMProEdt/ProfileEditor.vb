' Stand-in for WMProEdt.exe, the Windows Media profile editor that an install puts beside the .prx
' profiles; it can't be had here. Its window lists the .prx profiles in its own folder.
Imports System.IO
Imports System.Windows.Forms

Public Class ProfileEditor
    Inherits Form

    Friend ReadOnly Profiles As New ListBox()

    Public Sub New()
        Text = "Profile Editor"
        ClientSize = New Drawing.Size(400, 240)
        Profiles.Dock = DockStyle.Fill
        For Each file As String In Directory.GetFiles(Path.GetDirectoryName(GetType(ProfileEditor).Assembly.Location), "*.prx")
            Profiles.Items.Add(Path.GetFileName(file))
        Next
        Controls.Add(Profiles)
    End Sub

    <STAThread()>
    Public Shared Sub Main()
        Application.Run(New ProfileEditor())
    End Sub
End Class
