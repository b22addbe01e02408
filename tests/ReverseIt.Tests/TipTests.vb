''' <summary>
''' Drives the Tip window: Next steps through five tips and keeps the position in the cnt setting,
''' OK closes it and shows Main with its lists filled, and the no-tip box writes the Tip setting.
''' </summary>
<TestFixture>
Public Class TipTests

    <Test>
    Public Sub TipsStepFromTheCountSettingAndWrapAfterFive()
        Dim tips() As String = {
            "For instructional videos go to the help menu.",
            "It is best to only reverse small clips.",
            "Be patient, this is the most complicated procedure.",
            "If you want the audio reversed, check the Reverse Audio box.",
            "Adding sound effects will greatly enhance a fail."}
        ' With cnt at 0 the first tip shows, and cnt then holds the number of the tip on screen, 1
        ' to 5.
        ReverseIt.My.MySettings.Default.cnt = 0
        Dim tip As New ReverseIt.Tip()
        tip.Show()
        For shown As Integer = 1 To 6
            ' The sixth pass checks the wrap: (6 - 1) Mod 5 = 0, so the first tip is back and cnt
            ' is 1 again.
            Assert.AreEqual(tips((shown - 1) Mod 5), tip.TextBox1.Text)
            Assert.AreEqual((shown - 1) Mod 5 + 1, ReverseIt.My.MySettings.Default.cnt)
            tip.btnNext.PerformClick()
        Next
        tip.Dispose()
    End Sub

    <Test>
    Public Sub OkClosesTheTipAndShowsMain()
        ShowMain().Hide()
        Dim tip As New ReverseIt.Tip()
        tip.Show()
        tip.btnOK.PerformClick()
        Application.DoEvents()
        Assert.IsTrue(tip.IsDisposed)
        Assert.IsTrue(Forms.Main.Visible)
        ' The WMV 9 list holds one name, that of the .prx ShowMain copied, without its extension.
        Assert.AreEqual({"ReverseIt 640x480"}, Forms.Main.cboWMVProfiles.Items.Cast(Of String).ToArray())
        Assert.That(Forms.Main.codecList.Items.Count, [Is].GreaterThan(0))
    End Sub

    <Test>
    Public Sub DontShowThisAgainIsTheTipSetting()
        Dim tip As New ReverseIt.Tip()
        tip.Show()
        tip.ckbNoTip.Checked = True
        Assert.IsTrue(ReverseIt.My.MySettings.Default.Tip)
        tip.ckbNoTip.Checked = False
        Assert.IsFalse(ReverseIt.My.MySettings.Default.Tip)
        tip.Dispose()
    End Sub
End Class
