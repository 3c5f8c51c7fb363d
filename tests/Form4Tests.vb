''' <summary>
''' Builds solid-colour GIF movies with ImageMagick's convert, runs them through the conversion
''' windows that Program.Start opens, and checks the bytes of the .led file each run writes. Movie
''' makes the input. Convert drives a window through its start button and an answered save dialog,
''' and returns the file once the window is done. Frames cuts whatever follows a fixed-length header
''' into equal frames. Each test chooses the header and frame lengths it hands to Frames, and
''' Form5Tests reuses all three helpers.
''' </summary>
Public Class Form4Tests
    ''' <summary>Makes a GIF movie of 64x16 frames, one solid colour a frame, with ImageMagick.</summary>
    Friend Shared Function Movie(ByVal delay As Integer, ParamArray colours As String()) As String
        ' A fresh GUID per call keeps the movies of repeated tests apart; Movie itself never
        ' deletes the file.
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "movie-" & Guid.NewGuid().ToString() & ".gif")
        ' Movie(10, "red", "black") gives "-size 64x16 xc:red xc:black -set delay 10 <path>": two
        ' frames, each shown for ten hundredths of a second.
        Dim args = "-size 64x16 " & String.Join(" ", colours.Select(Function(c) "xc:" & c)) & " -set delay " & delay & " " & path
        Using convert = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("convert", args) With {.UseShellExecute = False})
            ' Waiting for convert to exit means the GIF is complete before any window reads it.
            convert.WaitForExit()
        End Using
        Return path
    End Function

    ''' <summary>
    ''' Opens the window with the settings, sets CheckBox1, presses its start button with the save
    ''' dialog answered (a second press after stopAfter ms when given) and returns the written file
    ''' once the window has closed.
    ''' </summary>
    Friend Shared Function Convert(ByVal settings As String(), ByVal formatBox As Boolean, Optional ByVal stopAfter As Integer = 0) As Byte()
        Dim led = IO.Path.Combine(IO.Path.GetTempPath(), "out-" & Guid.NewGuid().ToString() & ".led")
        Using window = Program.Start(settings)
            window.Show()
            ' Pumps messages so the window finishes showing before its controls are searched.
            Ui.Wait(300)
            ' Form4 starts with Button1 and every other window with Button3; the search also
            ' covers nested controls.
            Dim start = DirectCast(window.Controls.Find(If(TypeOf window Is Form4, "Button1", "Button3"), True)(0), Button)
            DirectCast(window.Controls.Find("CheckBox1", True)(0), CheckBox).Checked = formatBox
            ' The answering timer is armed before the click, so it is already running when the
            ' dialog's own message loop takes over.
            Ui.AnswerFileDialog(led)
            start.PerformClick()
            ' With stopAfter, the same button is pressed a second time after that many
            ' milliseconds to end the run early.
            If stopAfter > 0 Then
                Ui.Wait(stopAfter)
                start.PerformClick()
            End If
            ' A window that is disposed and one that is only hidden both count as finished, and 30
            ' seconds bounds a slow conversion.
            Assert.True(Ui.Pump(Function() window.IsDisposed OrElse Not window.Visible, 30000))
        End Using
        ' The file is read only once the window is done, then deleted so that runs leave no output
        ' behind.
        Dim bytes = IO.File.ReadAllBytes(led)
        IO.File.Delete(led)
        Return bytes
    End Function

    ''' <summary>Splits what follows the header into frames, failing unless they are whole.</summary>
    Friend Shared Function Frames(ByVal bytes As Byte(), ByVal header As Integer, ByVal size As Integer) As Byte()()
        ' For example, 1129 header bytes plus 2 × 4096 makes 9321 bytes, which leaves remainder 0
        ' and so two frames; a partly written frame fails here.
        Assert.Equal(0, (bytes.Length - header) Mod size)
        Return Enumerable.Range(0, (bytes.Length - header) \ size).Select(Function(n) bytes.Skip(header + n * size).Take(size).ToArray()).ToArray()
    End Function

    <Fact>
    Public Sub ConvertsEachMovieFrameIntoTheLedFile()
        Dim bytes = Convert({"Form4", "fil=" & Movie(10, "red", "black"), "colort=0", "w=2", "h=1", "cod=5", "srgb=False"}, True)
        Assert.Equal({120, 120, 120, 120, 128}, bytes.Take(5).Select(Function(b) CInt(b)))
        ' Byte 12 carries the cod setting, which is 5 here.
        Assert.Equal(5, bytes(12))
        ' Byte 16 is 0 with CheckBox1 checked; the next test finds 1 with it cleared.
        Assert.Equal(0, bytes(16))
        Assert.Equal({64, 0}, bytes.Skip(32).Take(2).Select(Function(b) CInt(b)))
        ' With the box checked, each frame is 11 × 4096 = 45056 bytes. The red frame must hold a
        ' nonzero byte and the black frame none.
        Dim shown = Frames(bytes, 1129, 11 * 4096)
        Assert.Equal(2, shown.Length)
        Assert.Contains(shown(0), Function(b) b <> 0)
        Assert.DoesNotContain(shown(1), Function(b) b <> 0)
    End Sub

    <Fact>
    Public Sub FormatBoxOffWritesTheFlagAndOnOffFrames()
        Dim bytes = Convert({"Form4", "fil=" & Movie(10, "red", "black", "red"), "colort=0", "w=2", "h=1", "srgb=False"}, False)
        Assert.Equal(1, bytes(16))
        Dim shown = Frames(bytes, 1129, 4096)
        ' Red, black and red frames must come out as lit, dark and lit.
        Assert.Equal({True, False, True}, shown.Select(Function(f) f.Any(Function(b) b <> 0)))
    End Sub

    <Fact>
    Public Sub EachColourModeReadsItsOwnChannels()
        Dim movie = Form4Tests.Movie(10, "lime", "black")
        ' colort 0 keeps only red, so a green frame is dark; colort 1 and 2 light it.
        For Each mode In {New With {.colort = 0, .header = 1129, .lit = False},
                          New With {.colort = 1, .header = 1129, .lit = True},
                          New With {.colort = 2, .header = 1149, .lit = True}}
            Dim bytes = Convert({"Form4", "fil=" & movie, "colort=" & mode.colort, "w=2", "h=1", "srgb=False"}, True)
            ' Only colort 1 uses 4096-byte frames, and only colort 2 has a 1149-byte header.
            Dim shown = Frames(bytes, mode.header, If(mode.colort = 1, 4096, 11 * 4096))
            Assert.Equal({mode.lit, False}, shown.Select(Function(f) f.Any(Function(b) b <> 0)))
        Next
    End Sub

    <Fact>
    Public Sub BicolourBandsAreEightRowsEach()
        ' A 32x16 sign (w=2 h=2) lit only on row 15, then only on row 7: bit 2 (band 1, rows
        ' 8-15), then bit 1 (band 0, rows 0-7), in both windows.
        Dim movie = IO.Path.Combine(IO.Path.GetTempPath(), "rows-" & Guid.NewGuid().ToString() & ".gif")
        Dim args = "-size 32x16 -fill red ( xc:black -draw ""line 0,15 31,15"" ) ( xc:black -draw ""line 0,7 31,7"" ) -set delay 30 " & movie
        Using convert = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("convert", args) With {.UseShellExecute = False})
            convert.WaitForExit()
        End Using
        ' For colort 1, Form5's header is 1058 bytes and Form4's is 1129.
        For Each window In {New With {.name = "Form4", .header = 1129}, New With {.name = "Form5", .header = 1058}}
            Dim bytes = Convert({window.name, "fil=" & movie, "colort=1", "w=2", "h=2", "speed=0", "srgb=False"}, False)
            ' Each frame becomes the list of its distinct nonzero byte values, for example "2" for
            ' a frame lit only by bit 2 and "" for a dark frame.
            Dim bits = Frames(bytes, window.header, 4096).Select(Function(f) String.Join(",", f.Where(Function(b) b <> 0).Distinct()))
            ' Dark frames and repeats are dropped, so a run that writes a frame more than once
            ' still passes.
            Assert.Equal({"2", "1"}, bits.Where(Function(s) s <> "").Distinct())
        Next
    End Sub

    <Fact>
    Public Sub AFrameThatFailsEndsTheConversionWithItsError()
        ' Captures wider than a mode's columns (256 for colort 0 and 1, 128 for 2) cannot be written.
        Dim movie = Form4Tests.Movie(10, "red", "black")
        For Each mode In {New With {.colort = 0, .w = 9}, New With {.colort = 1, .w = 17}, New With {.colort = 2, .w = 9}}
            ' Counts the message boxes seen during this mode's run, and the timer closes each one
            ' so that the window can finish.
            Dim shown = 0
            Dim watch As New Timer With {.Interval = 50}
            AddHandler watch.Tick, Sub()
                                       For Each box In Application.OpenForms.OfType(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                                           shown += 1
                                           box.Close()
                                       Next
                                   End Sub
            watch.Start()
            Convert({"Form4", "fil=" & movie, "colort=" & mode.colort, "w=" & mode.w, "h=1", "srgb=False"}, False)
            ' The timer is disposed before the next mode, so no box is counted for the wrong mode.
            watch.Dispose()
            ' Exactly one box must appear, meaning the first failing frame ends the conversion
            ' rather than being reported again for later frames.
            Assert.Equal(1, shown)
        Next
    End Sub

    <Fact>
    Public Sub TheMovieIsLoadedOnceAndConvertedWhole()
        ' The movie file goes away while its 40 frames are converted.
        Dim movie = Form4Tests.Movie(10, Enumerable.Repeat("red", 40).ToArray())
        ' Disposing the timer inside its first tick makes it fire only once, deleting the movie
        ' about a second in.
        Dim remove As New Timer With {.Interval = 1000}
        AddHandler remove.Tick, Sub()
                                    remove.Dispose()
                                    IO.File.Delete(movie)
                                End Sub
        remove.Start()
        Dim bytes = Convert({"Form4", "fil=" & movie, "colort=0", "w=2", "h=1", "srgb=False"}, False)
        ' Getting all 40 frames despite that deletion shows the movie was read in full before
        ' conversion went on.
        Assert.Equal(40, Frames(bytes, 1129, 4096).Length)
    End Sub
End Class
