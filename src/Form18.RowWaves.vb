' Renders wave-distortion effects over a sequence of animation frames, one frame per timer tick.
' Each ButtonNN_Click handler locks the controls with dise and calls BuildFrames. It then fills
' the offset table basxd and the scale table basxu with a sine, cosine, triangle or linear
' profile, resets cr to 0 and starts its own timer. Each tick advances cr and cuts source frame
' rr(cr) into one-pixel rows or columns. It redraws every slice into a new bitmap, shifted by
' basxd and scaled by basxu, and stores the result in rro(cr). On the tick after frame endr - 1,
' the handler stops its timer, hides the progress bar, sets cr to 1, starts Timer1 and calls enab.
Partial Public Class Form18
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row-wave pass: each source row is copied into the 1-pixel-high strip bm2 and redrawn at the
    ''' horizontal offset basxd(iny + loos). Because loos grows by one per frame, the wave pattern
    ''' slides one table entry per frame.
    ''' </summary>
    Private Sub Timer5_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer5.Tick
        If (cr < endr - 1) Then
            cr = cr + 1
            ProgressBar1.Value = cr
            Dim bm As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
            bm2 = New Bitmap(Settings1.Default.aniw, 1)
            bm.Dispose()
            bm = rr(cr)
            bmout = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
            loos = loos + 1
            Dim g As Graphics = Graphics.FromImage(bmout)
            Dim p As Color
            ' Rows are gathered pixel by pixel with GetPixel and SetPixel, so each frame costs
            ' about width × height pixel calls.
            For iny = 0 To bm.Height - 1
                For inx = 0 To bm.Width - 1
                    p = bm.GetPixel(inx, iny)
                    If iny < (bm2.Width - 1) Then
                        bm2.SetPixel(inx, 0, p)
                    End If
                Next
                ' ResetTransform clears the previous row's scale so scales don't compound from row
                ' to row; the appended zero translation leaves the matrix unchanged.
                g.ResetTransform()
                ' The scale sits in the world transform, so the destination point of DrawImage is
                ' scaled too: a row drawn at x = basxd with scale s lands at s × basxd and is s
                ' times as wide.
                g.ScaleTransform((basxu(iny)), 1)
                g.TranslateTransform(0.0, 0.0, Drawing2D.MatrixOrder.Append)
                g.DrawImage(bm2, basxd(iny + loos), iny)
            Next
            g.Dispose()
            bm2.Dispose()
            ' bmout is not disposed here; the rro array keeps the reference as the finished frame.
            rro(cr) = bmout
        Else
            ' This branch runs on the tick after frame endr - 1 has been drawn, so frames 1
            ' through endr - 1 are rendered. Setting cr = 1 makes playback start at frame 1 when
            ' Timer1 takes over.
            Timer5.Enabled = False
            ProgressBar1.Visible = False
            cr = 1
            Timer1.Enabled = True
            enab()
        End If
    End Sub


    ''' <summary>
    ''' Sets up the combined column-and-row sine wave that Timer6 renders.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        dise()
        ComboBox1.Text = "ثابت"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        BuildFrames()
        Timer1.Enabled = False
        noef = False
        stretch = 0.015
        nm10 = 0.2
        nm19 = 10
        nm1 = 1
        Dim bm As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        ' Xos equals width / 2 + 32, e.g. 232 for a 400-pixel-wide frame, and the wave amplitude
        ' is Xos / 80 (2.9 pixels in that example).
        Dim Xos As Single = bm.Width * (1 / 2 + 32 / bm.Width)
        ' froqanc is the wave's period in table entries, because the argument π·inx/(froqanc/2)
        ' completes one cycle every froqanc entries. For aniw = 400 it is 400 / (2 + 50) ≈ 7.7.
        froqanc = Settings1.Default.aniw / (2 + (Settings1.Default.aniw / 8))
        ' The table runs endr entries past the frame width because each tick adds loos, which
        ' rises by one per frame, to the column or row index.
        For inx = 0 To bm.Width - 1 + endr
            basxd(inx) = Math.Sin(Math.PI * (inx / (froqanc / 2))) * (Xos / 80)
            ' A scale of 1 means this effect only shifts slices and never stretches them.
            basxu(inx) = 1
        Next
        loos = 0
        ' cr is 1 while BuildFrames() runs and is set back to 0 here, so the first tick's increment lands
        ' on frame 1.
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer6.Enabled = True
    End Sub

    ''' <summary>
    ''' Draws two passes per frame through the same Graphics into bmout. Columns are first shifted
    ''' vertically by basxd(inx + loos), then the rows of that result are shifted horizontally by
    ''' basxd(iny + loos).
    ''' </summary>
    Private Sub Timer6_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer6.Tick
        If (cr < endr - 1) Then
            cr = cr + 1
            ProgressBar1.Value = cr
            Dim bm As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
            bm.Dispose()
            bm = rr(cr)
            bmout = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
            loos = loos + 1
            bm2 = New Bitmap(1, Settings1.Default.anih)
            bmout.Dispose()
            bmout = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
            Dim g As Graphics = Graphics.FromImage(bmout)
            Dim p As Color
            For inx = 0 To bm.Width - 1
                For iny = 0 To bm.Height - 1
                    p = bm.GetPixel(inx, iny)
                    If iny < bm2.Height Then
                        bm2.SetPixel(0, iny, p)
                    End If
                Next
                g.ResetTransform()
                g.ScaleTransform(1, basxu(inx))
                g.TranslateTransform(0.0, 0.0, Drawing2D.MatrixOrder.Append)
                g.DrawImage(bm2, inx, basxd(inx + loos))
            Next
            ' From here bm refers to bmout itself, so the row pass reads pixels of the
            ' column-shifted image and draws the shifted rows back onto that same bitmap.
            bm = bmout
            bm2.Dispose()
            ' The strip changes from a 1-pixel-wide column to a 1-pixel-high row for the second
            ' pass.
            bm2 = New Bitmap(Settings1.Default.aniw, 1)
            For iny = 0 To bm.Height - 1
                For inx = 0 To bm.Width - 1
                    p = bm.GetPixel(inx, iny)
                    If iny < (bm2.Width - 1) Then
                        bm2.SetPixel(inx, 0, p)
                    End If
                Next
                g.ResetTransform()
                g.ScaleTransform((basxu(iny)), 1)
                g.TranslateTransform(0.0, 0.0, Drawing2D.MatrixOrder.Append)
                g.DrawImage(bm2, basxd(iny + loos), iny)
            Next
            g.Dispose()
            bm2.Dispose()
            rro(cr) = bmout
        Else
            Timer6.Enabled = False
            ProgressBar1.Visible = False
            cr = 1
            Timer1.Enabled = True
            enab()
        End If
    End Sub


    ''' <summary>
    ''' Sets up a column wave with period aniw / 2 and amplitude height / 15; the shared tick
    ''' handler below renders it through Timer18.
    ''' </summary>
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        dise()
        ComboBox1.Text = "ثابت"
        sab = Settings1.Default.aniw
        ra = True
        cr = 1
        BuildFrames()
        Timer1.Enabled = False
        noef = False
        stretch = 0.015
        nm10 = 0.2
        nm19 = 10
        nm1 = 1
        Dim bm As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim Yos As Single = bm.Height
        froqanc = Settings1.Default.aniw / 2
        For inx = 0 To bm.Width - 1 + endr
            ' Example: for a 400 × 300 frame the period is 200 columns and the amplitude is 20
            ' pixels, so column offsets swing between −20 and +20.
            basxd(inx) = Math.Sin(Math.PI * (inx / (froqanc / 2))) * (Yos / 15)
            basxu(inx) = 1
        Next
        loos = 0
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer18.Enabled = True
    End Sub

    ' Button17 starts Timer18; nothing starts Timer7.
    Private Sub Timer7_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer7.Tick, Timer18.Tick
        ' Column-wave pass: each source column is copied into the 1-pixel-wide strip bm2 and
        ' redrawn at x = inx, shifted down by basxd(inx + loos).
        If (cr < endr - 1) Then
            cr = cr + 1
            ProgressBar1.Value = cr
            Dim bm As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
            bm2 = New Bitmap(1, Settings1.Default.anih)
            bm.Dispose()
            bm = rr(cr)
            bmout = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
            loos = loos + 1
            Dim g As Graphics = Graphics.FromImage(bmout)
            Dim p As Color
            For inx = 0 To bm.Width - 1
                For iny = 0 To bm.Height - 1
                    p = bm.GetPixel(inx, iny)
                    If iny < bm2.Height Then
                        bm2.SetPixel(0, iny, p)
                    End If
                Next
                g.ResetTransform()
                g.ScaleTransform(1, basxu(inx))
                g.TranslateTransform(0.0, 0.0, Drawing2D.MatrixOrder.Append)
                g.DrawImage(bm2, inx, basxd(inx + loos))
            Next
            g.Dispose()
            bm2.Dispose()
            rro(cr) = bmout
        Else
            ' Both timers are disabled because this handler serves both, so whichever one started
            ' it is stopped.
            Timer7.Enabled = False
            Timer18.Enabled = False
            ProgressBar1.Visible = False
            cr = 1
            Timer1.Enabled = True
            enab()
        End If
    End Sub

    ''' <summary>
    ''' Sets up one cosine cycle over the frame height, with a horizontal shift and stretch for each
    ''' row; Timer8 renders it.
    ''' </summary>
    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        dise()
        ComboBox1.Text = "بالا به پایین"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        BuildFrames()
        Timer1.Enabled = False
        noef = False
        stretch = 0.015
        nm10 = 0.2
        nm19 = 0
        nm1 = 1
        Dim bm As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim Yos As Single = bm.Height
        froqanc = nm1
        ' Entries run from 1 to height to match the 1-based row loop of the tick.
        For inx = 1 To bm.Height + nm19
            ' With froqanc = 1 and nm10 = 0.2 this is 10·cos(2π·inx/height). For height 300, row 1
            ' shifts about +10 pixels, row 150 about −10 and row 300 back to +10.
            basxd(inx) = Math.Cos(Math.PI * (inx / (Yos / froqanc / 2))) * 50 * nm10
            Dim rt As Single = Math.Cos(Math.PI * (inx / (Yos / froqanc / 2))) * 30 * nm10
            ' rt is 6·cos(…), so the scale stays between 0.91 and 1.09. Rows shifted left (cos =
            ' −1) are widened to 1.09, and rows shifted right are narrowed to 0.91.
            basxu(inx) = 1 - (stretch * rt)
        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer8.Enabled = True
    End Sub

    Private Sub Timer8_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer8.Tick
        If (cr < endr - 1) Then
            cr = cr + 1
            ProgressBar1.Value = cr
            Dim bm As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
            bm2 = New Bitmap(Settings1.Default.aniw, 1)
            bm.Dispose()
            bm = rr(cr)
            bmout = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
            ' loos wraps after 900, but the table lookups below use iny + nm19 and not loos, so
            ' every frame gets the same row displacement.
            If loos = 900 Then
                loos = 0
            Else
                loos = loos + 1
            End If
            Dim g As Graphics = Graphics.FromImage(bmout)
            Dim p As Color
            ' The loops run from 1 to height and 1 to width and subtract 1 for pixel coordinates,
            ' so the row counter iny can index the 1-based tables directly.
            For iny = 1 To bm.Height
                For inx = 1 To bm.Width
                    p = bm.GetPixel(inx - 1, iny - 1)
                    bm2.SetPixel(inx - 1, 0, p)
                Next
                g.ResetTransform()
                g.ScaleTransform((basxu(iny + nm19)), 1)
                g.TranslateTransform(0.0, 0.0, Drawing2D.MatrixOrder.Append)
                g.DrawImage(bm2, (basxd(iny + nm19)), iny)
            Next
            g.Dispose()
            bm2.Dispose()
            rro(cr) = bmout
        Else
            Timer8.Enabled = False
            ProgressBar1.Visible = False
            cr = 1
            Timer1.Enabled = True
            enab()
        End If
    End Sub
    ''' <summary>
    ''' Disables Panel1, Button1 and Button6 while a render runs; each tick handler's final branch
    ''' calls enab to turn them back on.
    ''' </summary>
    Sub dise()
        Panel1.Enabled = False
        Button1.Enabled = False
        Button6.Enabled = False
    End Sub
    Sub enab()
        Panel1.Enabled = True
        Button1.Enabled = True
        Button6.Enabled = True
    End Sub

    ''' <summary>
    ''' Uses the same cosine setup as Button18, but taken across the frame width and with an
    ''' amplitude tied to the height; it starts Timer2.
    ''' </summary>
    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        dise()
        ComboBox1.Text = "چپ به راست"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        BuildFrames()
        Timer1.Enabled = False
        noef = False
        stretch = 0.015
        nm10 = 0.2
        nm19 = 0
        nm1 = 1
        Dim bm As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim Xos As Single = bm.Width
        froqanc = nm1
        For inx = 1 To bm.Width + nm19

            ' For a 300-pixel-high frame the amplitude is 300 × 0.2 = 60, so offsets run
            ' 60·cos(2π·inx/width).
            basxd(inx) = Math.Cos(Math.PI * (inx / (Xos / froqanc / 2))) * (bm.Height) * nm10
            Dim rt As Single = Math.Cos(Math.PI * (inx / (Xos / froqanc / 2))) * (bm.Height) * nm10
            ' In that example rt reaches ±60, which gives scales from 1 − 0.9 = 0.1 up to 1.9.
            basxu(inx) = 1 - (stretch * rt)
        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer2.Enabled = True
    End Sub

    ''' <summary>
    ''' Builds 21 stacked copies of a one-cycle row cosine, blocks 0 to nm19, each with its own
    ''' amplitude factor. Timer9 steps through them so the wave swells and subsides.
    ''' </summary>
    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click

        dise()
        ComboBox1.Text = "ثابت"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        BuildFrames()
        Timer1.Enabled = False
        noef = False
        stretch = 0.015
        ' nm10 grows with frame width: aniw = 850 gives 0.05 + 0.5 = 0.55.
        nm10 = 0.05 + (Settings1.Default.aniw / 1700)
        nm19 = 20
        nm1 = 1
        Dim bm As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim Yos As Single = bm.Height
        froqanc = nm1
        ' Block iny occupies entries iny·height + 1 to iny·height + height, which matches the
        ' tick's iny + loos·height lookup. This first loop writes blocks 0 to 11 with factor iny.
        For iny = 0 To nm19 / 2 + 1
            For inx = 1 To bm.Height
                basxd(inx + (iny * (bm.Height))) = Math.Cos(Math.PI * (inx / (Yos / froqanc / 2))) * 15 * nm10 * iny
                Dim rt As Single = Math.Cos(Math.PI * (inx / (Yos / froqanc / 2))) * (2560 / Settings1.Default.aniw * nm10) * iny
                basxu(inx + (iny * (bm.Height))) = 1 - (stretch * rt)
            Next
        Next
        ' This loop starts at block 10, so blocks 10 and 11 are rewritten with factor 20 − iny.
        ' The final factors are 0, 1, …, 10 for blocks 0–10, then 9, 8, …, 0 for blocks 11–20: a
        ' triangle that peaks at block 10.
        For iny = nm19 / 2 To nm19
            For inx = 1 To bm.Height
                basxd(inx + (iny * (bm.Height))) = Math.Cos(Math.PI * (inx / (Yos / froqanc / 2))) * 15 * nm10 * (nm19 - iny)
                ' Example for aniw = 850 at peak block 10: the offset amplitude is 15 × 0.55 × 10
                ' ≈ 82 pixels. rt reaches (2560/850) × 0.55 × 10 ≈ 16.6, which gives scales of
                ' about 0.75 to 1.25.
                Dim rt As Single = Math.Cos(Math.PI * (inx / (Yos / froqanc / 2))) * (2560 / Settings1.Default.aniw * nm10) * (nm19 - iny)
                basxu(inx + (iny * (bm.Height))) = 1 - (stretch * rt)
            Next
        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer9.Enabled = True
    End Sub

    Private Sub Timer9_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer9.Tick
        If cr < endr - 1 Then
            cr = cr + 1
            ProgressBar1.Value = cr
            Dim bm As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
            bm2 = New Bitmap(Settings1.Default.aniw, 1)
            bm.Dispose()
            bm = rr(cr)
            bmout = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
            ' loos runs 1, 2, …, 20, then 0, so the animation cycles through all 21 blocks every
            ' 21 frames.
            If loos < nm19 Then
                loos = loos + 1
            Else
                loos = 0
            End If
            Dim g As Graphics = Graphics.FromImage(bmout)
            Dim p As Color
            For iny = 1 To bm.Height
                For inx = 1 To bm.Width
                    p = bm.GetPixel(inx - 1, iny - 1)
                    bm2.SetPixel(inx - 1, 0, p)
                Next
                g.ResetTransform()
                ' loos · height selects the block, and iny (1 to height) selects the row within
                ' it.
                g.ScaleTransform((basxu(iny + (loos * bm.Height))), 1)
                g.TranslateTransform(0.0, 0.0, Drawing2D.MatrixOrder.Append)
                g.DrawImage(bm2, (basxd(iny + (loos * bm.Height))), iny)
            Next
            g.Dispose()
            bm2.Dispose()
            rro(cr) = bmout
        Else
            Timer9.Enabled = False
            ProgressBar1.Visible = False
            cr = 1
            Timer1.Enabled = True
            enab()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same one-cycle cosine row offsets as Button18, but with every scale fixed at 1, so
    ''' rows only shift; Timer12 renders it.
    ''' </summary>
    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        dise()
        ComboBox1.Text = "بالا به پایین"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        BuildFrames()
        Timer1.Enabled = False
        noef = False
        stretch = 0.015
        nm10 = 0.2
        nm19 = 0
        nm1 = 1
        Dim bm As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim Yos As Single = bm.Height
        froqanc = nm1
        For inx = 1 To bm.Height + nm19
            basxd(inx) = Math.Cos(Math.PI * (inx / (Yos / froqanc / 2))) * 50 * nm10
            Dim rt As Single = Math.Cos(Math.PI * (inx / (Yos / froqanc / 2))) * 30 * nm10
            basxu(inx) = 1
        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer12.Enabled = True
    End Sub

    ''' <summary>
    ''' Performs the same per-row redraw as Timer8, reading basxd and basxu at iny + nm19 with nm19
    ''' = 0, so the distortion does not change between frames.
    ''' </summary>
    Private Sub Timer12_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer12.Tick
        If (cr < endr - 1) Then
            cr = cr + 1
            ProgressBar1.Value = cr
            Dim bm As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
            bm2 = New Bitmap(Settings1.Default.aniw, 1)
            bm.Dispose()
            bm = rr(cr)
            bmout = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
            If loos = 900 Then
                loos = 0
            Else
                loos = loos + 1
            End If
            Dim g As Graphics = Graphics.FromImage(bmout)
            Dim p As Color
            For iny = 1 To bm.Height
                For inx = 1 To bm.Width
                    p = bm.GetPixel(inx - 1, iny - 1)
                    bm2.SetPixel(inx - 1, 0, p)
                Next
                g.ResetTransform()
                g.ScaleTransform((basxu(iny + nm19)), 1)
                g.TranslateTransform(0.0, 0.0, Drawing2D.MatrixOrder.Append)
                g.DrawImage(bm2, (basxd(iny + nm19)), iny)
            Next
            g.Dispose()
            bm2.Dispose()
            rro(cr) = bmout
        Else
            Timer12.Enabled = False
            ProgressBar1.Visible = False
            cr = 1
            Timer1.Enabled = True
            enab()
        End If
    End Sub

    ''' <summary>
    ''' Sets up a triangular row-offset profile that Timer13 renders.
    ''' </summary>
    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        dise()
        ComboBox1.Text = "بالا به پایین"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        BuildFrames()
        Timer1.Enabled = False
        noef = False
        stretch = 0.015
        nm10 = 0.2
        nm19 = 0
        nm1 = 1
        Dim bm As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim Yos As Single = bm.Height
        froqanc = nm1
        ' Rows in the upper half shift right by inx / 2, rising linearly; for height 300, row 150
        ' shifts 75 pixels.
        For inx = 1 To bm.Height / 2
            basxd(inx) = inx / 2
            Dim rt As Single = Math.Cos(Math.PI * (inx / (Yos / froqanc / 2))) * 30 * nm10
            basxu(inx) = 1
        Next
        ' The lower half falls back linearly to 0 at the last row. Both loops write the midpoint
        ' row with the same value, height / 4.
        For inx = bm.Height / 2 To bm.Height
            basxd(inx) = (bm.Height - inx) / 2
            Dim rt As Single = Math.Cos(Math.PI * (inx / (Yos / froqanc / 2))) * 30 * nm10
            basxu(inx) = 1
        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer13.Enabled = True
    End Sub

    ''' <summary>
    ''' Performs the same per-row redraw as Timer8, applied to the triangle table.
    ''' </summary>
    Private Sub Timer13_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer13.Tick
        If (cr < endr - 1) Then
            cr = cr + 1
            ProgressBar1.Value = cr
            Dim bm As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
            bm2 = New Bitmap(Settings1.Default.aniw, 1)
            bm.Dispose()
            bm = rr(cr)
            bmout = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
            If loos = 900 Then
                loos = 0
            Else
                loos = loos + 1
            End If
            Dim g As Graphics = Graphics.FromImage(bmout)
            Dim p As Color
            For iny = 1 To bm.Height
                For inx = 1 To bm.Width
                    p = bm.GetPixel(inx - 1, iny - 1)
                    bm2.SetPixel(inx - 1, 0, p)
                Next
                g.ResetTransform()
                g.ScaleTransform((basxu(iny + nm19)), 1)
                g.TranslateTransform(0.0, 0.0, Drawing2D.MatrixOrder.Append)
                g.DrawImage(bm2, (basxd(iny + nm19)), iny)
            Next
            g.Dispose()
            bm2.Dispose()
            rro(cr) = bmout
        Else
            Timer13.Enabled = False
            ProgressBar1.Visible = False
            cr = 1
            Timer1.Enabled = True
            enab()
        End If
    End Sub

    ''' <summary>
    ''' Sets up a linear shear whose stretch grows toward the bottom, then starts Timer14.
    ''' </summary>
    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        dise()
        ComboBox1.Text = "بالا به پایین"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        BuildFrames()
        Timer1.Enabled = False
        noef = False
        stretch = 0.015
        nm10 = 0.2
        nm19 = 0
        nm1 = 1
        Dim bm As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim Yos As Single = bm.Height
        froqanc = nm1
        For inx = 1 To bm.Height
            ' Offsets fall linearly from height/2 − 1 at the top row to −height/2 at the bottom.
            basxd(inx) = (bm.Height / 2) - inx
            Dim rt As Single = Math.Cos(Math.PI * (inx / (Yos / froqanc / 2))) * 30 * nm10
            ' The scale rises from about 0.5 at the top to 1.5 at the bottom. The scale also
            ' multiplies the destination x, so for height 300, row 1 lands at 149 × 0.503 ≈ 75 and
            ' row 300 at −150 × 1.5 = −225.
            basxu(inx) = 1 - (((bm.Height / 2) - inx) / bm.Height)
        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer14.Enabled = True
    End Sub

End Class
