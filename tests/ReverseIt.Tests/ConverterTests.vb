''' <summary>
''' Checks that ConvertMedia reports through ErrorEvent the first thing it lacks and never enables
''' Main's timer. Convert returns the last message raised, or Nothing when none was.
''' </summary>
<TestFixture>
Public Class ConverterTests

    Private Function Convert(ByVal source As String, ByVal destination As String) As String
        Dim converter As New ReverseIt.Converter()
        Dim said As String = Nothing
        AddHandler converter.ErrorEvent, Sub(ByRef message As String) said = message
        If source IsNot Nothing Then converter.SourceFile = source
        If destination IsNot Nothing Then converter.DestFile = destination
        converter.ConvertMedia(True)
        Assert.IsFalse(Forms.Main.Timer1.Enabled, "no conversion may start")
        ' A Converter takes the ticks of Main's timer for as long as it holds it; it lets go here.
        converter.GetType().GetProperty("Timer1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(converter, Nothing)
        Return said
    End Function

    <Test>
    Public Sub ConvertMediaReportsWhatIsMissingAndStartsNothing()
        Assert.AreEqual("No source filename defined", Convert(Nothing, "out.mpg"))
        Assert.AreEqual("No destination filename defined", Convert("in.avi", Nothing))
        ' With both names given, the missing Conversion.dll is what gets reported. The source name
        ' is checked before the library, since a missing source wins over the missing DLL.
        Assert.AreEqual("Unable to locate Conversion.dll", Convert("in.avi", "out.mpg"))
    End Sub
End Class
