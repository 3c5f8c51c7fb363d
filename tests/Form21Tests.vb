''' <summary>
''' Runs the RecorderTests checks on a shown Form21, after Timer1 stops and Button3 is clicked.
''' </summary>
Public Class Form21Tests
    Inherits RecorderTests

    Protected Overrides Function Start() As Form
        Dim window As New Form21
        window.Show()
        Assert.True(Pump(Function() Not window.Timer1.Enabled))
        window.Button3.PerformClick()
        Return window
    End Function
End Class
