''' <summary>The tests of the two video recorders, Form50 and Form21, which work alike.</summary>
Public MustInherit Class RecorderTests
    Implements IDisposable

    Private work As String

    Public Sub Dispose() Implements IDisposable.Dispose
        If work IsNot Nothing Then Directory.Delete(work, True)
    End Sub

    ''' <summary>
    ''' Sets what the recorder reads, with a movie of red, lime and blue, each shown for ms (in frames of
    ''' the player's 100 ms), and a new base folder; returns the first frame folder's path.
    ''' </summary>
    Protected Function Prepare(ByVal colort As Byte, ByVal srgb As Boolean, ByVal ms As Integer) As String
        work = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(work)
        Dim gif = work & "a.gif"
        Dim frames = ""
        For Each c In {"red", "lime", "blue"}
            frames &= String.Concat(Enumerable.Repeat(" xc:" & c, ms \ 100))
        Next
        Using p = Diagnostics.Process.Start("convert", "-size 64x16 -delay 10" & frames & " " & gif)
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
        Return work & "animation\" & 0 & "\" & 0 & "\" & 1
    End Function

    ''' <summary>Shows the window, waits for its layout pass and presses its start button.</summary>
    Protected MustOverride Function Start() As Form

    Private Shared Function Control(Of T As Control)(ByVal window As Form, ByVal name As String) As T
        Return DirectCast(window.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>The colour of the middle of each numbered frame, 1 to count.</summary>
    Protected Function Middles(ByVal folder As String, ByVal count As Integer) As List(Of Color)
        Dim all As New List(Of Color)
        For n = 1 To count
            Using b As New Bitmap(folder & "\" & n & ".bmp")
                ' A .bmp file holds BMP data.
                Assert.Equal(Imaging.ImageFormat.Bmp.Guid, b.RawFormat.Guid)
                all.Add(b.GetPixel(30, 8))
            End Using
        Next
        Return all
    End Function

    ''' <summary>The summary's lines: width, height, frame count.</summary>
    Protected Function Summary(ByVal folder As String) As String()
        Return File.ReadAllLines(folder & ".txt")
    End Function

    <Fact>
    Public Sub RecordsTheClipIntoNumberedFramesAndASummary()
        Dim folder = Prepare(0, False, 300)
        Using window = Start()
            Assert.True(Pump(Function() window.IsDisposed))
        End Using
        Dim lines = Summary(folder)
        Assert.Equal({"64", "16"}, lines.Take(2))
        Dim count = CInt(lines(2))
        Assert.True(File.Exists(folder & "\" & count & ".bmp"))
        Assert.False(File.Exists(folder & "\" & (count + 1) & ".bmp"))
        ' colort 0 keeps the red channel alone: red frames first, then lime and blue as black.
        Dim reds = Middles(folder, count).Select(Function(c) c.ToArgb() And &HFFFFFF).ToList()
        Assert.Equal(&HFF0000, reds.First())
        Assert.Equal(0, reds.Last())
        Assert.All(reds, Sub(c) Assert.Contains(c, {&HFF0000, 0}))
    End Sub

    <Fact>
    Public Sub WeightedGreyGoesIntoTheRedChannelWithCheckBox1()
        Dim folder = Prepare(0, True, 300)
        Using window = Start()
            Assert.True(Control(Of CheckBox)(window, "CheckBox1").Checked)
            Assert.True(Pump(Function() window.IsDisposed))
        End Using
        Dim seen = Middles(folder, CInt(Summary(folder)(2))).Select(Function(c) c.ToArgb() And &HFFFFFF).Distinct()
        ' 0.3 of red 255, 0.6 of green 255 and 0.1 of blue 255 rounded, in the movie's order.
        Assert.Equal({76 * 65536, 153 * 65536, 26 * 65536}, seen)
    End Sub

    <Fact>
    Public Sub Colort2KeepsFullColour()
        Dim folder = Prepare(2, False, 300)
        Using window = Start()
            Assert.True(Pump(Function() window.IsDisposed))
        End Using
        Dim seen = Middles(folder, CInt(Summary(folder)(2))).Select(Function(c) c.ToArgb() And &HFFFFFF).Distinct()
        Assert.Equal({&HFF0000, &HFF00, &HFF}, seen)
    End Sub

    <Fact>
    Public Sub SecondClickStopsTheRecordingAndWritesWhatItHas()
        Dim folder = Prepare(2, False, 3000)
        Using window = Start()
            Assert.True(Pump(Function() File.Exists(folder & "\2.bmp")))
            Dim button = Control(Of Button)(window, "Button3")
            Assert.Equal("توقف", button.Text)
            button.PerformClick()
            ' The clip has seconds still to play.
            Assert.True(Pump(Function() window.IsDisposed, 1000))
        End Using
        Dim count = CInt(Summary(folder)(2))
        Assert.True(File.Exists(folder & "\" & count & ".bmp"))
        Wait(300)
        Assert.False(File.Exists(folder & "\" & (count + 1) & ".bmp"))
        Assert.All(Middles(folder, count), Sub(c) Assert.Equal(&HFF0000, c.ToArgb() And &HFFFFFF))
    End Sub
End Class

Public Class Form50Tests
    Inherits RecorderTests

    Protected Overrides Function Start() As Form
        Dim window As New Form50
        window.Show()
        Assert.True(Pump(Function() Not window.Timer1.Enabled))
        window.Button3.PerformClick()
        Return window
    End Function

    <Fact>
    Public Sub TheHeightBarMovedToItsEndWhileRecordingNeitherRestartsTheClipNorLosesFrames()
        Dim folder = Prepare(2, False, 600)
        Using window As Form50 = Start()
            ' Once lime is being recorded, the height bar is dragged to its end and its scroll
            ' starts the layout pass.
            Assert.True(Pump(Function() window.PictureBox1.Image IsNot Nothing AndAlso
                                 DirectCast(window.PictureBox1.Image, Bitmap).GetPixel(30, 8).ToArgb() = Color.Lime.ToArgb()))
            window.TrackBar2.Value = window.TrackBar2.Maximum
            window.Timer1.Enabled = True
            Assert.True(Pump(Function() window.IsDisposed))
        End Using
        ' One row stretched to the board blends a little: the high bit of each channel.
        Dim seen = Middles(folder, CInt(Summary(folder)(2))).Select(Function(c) c.ToArgb() And &H808080).ToList()
        ' The clip once through: each colour in one run.
        Assert.Equal({&H800000, &H8000, &H80}, seen.Where(Function(c, n) n = 0 OrElse c <> seen(n - 1)))
    End Sub
End Class
