Public Class Form40Tests
    Implements IDisposable

    Private work As String

    Public Sub Dispose() Implements IDisposable.Dispose
        If work IsNot Nothing Then Directory.Delete(work, True)
    End Sub

    ''' <summary>
    ''' Sets what Form40 reads, with a movie of a red, a lime and a blue frame, and a new base
    ''' folder; returns the path of frame folder n without the frame number.
    ''' </summary>
    Private Function Prepare(ByVal colort As Byte, ByVal srgb As Boolean, ByVal n As Integer) As String
        work = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(work)
        Dim gif = work & "a.gif"
        Using p = Diagnostics.Process.Start("convert", "-size 64x16 -delay 10 xc:red xc:lime xc:blue " & gif)
            p.WaitForExit()
        End Using
        Settings1.Default.fil = gif
        Settings1.Default.work = work
        Settings1.Default.prog = 0
        Settings1.Default.naheye = 0
        Settings1.Default.aniw = 64
        Settings1.Default.anih = 16
        Settings1.Default.colort = colort
        Settings1.Default.srgb = srgb
        ' The same strings the form writes with.
        Return work & "animation\" & 0 & "\" & 0 & "\" & n
    End Function

    ''' <summary>Waits for the window's layout pass and presses its start button.</summary>
    Private Sub Start(ByVal window As Form40)
        Assert.True(Pump(Function() Not window.Timer1.Enabled))
        window.Button1.PerformClick()
    End Sub

    ''' <summary>The colour of pixel (30, 8) of each numbered frame, 1 to 3, with none after.</summary>
    Private Function Frames(ByVal folder As String) As List(Of Integer)
        Assert.False(File.Exists(folder & "\4.bmp"))
        Dim all As New List(Of Integer)
        For n = 1 To 3
            Using b As New Bitmap(folder & "\" & n & ".bmp")
                ' A .bmp file holds BMP data.
                Assert.Equal(Imaging.ImageFormat.Bmp.Guid, b.RawFormat.Guid)
                all.Add(b.GetPixel(30, 8).ToArgb() And &HFFFFFF)
            End Using
        Next
        Return all
    End Function

    <Fact>
    Public Sub RecordsEachFrameOfTheMovieAndCloses()
        Dim folder = Prepare(0, False, 1)
        Using window As New Form40
            window.Show()
            Start(window)
            Assert.True(Pump(Function() window.IsDisposed))
        End Using
        ' colort 0 keeps the red channel alone.
        Assert.Equal({&HFF0000, 0, 0}, Frames(folder))
    End Sub

    <Fact>
    Public Sub WeightedGreyGoesIntoTheRedChannelWithCheckBox1()
        Dim folder = Prepare(0, True, 1)
        Using window As New Form40
            window.Show()
            Start(window)
            Assert.True(window.CheckBox1.Checked)
            Assert.True(Pump(Function() window.IsDisposed))
        End Using
        ' 0.3 of red 255, 0.6 of green 255 and 0.1 of blue 255 rounded.
        Assert.Equal({76 * 65536, 153 * 65536, 26 * 65536}, Frames(folder))
    End Sub

    <Fact>
    Public Sub RecordsAtTheLowestCaptureHeight()
        Dim folder = Prepare(0, False, 1)
        Using window As New Form40
            window.Show()
            Assert.True(Pump(Function() Not window.Timer1.Enabled))
            ' The height bar dragged to its end, and the layout pass its scroll starts.
            window.TrackBar2.Value = window.TrackBar2.Maximum
            window.Timer1.Enabled = True
            Start(window)
            Assert.True(Pump(Function() window.IsDisposed))
        End Using
        ' One row stretched to the board blends a little: the high bit of each channel.
        Assert.Equal({&H800000, 0, 0}, Frames(folder).Select(Function(c) c And &H808080))
    End Sub

    <Fact>
    Public Sub Colort2RecordsFullColourIntoTheNextFreeFolderAndStops()
        Dim folder = Prepare(2, False, 2)
        Directory.CreateDirectory(work & "animation\" & 0 & "\" & 0 & "\" & 1)
        ' As Form17 opens it: the closed dialog is kept, so its timers must have stopped.
        Using window As New Form40
            AddHandler window.Shown, Sub() Start(window)
            window.ShowDialog()
            Assert.False(window.Timer4.Enabled)
        End Using
        Assert.Equal({&HFF0000, &HFF00, &HFF}, Frames(folder))
    End Sub
End Class
