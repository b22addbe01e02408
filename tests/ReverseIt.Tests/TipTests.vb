<TestFixture>
Public Class TipTests

    <Test>
    Public Sub TipsStepFromTheCountSettingAndWrapAfterFive()
        ReverseIt.My.MySettings.Default.cnt = 4
        Dim tip As New ReverseIt.Tip()
        tip.Show()
        Assert.AreEqual("Adding sound effects will greatly enhance a fail.", tip.TextBox1.Text)
        tip.btnNext.PerformClick()
        Assert.AreEqual("For instructional videos go to the help menu.", tip.TextBox1.Text)
        tip.btnNext.PerformClick()
        Assert.AreEqual("It is best to only reverse small clips.", tip.TextBox1.Text)
        Assert.AreEqual(2, ReverseIt.My.MySettings.Default.cnt)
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
