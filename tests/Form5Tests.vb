''' <summary>
''' Runs Form5 through Form4Tests' Convert and judges each written .led file by whether its frames
''' are lit. Because Form5 records as the movie plays, one movie frame can land in the file several
''' times, so Lit merges runs of equal frames before any comparison.
''' </summary>
Public Class Form5Tests
    ''' <summary>Whether each recorded frame of the file is lit, in order, with repeats merged.</summary>
    Private Shared Function Lit(ByVal bytes As Byte(), ByVal header As Integer, ByVal size As Integer) As Boolean()
        ' For example, lit, lit, dark, dark, lit gives True, False, True.
        Dim seen As New List(Of Boolean)
        For Each frame In Form4Tests.Frames(bytes, header, size)
            Dim isLit = frame.Any(Function(b) b <> 0)
            If seen.Count = 0 OrElse seen.Last() <> isLit Then seen.Add(isLit)
        Next
        Return seen.ToArray()
    End Function

    <Fact>
    Public Sub RecordsTheVideoUntilPlaybackEnds()
        ' A delay of 30 shows each frame for 300 ms.
        Dim bytes = Form4Tests.Convert({"Form5", "fil=" & Form4Tests.Movie(30, "red", "black", "red"), "colort=0", "w=2", "h=1", "cod=7", "srgb=False"}, True)
        Assert.Equal(7, bytes(12))
        Assert.Equal(0, bytes(16))
        Assert.Equal({64, 0}, bytes.Skip(32).Take(2).Select(Function(b) CInt(b)))
        Assert.Equal({True, False, True}, Lit(bytes, 1175, 11 * 4096))
    End Sub

    <Fact>
    Public Sub EachColourModeClosesAWholeFile()
        Dim movie = Form4Tests.Movie(30, "lime", "black")
        For Each mode In {New With {.colort = 0, .header = 1175, .size = 4096, .lit = False},
                          New With {.colort = 1, .header = 1058, .size = 4096, .lit = True},
                          New With {.colort = 2, .header = 1090, .size = 4096, .lit = True}}
            Dim bytes = Form4Tests.Convert({"Form5", "fil=" & movie, "colort=" & mode.colort, "w=2", "h=1", "speed=0", "srgb=False"}, False)
            Assert.Equal(1, bytes(16))
            ' Only the first run is compared, since how many runs follow depends on when recording
            ' stops.
            Assert.Equal(mode.lit, Lit(bytes, mode.header, mode.size).First())
        Next
    End Sub

    <Fact>
    Public Sub SecondClickStopsEarly()
        ' Fifty one-second frames would play for 50 seconds, so the second click at 600 ms must
        ' end the run while red is still showing.
        Dim movie = Form4Tests.Movie(100, Enumerable.Repeat("red", 50).ToArray())
        For Each colort In {0, 1, 2}
            Dim bytes = Form4Tests.Convert({"Form5", "fil=" & movie, "colort=" & colort, "w=2", "h=1", "speed=0", "srgb=False"}, False, 600)
            ' The header length is picked from the array by colort, and exactly one lit run may
            ' appear.
            Assert.Equal({True}, Lit(bytes, {1175, 1058, 1090}(colort), 4096))
        Next
    End Sub
End Class
