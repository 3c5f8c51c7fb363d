' Builds distortion animations in two steps. Each button handler fills the shared offset table
' basxd and scale table basxu, sets cr to 0 and starts a timer; a tick handler then renders one
' frame per tick. A tick takes source frame rr(cr) and splits it into one-pixel strips: rows in
' Timer14, columns in Timer15 and Timer17. It draws each strip into a new bitmap through a
' ScaleTransform using a basxu entry, at a position taken from basxd, and stores the result in
' rro(cr). Two-dimensional tables hold rows of aniw entries, so index inx + loos × width picks
' column inx of the row chosen by loos. When cr reaches endr - 1, the tick handler stops its own
' timer, hides the progress bar, resets cr to 1, re-enables Timer1 and calls enab().
Partial Public Class Form18
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Renders one frame per tick, row by row. Each source row is copied into the aniw×1 strip bm2
    ''' and drawn with horizontal scale basxu(iny + nm19) at x offset basxd(iny + nm19), so nm19
    ''' shifts which table entries the rows use. The transform also scales the draw position, so the
    ''' strip lands at x = basxd × basxu.
    ''' </summary>
    Private Sub Timer14_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer14.Tick

        If cr < endr - 1 Then
            cr += 1
            ProgressBar1.Value = cr
            Dim bm1 As Bitmap
            Dim g As Graphics
            Dim c1 As Color
            bm1 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
            bm2 = New Bitmap(Settings1.Default.aniw, 1)
            bm1.Dispose()
            bm1 = rr(cr)
            bmout = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)


            ' loos counts 0 through 900 and then wraps to 0; the row loop below does not read it.
            If loos = 900 Then loos = 0 Else loos += 1
            g = Graphics.FromImage(bmout)

            For iny = 1 To bm1.Height
                For inx = 1 To bm1.Width
                    c1 = bm1.GetPixel(inx - 1, iny - 1)
                    bm2.SetPixel(inx - 1, 0, c1)
                Next

                ' Clears the previous row's transform; without this, each row's scale would
                ' multiply onto the scales of all earlier rows.
                g.ResetTransform()

                g.ScaleTransform(basxu(iny + nm19), 1)
                g.TranslateTransform(0, 0, Drawing2D.MatrixOrder.Append)

                g.DrawImage(bm2, basxd(iny + nm19), iny)
            Next
            g.Dispose()
            ' The strip bitmap is released every tick because a new one is created at the start of
            ' the next tick, and the output frame goes to the same index as its source.
            bm2.Dispose()
            rro(cr) = bmout
        Else
            Timer14.Enabled = False
            ProgressBar1.Visible = False
            cr = 1
            Timer1.Enabled = True
            enab()
        End If


    End Sub

    ''' <summary>
    ''' Sets up a two-dimensional wave for Timer15 with rows 0 to nm19 + 1 of aniw entries. Row iny
    ''' holds a cosine across the width whose amplitude grows with iny up to row 20 and falls back
    ''' to zero at row 40, so stepping loos through the rows makes the wave swell and fade.
    ''' </summary>
    Private Sub Button24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button24.Click
        dise()
        ComboBox1.Text = "ثابت"
        sab = 40
        ra = True
        cr = 1
        BuildFrames()
        Timer1.Enabled = False
        noef = False


        stretch = 0.015
        ' nm10 grows with frame height: anih 210 gives 0.02 + 0.1 = 0.12, so row 20 has an offset
        ' amplitude of 15 × 0.12 × 20 = 36 pixels.
        nm10 = 0.02 + Settings1.Default.anih / 2100
        nm19 = 40
        ' nm1 = 64 / aniw makes w / froqanc equal aniw, so the cosine covers one full period
        ' across the width; with aniw 128, column 32 gives cos(π/2) = 0 and column 64 gives cos(π)
        ' = -1.
        nm1 = 64 / Settings1.Default.aniw
        ' This local bm2 shadows the field of the same name used by the tick handlers and only
        ' supplies Width and Height here.
        Dim bm2 As Bitmap

        bm2 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim w As Single
        Dim scale As Single
        w = 64
        Dim scalex As Single
        froqanc = nm1
        For iny = 0 To nm19 / 2 + 1
            For inx = 1 To bm2.Width
                basxd(inx + iny * bm2.Width) = Math.Cos(Math.PI * ((inx) / ((w / froqanc) / 2))) * 15 * nm10 * iny
                ' scalex uses the same cosine with amplitude 5120/aniw × nm10 × iny, and basxu = 1
                ' - stretch × scalex shrinks strips where the offset is positive and stretches
                ' them where it is negative.
                scalex = Math.Cos(Math.PI * ((inx) / ((w / froqanc) / 2))) * (5120 / Settings1.Default.aniw * nm10) * iny
                basxu(inx + iny * bm2.Width) = 1 - (stretch * scalex)
            Next
        Next
        ' The second loop starts at row 20 (nm19 / 2 is floating division) and mirrors the
        ' envelope with nm19 - iny. It rewrites rows 20 and 21 from the first loop: row 20 with
        ' the same values, row 21 with amplitude 19 instead of 21.
        For iny = nm19 / 2 To nm19 + 1
            For inx = 1 To bm2.Width
                basxd(inx + iny * bm2.Width) = (Math.Cos(Math.PI * ((inx) / ((w / froqanc) / 2)))) * 15 * nm10 * (nm19 - iny)
                scale = (Math.Cos(Math.PI * ((inx) / ((w / froqanc) / 2)))) * (5120 / Settings1.Default.aniw * nm10) * (nm19 - iny)
                basxu(inx + iny * bm2.Width) = 1 - (stretch * scale)
            Next
        Next
        loos = 0
        ' cr is set to 0 only after BuildFrames() has run with cr = 1, so the first tick moves to frame
        ' 1.
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr

        Timer15.Enabled = True
    End Sub

    ''' <summary>
    ''' Renders one frame per tick, column by column. Each source column goes into the 1×anih strip
    ''' bm2 and is drawn at x = inx, with vertical scale and offset taken from row loos of the
    ''' tables; with width 64, loos 3 and inx 5, the entry read is 197.
    ''' </summary>
    Private Sub Timer15_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer15.Tick
        If cr < endr - 1 Then
            cr += 1
            ProgressBar1.Value = cr
            Dim bm1 As Bitmap
            Dim g As Graphics
            Dim c1 As Color
            bm1 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
            bm2 = New Bitmap(1, Settings1.Default.anih)

            bm1.Dispose()
            bm1 = rr(cr)
            bmout = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)

            ' loos advances by the step typed in ComboBox2, which is converted implicitly from
            ' text, so non-numeric text throws. It wraps to row 0 once the next step would reach
            ' endr; with endr 50 and step 4, loos runs 4, 8, …, 48, then 0.
            If loos + ComboBox2.Text < endr Then
                If loos + ComboBox2.Text < endr Then loos = loos + ComboBox2.Text
            Else
                loos = 0
            End If

            g = Graphics.FromImage(bmout)

            For inx = 1 To bm1.Width
                For iny = 1 To bm1.Height
                    c1 = bm1.GetPixel(inx - 1, iny - 1)
                    bm2.SetPixel(0, iny - 1, c1)
                Next
                g.ResetTransform()

                ' A factor of zero or below becomes 0.001, so the strip collapses to almost
                ' nothing instead of being drawn mirrored about the top edge.
                If basxu(inx + (loos * bm1.Width)) > 0 Then
                    g.ScaleTransform(1, basxu(inx + (loos * bm1.Width)))
                Else
                    g.ScaleTransform(1, 0.001)
                End If
                g.TranslateTransform(0, 0, Drawing2D.MatrixOrder.Append)

                ' The y offset passes through the same vertical scale as the strip, so the strip's
                ' actual position is basxd × basxu.
                g.DrawImage(bm2, inx, basxd(inx + (loos * bm1.Width)))
            Next
            g.Dispose()
            bm2.Dispose()
            rro(cr) = bmout
        Else
            Timer15.Enabled = False
            ProgressBar1.Visible = False
            cr = 1
            Timer1.Enabled = True
            enab()
        End If
    End Sub

    ''' <summary>
    ''' Fills one-dimensional tables indexed by row, 1 to anih, then starts Timer13. basxd falls
    ''' from -1/2 to -anih/4 at the middle row and climbs back to 0 at the last row, so anih 64
    ''' gives -16 at row 32; basxu stays 1.
    ''' </summary>
    Private Sub Button25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button25.Click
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
        Dim bm2 As Bitmap

        bm2 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim w As Single
        Dim scale As Single
        w = bm2.Height
        Dim scalex As Single
        froqanc = nm1
        For inx = 1 To bm2.Height / 2
            basxd(inx) = -inx / 2
            scalex = Math.Cos(Math.PI * ((inx) / ((w / froqanc) / 2))) * 30 * nm10
            basxu(inx) = 1
        Next
        For inx = bm2.Height / 2 To bm2.Height
            basxd(inx) = -(bm2.Height - inx) / 2

            scale = Math.Cos(Math.PI * ((inx) / ((w / froqanc) / 2))) * 30 * nm10
            basxu(inx) = 1
        Next

        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr

        Timer13.Enabled = True
    End Sub

    ''' <summary>
    ''' Builds endr + 2 rows for Timer17, where row iny holds one dip centred on column iny. Columns
    ''' with |inx - iny| &lt; 9 get -10·cos(10°·(inx - iny)), from -10 at the centre to about -1.7
    ''' eight columns away; all other columns get 0. basxu stays 1, so only the offset moves.
    ''' </summary>
    Private Sub Button26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button26.Click
        dise()
        ComboBox1.Text = "ثابت"
        sab = Settings1.Default.aniw
        ra = True
        cr = 1
        BuildFrames()
        Timer1.Enabled = False
        noef = False


        nm10 = 0.2
        nm1 = 0.1
        Dim bm2 As Bitmap

        bm2 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)

        Dim w As Single
        w = bm2.Width + 18
        ' nm19 = endr gives a table row for every value loos can take below endr.
        nm19 = endr

        froqanc = nm1
        stretch = 2.56 / (bm2.Height)
        For iny = 0 To nm19 + 1
            For inx = 1 To bm2.Width

                If ((inx - iny)) < 9 And ((inx - iny)) > -9 Then
                    basxd(inx + (iny * bm2.Width)) = -Math.Cos(Math.PI * (((inx - iny) * 10) / 180)) * 10
                Else
                    basxd(inx + (iny * bm2.Width)) = 0
                End If

                basxu(inx + (iny * bm2.Width)) = 1

            Next

        Next
        loos = 0
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr

        Timer17.Enabled = True
    End Sub

    ''' <summary>
    ''' Same moving dip as Button26, but basxu = 1 - basxd × stretch, with stretch = 2.56 / anih,
    ''' also enlarges the columns under the dip; with anih 64, the centre column scales by 1 + 10 ×
    ''' 0.04 = 1.4.
    ''' </summary>
    Private Sub Button27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button27.Click
        dise()
        ComboBox1.Text = "ثابت"
        sab = Settings1.Default.aniw
        ra = True
        cr = 1
        BuildFrames()
        Timer1.Enabled = False
        noef = False


        nm10 = 0.2
        nm1 = 0.1
        Dim bm2 As Bitmap

        bm2 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)

        Dim w As Single
        w = bm2.Width + 18
        nm19 = endr

        froqanc = nm1
        stretch = 2.56 / (bm2.Height)
        For iny = 0 To nm19 + 1
            For inx = 1 To bm2.Width

                If ((inx - iny)) < 9 And ((inx - iny)) > -9 Then
                    basxd(inx + (iny * bm2.Width)) = -Math.Cos(Math.PI * (((inx - iny) * 10) / 180)) * 10
                Else
                    basxd(inx + (iny * bm2.Width)) = 0
                End If

                basxu(inx + (iny * bm2.Width)) = 1 - (basxd(inx + (iny * bm2.Width)) * stretch)

            Next

        Next
        loos = 0
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr

        Timer17.Enabled = True
    End Sub

    ''' <summary>
    ''' Fills one-dimensional per-column tables for Timer2. basxd rises by nm10 per column from
    ''' -anih/4 up to the middle and falls back symmetrically, a triangle peaking at the centre
    ''' column; basxu stays 1.
    ''' </summary>
    Private Sub Button28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button28.Click
        dise()
        ComboBox1.Text = "چپ به راست"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        BuildFrames()
        Timer1.Enabled = False
        noef = False


        stretch = 0
        ' nm10 fits the slope to the frame: aniw 64 and anih 64 give 20/64 × 64/132 × 8 ≈ 1.21 per
        ' column, so the peak at column 32 is about -16 + 38.8 = 22.8.
        nm10 = 20 / (Settings1.Default.aniw) * (Settings1.Default.anih / (100 + (Settings1.Default.anih / 2))) * 8
        nm19 = 0
        nm1 = 0
        Dim bm2 As Bitmap
        Dim rise, fall As Single

        bm2 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)

        For inx = 1 To bm2.Width / 2
            basxd(inx) = ((-Settings1.Default.anih) / 4) + (inx * nm10)
            rise = inx * nm10

            basxu(inx) = 1
        Next
        For inx = bm2.Width / 2 To (bm2.Width) + 1
            basxd(inx) = ((-Settings1.Default.anih) / 4) + ((bm2.Width - inx) * nm10)
            fall = 1 + (bm2.Width - inx) * nm10
            basxu(inx) = 1
        Next
        cr = 0

        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr

        Timer2.Enabled = True
    End Sub

    ''' <summary>
    ''' The first loop writes basxd(midd - inx), so offsets fall from column 0 towards the middle.
    ''' The second loop restarts at the middle and falls again to the right edge, giving two
    ''' descending ramps. With aniw = anih = 64 (nm10 0.25, midd 32), column 0 is -8, column 31 is
    ''' -15.75, column 32 jumps back to -8 and column 64 is -16.
    ''' </summary>
    Private Sub Button29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button29.Click
        dise()
        ComboBox1.Text = "چپ به راست"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        BuildFrames()
        Timer1.Enabled = False
        noef = False

        ' stretch is 0.1 for frames up to 32 pixels high and 0.08 above that.
        If Settings1.Default.anih <= 32 Then
            stretch = 0.1
        Else
            stretch = 0.08
        End If

        nm10 = Settings1.Default.anih / 256
        nm19 = 0
        nm1 = 0
        Dim bm2 As Bitmap
        Dim basx As Single
        Dim midd As Int16
        Dim rise, fall As Single

        bm2 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        basx = bm2.Width / 4.5
        ' midd is an Int16, so an odd width is rounded on assignment: 65 / 2 = 32.5 becomes 32
        ' under banker's rounding.
        midd = bm2.Width / 2
        froqanc = 1
        For inx = 0 To midd

            basxd(midd - inx) = ((-Settings1.Default.anih) / 4) + (inx * nm10)
            rise = inx * nm10
            basxu(inx) = 1
        Next
        For inx = midd To (bm2.Width) + 1
            basxd(inx) = ((-Settings1.Default.anih) / 4) + ((bm2.Width - inx) * nm10)
            fall = 1 + (bm2.Width - inx) * nm10
            basxu(inx) = 1
        Next
        cr = 0

        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr

        Timer2.Enabled = True
    End Sub

    ''' <summary>
    ''' Same first ramp as Button29, but the second loop rises with inx - midd. This gives a V whose
    ''' lowest offset, -anih/4, is at the middle column and whose ends sit at -anih/4 + midd × nm10.
    ''' nm19 and froqanc come from NumericUpDown19 and NumericUpDown1.
    ''' </summary>
    Private Sub Button30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button30.Click
        dise()
        ComboBox1.Text = "چپ به راست"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        BuildFrames()
        Timer1.Enabled = False
        noef = False

        If Settings1.Default.anih <= 32 Then
            stretch = 0.1
        Else
            stretch = 0.08
        End If

        nm10 = Settings1.Default.anih / 256
        nm19 = NumericUpDown19.Value
        nm1 = NumericUpDown1.Value
        Dim bm2 As Bitmap
        Dim basx As Single
        Dim midd As Int16
        Dim rise, fall As Single

        bm2 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        basx = bm2.Width / 4.5
        froqanc = NumericUpDown1.Value
        midd = bm2.Width / 2
        For inx = 0 To midd

            basxd(midd - inx) = ((-Settings1.Default.anih) / 4) + (inx * nm10)
            rise = inx * nm10
            basxu(inx) = 1
        Next
        For inx = midd To (bm2.Width) + 1
            basxd(inx) = ((-Settings1.Default.anih) / 4) + ((inx - midd) * nm10)
            fall = 1 + (bm2.Width - inx) * nm10
            basxu(inx) = 1
        Next
        cr = 0

        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr

        Timer2.Enabled = True
    End Sub

    ''' <summary>
    ''' Falls from column 0 to the middle like Button29, with nm10 raised by 0.01 per column.
    ''' </summary>
    Private Sub Button31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button31.Click
        dise()
        ComboBox1.Text = "چپ به راست"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        BuildFrames()
        Timer1.Enabled = False
        noef = False

        If Settings1.Default.anih <= 32 Then
            stretch = 0.1
        Else
            stretch = 0.08
        End If

        nm10 = Settings1.Default.anih / 256 + 0.01
        nm19 = 0
        nm1 = 0
        Dim bm2 As Bitmap
        Dim basx As Single
        Dim midd As Int16
        Dim rise As Single

        bm2 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        basx = bm2.Width / 4.5
        midd = bm2.Width / 2
        froqanc = NumericUpDown1.Value
        For inx = 0 To midd

            basxd(midd - inx) = ((-Settings1.Default.anih) / 4) + (inx * nm10)
            rise = inx * nm10
            basxu(inx) = 1

        Next
        For inx = midd To (bm2.Width) + 1
            ' Every column from the middle onward gets the offset of column 0, so the shape jumps
            ' back up at the middle and stays flat to the right edge.
            basxd(inx) = ((-Settings1.Default.anih) / 4) + (midd * nm10)
            basxu(inx) = 1
        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr

        Timer2.Enabled = True
    End Sub

    ''' <summary>
    ''' Works like Timer15 but ends the run as soon as loos would wrap; GoTo Finish skips rendering
    ''' that tick. Progress shows cr × step, taken before cr is incremented, so the bar follows loos
    ''' rather than the frame count.
    ''' </summary>
    Private Sub Timer17_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer17.Tick

        If cr < endr - 1 Then
            ProgressBar1.Value = cr * ComboBox2.Text
            cr += 1
            Dim bm1 As Bitmap
            Dim g As Graphics
            Dim c1 As Color
            bm1 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
            bm2 = New Bitmap(1, Settings1.Default.anih)

            bm1.Dispose()
            bm1 = rr(cr)
            bmout = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)

            If loos + ComboBox2.Text < endr Then
                If loos + ComboBox2.Text < endr Then loos = loos + ComboBox2.Text
            Else
                loos = 0
                GoTo Finish
            End If

            g = Graphics.FromImage(bmout)

            For inx = 1 To bm1.Width
                For iny = 1 To bm1.Height
                    c1 = bm1.GetPixel(inx - 1, iny - 1)
                    bm2.SetPixel(0, iny - 1, c1)
                Next
                g.ResetTransform()

                If basxu(inx + (loos * bm1.Width)) > 0 Then
                    g.ScaleTransform(1, basxu(inx + (loos * bm1.Width)))
                Else
                    g.ScaleTransform(1, 0.001)
                End If
                g.TranslateTransform(0, 0, Drawing2D.MatrixOrder.Append)

                g.DrawImage(bm2, inx, basxd(inx + (loos * bm1.Width)))
            Next
            g.Dispose()
            bm2.Dispose()
            rro(cr) = bmout
        Else
Finish:

            ' endr is divided by the ComboBox2 step to shrink it to about the number of frames
            ' made. With endr 100 and step 4, frames 1 to 24 are rendered and endr becomes 25.
            endr = endr / ComboBox2.Text
            Timer17.Enabled = False
            ProgressBar1.Visible = False
            cr = 1
            Timer1.Enabled = True
            enab()
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        ComboBox1.Text = "ثابت"
        Timer4.Enabled = True
    End Sub

    ''' <summary>
    ''' Mirror of Button26: the column index is written as width - inx, so the dip for row iny sits
    ''' at column width - iny and travels right to left as loos grows.
    ''' </summary>
    Private Sub Button45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button45.Click
        dise()
        ComboBox1.Text = "ثابت"
        sab = Settings1.Default.aniw
        ra = True
        cr = 1
        BuildFrames()
        Timer1.Enabled = False
        noef = False


        nm10 = 0.2
        nm1 = 0.1
        Dim bm2 As Bitmap

        bm2 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)

        Dim w As Single
        w = bm2.Width + 18
        nm19 = endr

        froqanc = nm1
        stretch = 2.56 / (bm2.Height)
        For iny = 0 To nm19 + 1
            For inx = 1 To bm2.Width

                If ((inx - iny)) < 9 And ((inx - iny)) > -9 Then
                    basxd(bm2.Width - inx + (iny * bm2.Width)) = -Math.Cos(Math.PI * (((inx - iny) * 10) / 180)) * 10
                Else
                    basxd(bm2.Width - inx + (iny * bm2.Width)) = 0
                End If

                basxu(bm2.Width - inx + (iny * bm2.Width)) = 1

            Next

        Next
        loos = 0
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr

        Timer17.Enabled = True
    End Sub

    ''' <summary>
    ''' Mirror of Button27: the dip travels right to left, and basxu = 1 - basxd × stretch enlarges
    ''' the columns under it.
    ''' </summary>
    Private Sub Button44_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button44.Click
        dise()
        ComboBox1.Text = "ثابت"
        sab = Settings1.Default.aniw
        ra = True
        cr = 1
        BuildFrames()
        Timer1.Enabled = False
        noef = False


        nm10 = 0.2
        nm1 = 0.1
        Dim bm2 As Bitmap

        bm2 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)

        Dim w As Single
        w = bm2.Width + 18
        nm19 = endr

        froqanc = nm1
        stretch = 2.56 / (bm2.Height)
        For iny = 0 To nm19 + 1
            For inx = 1 To bm2.Width

                If ((inx - iny)) < 9 And ((inx - iny)) > -9 Then
                    basxd(bm2.Width - inx + (iny * bm2.Width)) = -Math.Cos(Math.PI * (((inx - iny) * 10) / 180)) * 10
                Else
                    basxd(bm2.Width - inx + (iny * bm2.Width)) = 0
                End If

                basxu(bm2.Width - inx + (iny * bm2.Width)) = 1 - (basxd(bm2.Width - inx + (iny * bm2.Width)) * stretch)

            Next

        Next
        loos = 0
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr


        Timer17.Enabled = True
    End Sub

    ''' <summary>
    ''' Fills one-dimensional per-column tables with one full cosine period across the width, since
    ''' nm1 = 1 makes w / froqanc equal aniw. Offsets swing by ±anih × 0.2 and basxu = 1 - 0.015 ×
    ''' offset; with anih 64, column aniw gets offset 12.8 and scale 0.808, and the middle column
    ''' gets -12.8 and 1.192.
    ''' </summary>
    Private Sub Button32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button32.Click
        dise()
        ComboBox1.Text = "راست به چپ"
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
        Dim bm2 As Bitmap

        bm2 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim w As Single
        w = bm2.Width
        Dim scalex As Single
        froqanc = nm1
        ' nm19 is 0 here, so the loop covers exactly the width.
        For inx = 1 To bm2.Width + nm19
            basxd(inx) = System.Math.Cos(Math.PI * (inx / ((w / froqanc) / 2))) * bm2.Height * nm10
            scalex = System.Math.Cos(Math.PI * (inx / ((w / froqanc) / 2))) * bm2.Height * nm10
            basxu(inx) = 1 - (stretch * scalex)
        Next

        cr = 0

        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr


        Timer2.Enabled = True
    End Sub
End Class
