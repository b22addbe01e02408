' Stand-in for the vendor's registration service, which can't be had here. It always refuses: no
' key is accepted, so the program runs as the trial version.
Namespace Registration

    Public NotInheritable Class RegistrationServer

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Asks the registration service whether the key is valid. The stand-in answers False.
        ''' </summary>
        Public Shared Function Check(ByVal key As String) As Boolean
            Return False
        End Function
    End Class
End Namespace
