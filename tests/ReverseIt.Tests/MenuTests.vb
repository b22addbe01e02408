Imports System.IO

''' <summary>The start, Main's menu and its Exit.</summary>
<TestFixture>
Public Class MenuTests

    <Test>
    Public Sub TheStartShowsTipUntilItIsTurnedOff()
        Dim start As New ReverseIt.My.MyApplication()
        Dim hidden As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        ' OnCreateMainForm and MainForm are non-public on the application class, so they are
        ' reached by reflection on a fresh instance.
        Dim create As Reflection.MethodInfo = start.GetType().GetMethod("OnCreateMainForm", hidden)
        Dim mainForm As Reflection.PropertyInfo = start.GetType().GetProperty("MainForm", hidden)
        ' Tip False means the tip is still wanted, so OnCreateMainForm makes the Tip window the
        ' startup form; True gives Main.
        ReverseIt.My.MySettings.Default.Tip = False
        create.Invoke(start, Nothing)
        Assert.AreSame(Forms.Tip, mainForm.GetValue(start))
        ReverseIt.My.MySettings.Default.Tip = True
        create.Invoke(start, Nothing)
        Assert.AreSame(Forms.Main, mainForm.GetValue(start))
        ' MySettings.Default is shared by every test in the run, so Tip is left False again.
        ReverseIt.My.MySettings.Default.Tip = False
    End Sub

    <Test>
    Public Sub AboutShowsTheNameAndVersion()
        ShowMain().AboutToolStripMenuItem.PerformClick()
        Dim about As ReverseIt.About = Forms.About
        Assert.IsTrue(about.Visible)
        Assert.AreEqual("ReverseIt", about.lblTitle.Text)
        ' Only the leading "Version 1." is pinned; the rest is whatever the assembly version
        ' string gives.
        StringAssert.StartsWith("Version 1.", about.lblVersion.Text)
        about.btnOK.PerformClick()
        ' The window was shown modelessly (PerformClick returned with it visible), so Close also
        ' disposes it.
        Assert.IsTrue(about.IsDisposed)
    End Sub

    <Test>
    Public Sub LicenseShowsTheNotice()
        ShowMain().LicenseToolStripMenuItem.PerformClick()
        Dim license As ReverseIt.License = Forms.License
        Assert.IsTrue(license.Visible)
        StringAssert.Contains("licensed", license.TextBox1.Text)
        license.btnOK.PerformClick()
        Assert.IsTrue(license.IsDisposed)
    End Sub

    <Test>
    Public Sub RegisterAsksForAKeyAndTheCheckRefusesIt()
        Dim main As ReverseIt.Main = ShowMain()
        main.RegisterToolStripMenuItem.PerformClick()
        Dim trial As ReverseIt.Trial = Forms.Trial
        Assert.IsTrue(trial.Visible)
        trial.txtKey.Text = ""
        ' Answer closes each message box the click opens and returns their texts; an empty key
        ' stops before the registration check.
        Assert.AreEqual({"Enter your registration key."}, Answer(Sub() trial.btnRegister.PerformClick()))
        trial.txtKey.Text = "ABCD-1234"
        ' RegistrationServer.Check refuses every key, so FullVersion stays False and Main's title
        ' keeps the trial wording.
        Assert.AreEqual({"The registration key was not accepted."}, Answer(Sub() trial.btnRegister.PerformClick()))
        Assert.IsFalse(trial.FullVersion)
        Assert.AreEqual("ReverseIt Media Software -- Trial Version", main.Text)
        trial.btnClose.PerformClick()
    End Sub

    <Test>
    Public Sub ProfileEditorRunsTheEditorBesideTheProfiles()
        Dim main As ReverseIt.Main = ShowMain()
        ' The menu item runs the editor from the profile folder, so the test's build of it is
        ' copied there first.
        Dim editor As String = Home & "/Profiles/WMProEdt.exe"
        File.Copy(Path.Combine(TestContext.CurrentContext.TestDirectory, "WMProEdt.exe"), editor, True)
        main.ProfileEditorToolStripMenuItem1.PerformClick()
        Dim started As Integer = 0
        WaitUntil(Function()
                      ' Each /proc entry's cmdline is searched for the editor path, with
                      ' backslashes made slashes so either separator matches; entries that can't
                      ' be read are skipped.
                      For Each process As String In Directory.GetDirectories("/proc")
                          Try
                              If File.ReadAllText(process & "/cmdline").Replace("\", "/").Contains(editor) Then
                                  ' A /proc entry's directory name is its process id, kept so the
                                  ' editor can be killed at the end.
                                  started = CInt(Path.GetFileName(process))
                              End If
                          Catch ex As Exception
                          End Try
                      Next
                      Return started <> 0
                  End Function, 20)
        Diagnostics.Process.GetProcessById(started).Kill()
    End Sub

    <Test>
    Public Sub ExitAndClosingTheWindowEndTheProgram()
        Dim main As ReverseIt.Main = ShowMain()
        main.btnExit.PerformClick()
        ' Messages are pumped once so the closing the click sets off has taken effect before
        ' Visible is read.
        Application.DoEvents()
        Assert.IsFalse(main.Visible)
        ' Main is shown again so closing the window is tried apart from Exit.
        main = ShowMain()
        main.Close()
        Application.DoEvents()
        Assert.IsFalse(main.Visible)
    End Sub
End Class
