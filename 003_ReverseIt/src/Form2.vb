''' <summary>
''' The progress dialog shown while a render is saved. Main's Processing and Complete handlers drive
''' ProgressBar1 and close it.
''' </summary>
Public Class Form2

End Class
