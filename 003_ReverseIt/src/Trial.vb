''' <summary>
''' Says that the program runs as the trial version and takes a registration key, which goes to the
''' vendor's registration check. FullVersion is True only once that check has accepted a key.
''' </summary>
Public Class Trial

    Private mFullVersion As Boolean

    Public ReadOnly Property FullVersion() As Boolean
        Get
            Return mFullVersion
        End Get
    End Property

    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click
        If txtKey.Text = "" Then
            MsgBox("Enter your registration key.")
            Exit Sub
        End If

        If Registration.RegistrationServer.Check(txtKey.Text) Then
            mFullVersion = True
            MsgBox("Thank you for registering. Restart ReverseIt to use the full version.")
        Else
            MsgBox("The registration key was not accepted.")
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
