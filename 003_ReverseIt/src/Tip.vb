''' <summary>
''' Shows a rotating tip dialog. On load and on each Next click, it advances a counter held as text
''' in txtCount, wrapping from 5 back to 1, and shows the matching tip in TextBox1. Closing the
''' dialog, including through OK, shows the Main form again.
''' </summary>
Public Class Tip
    Private Sub Tip_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close path, so Main reappears whether the user clicks OK or the window's
        ' close box.
        My.Forms.Main.Show()
    End Sub

    Private Sub Tip_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The text is converted implicitly to a number for comparison and addition; "5" resets to
        ' "0" and then becomes "1", so tip one follows tip five.
        If txtCount.Text = 5 Then
            txtCount.Text = 0
        End If
        txtCount.Text = txtCount.Text + 1

        If txtCount.Text = 1 Then
            TextBox1.Text = "For instructional videos go to the help menu."
        ElseIf txtCount.Text = 2 Then
            TextBox1.Text = "It is best to only reverse small clips."
        ElseIf txtCount.Text = 3 Then
            TextBox1.Text = "Be patient, this is the most complicated procedure."
        ElseIf txtCount.Text = 4 Then
            TextBox1.Text = "If you want the audio reversed, check the Reverse Audio box."
        ElseIf txtCount.Text = 5 Then
            TextBox1.Text = "Adding sound effects will greatly enhance a fail."
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Closing raises FormClosing, which shows Main.
        Me.Close()
    End Sub

    Private Sub ckbNoTip_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbNoTip.CheckedChanged
        If ckbNoTip.Checked Then
            ' Sets CheckState to match the Checked value.
            ckbNoTip.CheckState = CheckState.Checked
        Else
            ckbNoTip.CheckState = CheckState.Unchecked
        End If
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ' Uses the same wrap as on load, so each click moves one tip forward.
        If txtCount.Text = 5 Then
            txtCount.Text = 0
        End If
        txtCount.Text = txtCount.Text + 1

        If txtCount.Text = 1 Then
            TextBox1.Text = "For instructional videos go to the help menu."
        ElseIf txtCount.Text = 2 Then
            TextBox1.Text = "It is best to only reverse small clips."
        ElseIf txtCount.Text = 3 Then
            TextBox1.Text = "Be patient, this is the most complicated procedure."
        ElseIf txtCount.Text = 4 Then
            TextBox1.Text = "If you want the audio reversed, check the Reverse Audio box."
        ElseIf txtCount.Text = 5 Then
            TextBox1.Text = "Adding sound effects will greatly enhance a fail."
        End If
    End Sub
End Class
