Imports System.Drawing.Imaging

Public Class Form18Tests
    ''' <summary>
    ''' Opens Form18 on a 128 x 32 sign from a working folder holding border/1.bmp (an 8 x 2 pattern)
    ''' and animation/waves/1.bmp, 2.bmp (blue, then lime), types text and waits until it plays.
    ''' </summary>
    Private Shared Function Open(ByVal folder As String, ByVal text As String, ParamArray settings() As String) As Form18
        ' Every call gets a fresh folder, so border and animation hold only the bitmaps written
        ' below.
        Directory.CreateDirectory(Path.Combine(folder, "border"))
        Directory.CreateDirectory(Path.Combine(folder, "animation", "waves"))
        Using pattern As New Bitmap(8, 2, PixelFormat.Format24bppRgb)
            For x As Integer = 0 To 7
                ' Row 0 is four lime then four blue, so along the top edge lime repeats every 8
                ' pixels; row 1 is all yellow.
                pattern.SetPixel(x, 0, If(x < 4, Color.Lime, Color.Blue))
                pattern.SetPixel(x, 1, Color.Yellow)
            Next
            pattern.Save(Path.Combine(folder, "border", "1.bmp"), ImageFormat.Bmp)
        End Using
        Dim n As Integer = 1
        ' 1.bmp is all blue and 2.bmp all lime, so a single sampled pixel tells which frame is
        ' showing.
        For Each c As Color In {Color.Blue, Color.Lime}
            Using frame As New Bitmap(64, 16, PixelFormat.Format24bppRgb)
                Graphics.FromImage(frame).Clear(c)
                frame.Save(Path.Combine(folder, "animation", "waves", n & ".bmp"), ImageFormat.Bmp)
            End Using
            n += 1
        Next
        ' The written folders are relative to this directory, so it is set before the form starts.
        Environment.CurrentDirectory = folder
        ' Extra settings are appended after the defaults, as colort=2 and ch=False are for the
        ' strip test.
        Dim window = CType(Program.Start({"Form18", "aniw=128", "anih=32", "colort=0", "ch=True", "srgb=False", "color1=Red"}.Concat(settings).ToArray()), Form18)
        window.Show()
        ' Waits for the preview and for ComboBox11 to list more than one entry before any text is
        ' typed.
        Assert.True(Ui.Pump(Function() window.PictureBox1.Visible AndAlso window.ComboBox11.Items.Count > 1))
        window.TextBox8.Text = text
        ' The text shows after Timer4's build; Timer11 then builds the held frames.
        Assert.True(Ui.Pump(Function() Count(Shown(window), Function(p) p.R > 100 AndAlso p.G < 50) > 20 AndAlso Not window.Timer4.Enabled AndAlso Not window.Timer11.Enabled))
        Return window
    End Function

    Private Shared Function Shown(ByVal window As Form18) As Bitmap
        ' PictureBox1's current image; it changes as the form plays, so each call samples anew.
        Return CType(window.PictureBox1.Image, Bitmap)
    End Function

    Private Shared Function Count(ByVal frame As Bitmap, ByVal test As Func(Of Color, Boolean)) As Integer
        Dim n As Integer
        For x As Integer = 0 To frame.Width - 1
            For y As Integer = 0 To frame.Height - 1
                If test(frame.GetPixel(x, y)) Then n += 1
            Next
        Next
        Return n
    End Function

    ''' <summary>The topmost text row of each column that holds text (-1 where none does).</summary>
    Private Shared Function Tops(ByVal frame As Bitmap) As Integer()
        ' Each column starts at -1 and takes the first row from the top whose red exceeds 100.
        Dim t(frame.Width - 1) As Integer
        For x As Integer = 0 To frame.Width - 1
            t(x) = -1
            For y As Integer = 0 To frame.Height - 1
                If frame.GetPixel(x, y).R > 100 Then
                    t(x) = y
                    Exit For
                End If
            Next
        Next
        Return t
    End Function

    Private Shared Function Spread(ByVal frame As Bitmap) As Integer
        ' The rows spanned by the tops of columns holding text: 0 or 1 for a flat line, more for a
        ' bent one. With no text column, Max throws.
        Dim t = Tops(frame).Where(Function(y) y >= 0).ToArray()
        Return t.Max() - t.Min()
    End Function

    Private Shared Sub Run(ByVal text As String, ByVal job As Action(Of Form18), ParamArray settings() As String)
        Dim folder As String = Path.Combine(Path.GetTempPath(), "form18-" & Guid.NewGuid().ToString("N"))
        Dim start As String = Environment.CurrentDirectory
        Dim window As Form18 = Nothing
        ' Open may fail before window is set, so Close is guarded. The directory is restored and
        ' the folder deleted whatever job did.
        Try
            window = Open(folder, text, settings)
            job(window)
        Finally
            If window IsNot Nothing Then window.Close()
            Environment.CurrentDirectory = start
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub TypedTextPlaysAndAPresetBendsItWhileTheControlsAreLocked()
        Run("__________",
            Sub(window)
                ' The still underline is drawn straight.
                Assert.True(Spread(Shown(window)) <= 1)
                ' Button5 locks Panel1 and Button1 and shows the progress bar while the preset is
                ' built; up to 60 s is allowed for it to finish.
                window.Button5.PerformClick()
                Assert.False(window.Panel1.Enabled)
                Assert.False(window.Button1.Enabled)
                Assert.True(window.ProgressBar1.Visible)
                Assert.True(Ui.Pump(Function() window.Panel1.Enabled, 60000))
                Assert.True(window.Button6.Enabled)
                Assert.False(window.ProgressBar1.Visible)
                ' The line now moves left to right along a wave: wait for a frame that shows most of it.
                Assert.True(Ui.Pump(Function() Tops(Shown(window)).Count(Function(y) y >= 0) > 80 AndAlso Spread(Shown(window)) > 4))
            End Sub)
    End Sub

    <Fact>
    Public Sub TheCustomWaveFollowsFrequencyAmplitudeAndShift()
        Run("__________",
            Sub(window)
                ' The 0.2 and 16 set here reappear as the factor 0.2 and the shift x + 16 in the
                ' expected offset below.
                window.NumericUpDown1.Value = 2D
                window.NumericUpDown10.Value = 0.2D
                window.NumericUpDown11.Value = 0D
                window.NumericUpDown19.Value = 16D
                ' Tops of the straight underline, taken before the wave is applied.
                Dim straight = Tops(Shown(window))
                window.Button3.PerformClick()
                Assert.True(Ui.Pump(Function() Not window.Timer2.Enabled, 60000))
                ' Gives the built frames 200 ms to reach PictureBox1.
                Ui.Wait(200)
                Dim bent = Tops(Shown(window))
                ' Column x - 1 is drawn at x, lowered by cos(pi * (x + 16) / (lamda / 2 / 2)) * 30 * 0.2
                ' with lamda = 128 / 4.5.
                Dim lamda As Single = 128 / 4.5
                Dim checkedColumns As Integer
                For x As Integer = 50 To 120
                    ' Columns without text on either side are skipped, but more than 40 must be
                    ' compared.
                    If straight(x - 1) >= 0 AndAlso bent(x) >= 0 Then
                        ' For x = 50, cos(pi * 66 / 7.11) is about -0.64, so column 50 should sit
                        ' about 3.8 rows above column 49 of the straight line, within 1.5.
                        Dim expected As Double = Math.Cos(Math.PI * ((x + 16) / (lamda / 2 / 2))) * 30 * 0.2
                        Assert.InRange(bent(x) - straight(x - 1) - expected, -1.5, 1.5)
                        checkedColumns += 1
                    End If
                Next
                Assert.True(checkedColumns > 40)
            End Sub)
    End Sub

    <Fact>
    Public Sub TheBorderLineAndThePatternGoUnderTheText()
        Run("Wave",
            Sub(window)
                ' A blue ColorDialog9 with the chosen border entry should paint every edge pixel
                ' blue while the red text stays.
                window.ColorDialog9.Color = Color.Blue
                window.ComboBox5.SelectedItem = "ثابت"
                ' The bottom-right corner turning blue shows the new frame is up.
                Assert.True(Ui.Pump(Function() Shown(window).GetPixel(127, 31).B = 255))
                Dim frame = Shown(window)
                For x As Integer = 0 To 127
                    Assert.Equal(Color.Blue.ToArgb(), frame.GetPixel(x, 0).ToArgb())
                    Assert.Equal(Color.Blue.ToArgb(), frame.GetPixel(x, 31).ToArgb())
                Next
                For y As Integer = 0 To 31
                    Assert.Equal(Color.Blue.ToArgb(), frame.GetPixel(0, y).ToArgb())
                    Assert.Equal(Color.Blue.ToArgb(), frame.GetPixel(127, y).ToArgb())
                Next
                Assert.True(Count(frame, Function(p) p.R > 100 AndAlso p.B = 0) > 20)

                ' The pattern's first row runs along the top, repeating every 8 pixels: four lime
                ' then four blue, from wherever its scroll has reached; its second row lies inside. The
                ' side bands cover the corners.
                window.ComboBox5.SelectedItem = "1"
                ' Yellow at (64, 1) is the pattern's second row, one pixel in, so the pattern
                ' border is showing.
                Assert.True(Ui.Pump(Function() Shown(window).GetPixel(64, 1).ToArgb() = Color.Yellow.ToArgb()))
                frame = Shown(window)
                Dim lime As Integer = Color.Lime.ToArgb()
                ' From x 2 to 117 each top pixel repeats 8 columns on, and any 8 in a row hold
                ' exactly 4 lime, whatever the scroll offset.
                For x As Integer = 2 To 117
                    Assert.Equal(frame.GetPixel(x, 0).ToArgb(), frame.GetPixel(x + 8, 0).ToArgb())
                Next
                Assert.Equal(4, Enumerable.Range(2, 8).Count(Function(x) frame.GetPixel(x, 0).ToArgb() = lime))
                Assert.True(Count(frame, Function(p) p.R > 100 AndAlso p.G < 50) > 20)
            End Sub)
    End Sub

    <Fact>
    Public Sub TheBackgroundAnimationPlaysBehindTheTextFrameByFrame()
        Run("Wave",
            Sub(window)
                window.ComboBox11.SelectedItem = "waves"
                ' Collects the colour at (20, 20) on each pump until both the blue and the lime
                ' frame have shown.
                Dim seen As New HashSet(Of Integer)
                Assert.True(Ui.Pump(Function()
                                        seen.Add(Shown(window).GetPixel(20, 20).ToArgb())
                                        Return seen.Contains(Color.Blue.ToArgb()) AndAlso seen.Contains(Color.Lime.ToArgb())
                                    End Function))
                Assert.True(Count(Shown(window), Function(p) p.R > 100 AndAlso p.G < 50) > 20)
            End Sub)
    End Sub

    <Fact>
    Public Sub TheOutlineMarksTheTextEdges()
        Run("Wave",
            Sub(window)
                ' (1, 1, 1) is the outline mark: none at the start value, more than 40 once
                ' NumericUpDown2 is 2.
                Dim mark As Func(Of Color, Boolean) = Function(p) p.R = 1 AndAlso p.G = 1 AndAlso p.B = 1
                Assert.Equal(0, Count(Shown(window), mark))
                window.NumericUpDown2.Value = 2D
                Assert.True(Ui.Pump(Function() Count(Shown(window), mark) > 40))
            End Sub)
    End Sub

    <Fact>
    Public Sub TheStripPickColoursTheText()
        ' Mode 2 without ch shows eight 24-pixel blocks: black, red, lime, blue, ...
        Run("Wave",
            Sub(window)
                ' The strip image fills the client area, so x 60 falls in the third 24-pixel
                ' block, 48 to 71, which is lime.
                Assert.Equal(window.PictureBox5.Image.Size, window.PictureBox5.ClientSize)
                Dim press = GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                press.Invoke(window.PictureBox5, {New MouseEventArgs(MouseButtons.Left, 1, 60, 10, 0)})
                Assert.Equal(Color.Lime.ToArgb(), window.ColorDialog1.Color.ToArgb())
                Assert.True(Ui.Pump(Function() Count(Shown(window), Function(p) p.G > 200 AndAlso p.R < 50) > 20))
                Assert.False(window.Button4.Enabled)
            End Sub, "colort=2", "ch=False")
    End Sub

    <Fact>
    Public Sub Button17sSweepRunsToItsEnd()
        Run("Wave",
            Sub(window)
                window.Button17.PerformClick()
                ' Button17 locks Panel1 and shows the progress bar; up to 60 s is allowed for it
                ' to end.
                Assert.True(window.ProgressBar1.Visible)
                Assert.True(Ui.Pump(Function() window.Panel1.Enabled, 60000))
                Assert.False(window.ProgressBar1.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub EveryHeldFrameKeepsItsOutline()
        Run("Wave",
            Sub(window)
                Dim mark As Func(Of Color, Boolean) = Function(p) p.R = 1 AndAlso p.G = 1 AndAlso p.B = 1
                window.NumericUpDown2.Value = 2D
                Assert.True(Ui.Pump(Function() Count(Shown(window), mark) > 40))
                ' The still mode plays its 61 held frames at 40 ms each: watch two rounds.
                Assert.False(Ui.Pump(Function() Count(Shown(window), mark) = 0, 6000))
            End Sub)
    End Sub

    <Fact>
    Public Sub TheSavedWorkFolderIsKeptWhenItHoldsTheFirstWorkFile()
        ' The trailing separator matters: the file name is built by plain concatenation and the
        ' setting is compared with this same string.
        Dim work As String = Path.Combine(Path.GetTempPath(), "form18work-" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(work)
        ' An empty 1.leds is enough to make the folder hold the first work file.
        File.WriteAllText(work & "1.leds", "")
        Try
            Run("Wave", Sub(window) Assert.Equal(work, Settings1.Default.work), "work=" & work)
        Finally
            Directory.Delete(work, True)
        End Try
    End Sub

    <Fact>
    Public Sub TheSplitCurvesMeetAtTheMiddleColumn()
        ' Button30 (left to right) and Button41 (right to left) lower the left half towards the
        ' middle and raise the right half from it, a step of anih / 256 per column.
        Run("__________",
            Sub(window)
                ' On a 32-row sign the step is 32 / 256 = 0.125 rows a column, so neighbours near
                ' the middle may differ by at most one row.
                For Each button In {window.Button30, window.Button41}
                    button.PerformClick()
                    Assert.True(Ui.Pump(Function() window.Panel1.Enabled, 60000))
                    Ui.Wait(200)
                    Dim t As Integer() = Nothing
                    Assert.True(Ui.Pump(Function()
                                            t = Tops(Shown(window))
                                            ' Waits for a frame where columns 58 to 69 around the
                                            ' middle all hold text before comparing them.
                                            Return Enumerable.Range(58, 12).All(Function(x) t(x) >= 0)
                                        End Function))
                    For x As Integer = 59 To 69
                        Assert.InRange(t(x) - t(x - 1), -1, 1)
                    Next
                Next
            End Sub)
    End Sub
End Class
