''' <summary>
''' Exercises Form17 through its controls, timers and public fields, each test first writing any
''' border and animation bitmaps it needs into a fresh temporary folder. Open starts the form with
''' Program.Start, typed text and picked entries start a run, and Played waits for the timers to
''' settle. The assertions then read finished frames from rr, mostly rr(2). xUnit builds a new
''' instance per test, so the constructor and Dispose bracket each test with its own folder and
''' current directory.
''' </summary>
Public Class Form17Tests
    Implements IDisposable

    ''' <summary>
    ''' Captured when the instance is built, before the constructor switches the current directory,
    ''' so Dispose can put it back.
    ''' </summary>
    Private ReadOnly before As String = Environment.CurrentDirectory
    Private ReadOnly work As String = IO.Path.Combine(IO.Path.GetTempPath(), "form17-" & Guid.NewGuid().ToString())
    Private editor As Form17

    ''' <summary>
    ''' From here on, relative paths such as border/1.bmp in Picture resolve inside work.
    ''' </summary>
    Public Sub New()
        IO.Directory.CreateDirectory(work)
        Environment.CurrentDirectory = work
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closes the editor only when a test opened it and it is not yet disposed. The directory
        ' is restored before work is deleted with everything in it, so work is no longer current
        ' when it goes.
        If editor IsNot Nothing AndAlso Not editor.IsDisposed Then editor.Close()
        Environment.CurrentDirectory = before
        IO.Directory.Delete(work, True)
    End Sub

    ''' <summary>
    ''' Writes a w by h 24-bit bitmap whose pixel (x, y) is colour(x, y), creating its folder first.
    ''' </summary>
    Private Shared Sub Picture(ByVal file As String, ByVal w As Integer, ByVal h As Integer, ByVal colour As Func(Of Integer, Integer, Color))
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
        Using bmp As New Bitmap(w, h, Imaging.PixelFormat.Format24bppRgb)
            For x = 0 To w - 1
                For y = 0 To h - 1
                    bmp.SetPixel(x, y, colour(x, y))
                Next
            Next
            bmp.Save(file, Imaging.ImageFormat.Bmp)
        End Using
    End Sub

    ''' <summary>
    ''' Starts Form17 at aniw by anih in colour mode colort, with Red as color1. It then waits for
    ''' Timer15 and Timer8 to stop and Timer1 to run.
    ''' </summary>
    Private Sub Open(ByVal aniw As Integer, ByVal anih As Integer, Optional ByVal colort As Integer = 0)
        editor = DirectCast(Program.Start({"Form17", "aniw=" & aniw, "anih=" & anih, "colort=" & colort, "ch=True", "srgb=False", "color1=Red"}), Form17)
        editor.Show()
        Assert.True(Ui.Pump(Function() Not editor.Timer15.Enabled AndAlso Not editor.Timer8.Enabled AndAlso editor.Timer1.Enabled))
    End Sub

    ''' <summary>Waits until the last change has been measured, generated and (with a background) merged.</summary>
    Private Sub Played()
        ' The Pump result is asserted, so a run that never settles fails here rather than at a
        ' later pixel check.
        Assert.True(Ui.Pump(Function() Not editor.Timer4.Enabled AndAlso Not editor.Timer11.Enabled AndAlso Not editor.ra AndAlso editor.Timer1.Enabled))
        Ui.Wait(60)
    End Sub

    ''' <summary>
    ''' Clicks a colour strip at column x, row 5, through its protected OnMouseDown.
    ''' </summary>
    Private Shared Sub Pick(ByVal strip As PictureBox, ByVal x As Integer)
        GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
            Invoke(strip, {New MouseEventArgs(MouseButtons.Left, 1, x, 5, 0)})
    End Sub

    ''' <summary>
    ''' Lists every pixel column by column; callers only test membership or distinct colours, so the
    ''' order does not matter.
    ''' </summary>
    Private Shared Function Pixels(ByVal frame As Bitmap) As IEnumerable(Of Color)
        Return From x In Enumerable.Range(0, frame.Width) From y In Enumerable.Range(0, frame.Height) Select frame.GetPixel(x, y)
    End Function

    ''' <summary>The frames of the last run as FinishFrames finished them, rr(1) to rr(endr - 1).</summary>
    Private Function Frames() As List(Of Bitmap)
        ' endr is private and read by reflection; Skip(1) drops rr(0) and Take(endr - 1) keeps
        ' rr(1) through rr(endr - 1).
        Dim endr = CInt(GetType(Form17).GetField("endr", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(editor))
        Return editor.rr.Skip(1).Take(endr - 1).ToList()
    End Function

    <Fact>
    Public Sub PlaysTypedTextInTheChosenColoursWithBorderOutlineAndBackground()
        ' The border pattern is yellow in its left eight columns and black in its right eight; the
        ' background is plain blue, listed under its folder name sky.
        Picture("border/1.bmp", 16, 4, Function(x, y) If(x < 8, Color.Yellow, Color.Black))
        Picture("animation/sky/1.bmp", 64, 16, Function(x, y) Color.Blue)
        Open(128, 32)
        Assert.Contains("1", editor.ComboBox5.Items.Cast(Of String)())
        Assert.Contains("sky", editor.ComboBox11.Items.Cast(Of String)())

        editor.TextBox8.Text = "HI"
        Pick(editor.PictureBox5, 191)
        Pick(editor.PictureBox7, 100)
        editor.NumericUpDown1.Value = 1
        editor.ComboBox5.SelectedItem = "ثابت"
        editor.RadioButton6.Checked = True
        editor.ComboBox11.SelectedItem = "sky"
        editor.ComboBox1.SelectedItem = "ثابت"
        editor.Button3.PerformClick()
        Played()

        ' The first frame is finished as the others are.
        Assert.Equal(Color.FromArgb(164, 0, 0), editor.rr(1).GetPixel(0, 0))
        ' Both frames carry (164, 0, 0) in the corners, the text is (255, 0, 0), its outline (1,
        ' 1, 1) and the background blue. No pixel may be left pure black.
        Dim frame = Pixels(editor.rr(2)).ToList()
        Assert.Equal(Color.FromArgb(164, 0, 0), editor.rr(2).GetPixel(0, 0))
        Assert.Equal(Color.FromArgb(164, 0, 0), editor.rr(2).GetPixel(127, 31))
        Assert.Contains(Color.FromArgb(255, 0, 0), frame)
        Assert.Contains(Color.FromArgb(1, 1, 1), frame)
        Assert.Contains(Color.FromArgb(0, 0, 255), frame)
        Assert.DoesNotContain(Color.FromArgb(0, 0, 0), frame)

        ' Choosing the written pattern 1 as border brings its yellow half into the frame.
        editor.ComboBox5.SelectedItem = "1"
        Played()
        Assert.Contains(Color.FromArgb(255, 255, 0), Pixels(editor.rr(2)))
    End Sub

    <Fact>
    Public Sub AnItemOpenedThroughVrebPlaysAtItsPlaceAndTakesChanges()
        ' As the main window opens an item it holds: the text's bounds and place, in edit mode.
        editor = DirectCast(Program.Start({"Form17", "aniw=128", "anih=32", "colort=0", "ch=True", "srgb=False", "color1=Red"}), Form17)
        ' vreb is called before Show, so the first run already uses the passed bounds and place.
        editor.vreb(128, -60, 40, -40, 4, -4, 1, True)
        editor.TextBox8.Text = "I"
        editor.Show()
        Played()
        ' Columns of rr(2) where any pixel's red exceeds 100, that is, where red text is drawn.
        Dim columns = Function() Enumerable.Range(0, 128).Where(Function(x) Enumerable.Range(0, 32).Any(Function(y) editor.rr(2).GetPixel(x, y).R > 100)).ToList()
        ' Opened from the start, the text would begin near the middle (righp 44).
        Dim one = columns()
        Assert.InRange(one.First(), 4, 8)
        editor.TextBox8.Text = "II"
        Played()
        ' A second letter extends the text rightwards from the same start, so its last column
        ' moves right.
        Assert.True(columns().Last() > one.Last())
    End Sub

    <Fact>
    Public Sub EveryListedEffectStopsWithinTheFrameStore()
        Open(32, 16)
        editor.TextBox8.Text = "A"
        For Each effect As String In editor.ComboBox1.Items
            editor.ComboBox1.SelectedItem = effect
            editor.Button3.PerformClick()
            ' Rotation sets NumericUpDown13 on every frame, which asks for a new run each time.
            Ui.Pump(Function() Not editor.Timer4.Enabled AndAlso Not editor.Timer11.Enabled, 1000)
            ' Whatever Pump returned, each effect must leave ra False, never reach rr(9000) and
            ' keep frames at the 32 by 16 sign size.
            Assert.False(editor.ra, effect)
            Assert.True(editor.rr(9000) Is Nothing, effect)
            Assert.Equal(New Size(32, 16), editor.rr(2).Size)
        Next
    End Sub

    <Fact>
    Public Sub EmptyTextPlaysAnEmptySign()
        Open(32, 16)
        For Each effect In {"ثابت", "راست به چپ", "بزرگ شدن", "چشمک متن"}
            editor.TextBox8.Text = ""
            editor.ComboBox1.SelectedItem = effect
            Played()
            ' Distinct must reduce the frame to black alone, for each of the four entries.
            Assert.Equal({Color.FromArgb(0, 0, 0)}, Pixels(editor.rr(2)).Distinct())
        Next
    End Sub

    <Fact>
    Public Sub OutlineMarksEachDepthLeftOfTheText()
        Open(64, 16)
        editor.TextBox8.Text = "I"
        Played()
        ' Copied so the frame without outline survives the next run.
        Dim plain As New Bitmap(editor.rr(2))
        editor.NumericUpDown1.Value = 2
        Played()
        Dim outlined = editor.rr(2)
        Dim y = 8
        ' x0 is the first text column on row 8. At outline depth 2 the two columns left of it turn
        ' (1, 1, 1) and the third stays black.
        Dim x0 = Enumerable.Range(0, 64).First(Function(x) plain.GetPixel(x, y).R > 5)
        Assert.Equal(Color.FromArgb(0, 0, 0), plain.GetPixel(x0 - 3, y))
        Assert.Equal(plain.GetPixel(x0, y), outlined.GetPixel(x0, y))
        Assert.Equal(Color.FromArgb(1, 1, 1), outlined.GetPixel(x0 - 1, y))
        Assert.Equal(Color.FromArgb(1, 1, 1), outlined.GetPixel(x0 - 2, y))
        Assert.Equal(Color.FromArgb(0, 0, 0), outlined.GetPixel(x0 - 3, y))
    End Sub

    <Theory>
    <InlineData(0)>
    <InlineData(2)>
    Public Sub OutlineTakesAWidthThatIsNoMultipleOfFour(ByVal colort As Integer)
        ' 66 is two more than a multiple of four; colour modes 0 and 2 are both tried at depth 1.
        Open(66, 16, colort)
        editor.TextBox8.Text = "I"
        editor.NumericUpDown1.Value = 1
        Played()
        Dim x0 = Enumerable.Range(0, 66).First(Function(x) editor.rr(2).GetPixel(x, 8).R > 5)
        Assert.Equal(Color.FromArgb(1, 1, 1), editor.rr(2).GetPixel(x0 - 1, 8))
    End Sub

    <Fact>
    Public Sub EntriesStartFromAnEmptySign()
        Open(32, 16)
        editor.TextBox8.Text = "I"
        Dim run = Function(entry As String)
                      editor.ComboBox1.SelectedItem = entry
                      Played()
                      Return Frames()
                  End Function
        ' A frame counts as blank when no pixel has any red.
        Dim blank = Function(f As Bitmap) Pixels(f).All(Function(c) c.R = 0)
        ' A reveal shows one more row or column a frame, then holds the text for NumericUpDown4 * 20 frames.
        Dim rows = run("ورود ازپایین")
        Assert.True(blank(rows(0)))
        ' With the hold at 20 frames, a 16-row sign gives 16 + 20 = 36 frames, and a 32-column one
        ' 32 + 20 = 52.
        Assert.Equal(16 + 20, rows.Count)
        Dim columns = run("ورود از راست")
        Assert.True(blank(columns(0)))
        Assert.Equal(32 + 20, columns.Count)
        ' The fall starts above the sign and comes down onto it; its last frame is drawn back above.
        Dim fall = run("افتادن")
        Assert.True(blank(fall(0)))
        Assert.False(blank(fall(fall.Count - 2)))
    End Sub

    <Fact>
    Public Sub AnAnimationFolderWithoutFramesLeavesTheEditorWorking()
        ' Created before Open so the folder is listed while it holds no bitmap.
        IO.Directory.CreateDirectory("animation/none")
        Open(64, 16)
        ' Should the editor wait for a frame that is not there, one is put there later, too late.
        Dim late = IO.Path.Combine(work, "late.bmp")
        Picture(late, 16, 8, Function(x, y) Color.Blue)
        Dim cancel As New Threading.CancellationTokenSource()
        ' The move runs only if the 8000 ms delay completes. cancel.Cancel stops it, so late.bmp
        ' still existing shows the editor finished without that frame.
        Threading.Tasks.Task.Delay(8000, cancel.Token).ContinueWith(Sub(t) IO.File.Move(late, IO.Path.Combine(work, "animation/none/1.bmp")), Threading.Tasks.TaskContinuationOptions.OnlyOnRanToCompletion)
        editor.TextBox8.Text = "I"
        editor.RadioButton6.Checked = True
        editor.ComboBox11.SelectedItem = "none"
        Played()
        Assert.True(Ui.Pump(Function() Not editor.bakpros))
        cancel.Cancel()
        Assert.True(IO.File.Exists(late))
        Assert.Contains(Pixels(editor.rr(2)), Function(c) c.R > 100)
    End Sub

    <Fact>
    Public Sub BorderPatternTilesAllFourEdgesAndTurnsBothWays()
        ' Each pattern pixel is distinct, red 10x + 5 and green 40y + 20, so a wrong pattern
        ' column or row shows up as a wrong colour.
        Picture("border/9.bmp", 16, 4, Function(x, y) Color.FromArgb(10 * x + 5, 40 * y + 20, 200))
        Open(64, 16)
        editor.ComboBox5.SelectedItem = "9"
        Dim pattern As New Bitmap("border/9.bmp")
        Dim frame = Function()
                        ' A fresh 64 by 16 bitmap on each call, so every DrawBorder result is
                        ' checked on its own.
                        editor.mybmp = New Bitmap(64, 16, Imaging.PixelFormat.Format24bppRgb)
                        editor.DrawBorder()
                        Return editor.mybmp
                    End Function
        ' Reads pattern column (along + frm_marw) Mod 16 at row depth: with frm_marw 3, along 20
        ' reads column 7.
        Dim tile = Function(along As Integer, depth As Integer) pattern.GetPixel((along + editor.frm_marw) Mod 16, depth)
        Dim first = frame()
        ' Top runs left to right and bottom right to left; the right side runs down and the left
        ' side up, each depth pixels in. Top and bottom skip four pixels at each end, where the
        ' side bands lie.
        For depth = 0 To 3
            For along = 4 To 59
                Assert.Equal(tile(along, depth), first.GetPixel(along, depth))
                Assert.Equal(tile(along, depth), first.GetPixel(63 - along, 15 - depth))
            Next
            For along = 0 To 15
                Assert.Equal(tile(along, depth), first.GetPixel(63 - depth, along))
                Assert.Equal(tile(along, depth), first.GetPixel(depth, 15 - along))
            Next
        Next
        Dim start = editor.frm_marw
        frame()
        ' Each DrawBorder advances frm_marw by one; after the other ComboBox7 entry is chosen it
        ' steps back by one.
        Assert.Equal(start + 1, editor.frm_marw)
        editor.ComboBox7.SelectedItem = "راست گرد"
        frame()
        Assert.Equal(start, editor.frm_marw)
    End Sub

    <Fact>
    Public Sub BackgroundFramesShowThroughBlackAndStepWithTheSpeed()
        ' Two 16 by 8 frames, blue then lime, are scaled to the 64 by 16 sign.
        Picture("animation/two/1.bmp", 16, 8, Function(x, y) Color.Blue)
        Picture("animation/two/2.bmp", 16, 8, Function(x, y) Color.Lime)
        Open(64, 16)
        editor.TextBox8.Text = "I"
        editor.RadioButton6.Checked = True
        editor.ComboBox11.SelectedItem = "two"
        Played()
        ' The scaled frame is blended at its very edge, so two inner points stand for it.
        Dim corners = Function(k As Integer) {editor.rr(k).GetPixel(2, 2), editor.rr(k).GetPixel(61, 13)}
        ' Both points match within a frame, frames two apart match, and frames 2 and 3 hold one
        ' colour each, so the background alternates every frame.
        Assert.Equal(corners(2)(0), corners(2)(1))
        Assert.Equal(corners(2), corners(4))
        Assert.Equal(corners(3), corners(5))
        Assert.Equal({Color.FromArgb(0, 0, 255), Color.FromArgb(0, 255, 0)}, {corners(2)(0), corners(3)(0)}.OrderBy(Function(c) c.G))
        ' Red text with no green or blue stays on top of the background.
        Assert.Contains(Pixels(editor.rr(2)), Function(c) c.R > 100 AndAlso c.G = 0 AndAlso c.B = 0)
    End Sub

    <Fact>
    Public Sub WindowsEntryHandsTheChosenVideoToForm50()
        Open(64, 16)
        Dim video = IO.Path.Combine(work, "a.gif")
        Picture(video, 64, 16, Function(x, y) Color.Red)
        editor.RadioButton6.Checked = True
        ' The dialog answer is set up before the entry is picked, and Settings1.Default.fil must
        ' then hold that path.
        Ui.AnswerFileDialog(video)
        editor.ComboBox11.SelectedItem = "windows"
        Assert.True(Ui.Pump(Function() Application.OpenForms.OfType(Of Form50)().Any()))
        Assert.Equal(video, Settings1.Default.fil)
        ' Form50 is a separate window, so it is closed here; Dispose only closes the editor.
        Application.OpenForms.OfType(Of Form50)().First().Close()
    End Sub
End Class
