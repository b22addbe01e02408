''' <summary>
''' Checks that calling Load on a newly constructed wave editor wrapper throws an invalid-state
''' exception whose message names Load.
''' </summary>
<TestFixture>
Public Class WaveEditTests

    <Test>
    Public Sub TheWrapperRefusesCallsUntilTheControlIsCreated()
        Using wave As New AxDGWAVEEDITLib.AxDGWaveEdit()
            ' The wrapper is never given a parent before Load is called.
            Dim refused = Assert.Throws(Of AxDGWAVEEDITLib.AxHost.InvalidActiveXStateException)(Sub() wave.Load("temp.wav", 1))
            StringAssert.Contains("Load", refused.Message)
        End Using
    End Sub
End Class
