''' <summary>
''' Checks that Program.Start opens the window named by its first argument and applies each
''' name=value argument to Settings1.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub OpensTheNamedWindowWithTheSettingsInForce()
        Using window = Program.Start({"Form22", "w=7", "colort=2", "fil=/tmp/x.gif"})
            Assert.IsType(Of Form22)(window)
            Assert.Equal(7, Settings1.Default.w)
            Assert.Equal(CByte(2), Settings1.Default.colort)
            Assert.Equal("/tmp/x.gif", Settings1.Default.fil)
        End Using
    End Sub
End Class
