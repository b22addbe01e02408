Namespace My

    ''' <summary>
    ''' The start: Tip of the day, or Main directly once "Don't show this again" (the Tip setting)
    ''' is set. Tip shows Main when it closes, so the program ends when its last form closes.
    ''' </summary>
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterAllFormsClose
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            If My.Settings.Tip Then
                Me.MainForm = Global.ReverseIt.Main
            Else
                Me.MainForm = Global.ReverseIt.Tip
            End If
        End Sub
    End Class
End Namespace
