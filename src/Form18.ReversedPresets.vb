' Sets up a family of animation presets on Form18. Each handler builds two tables indexed by
' position, basxd and basxu, and then starts a timer to play the result. Every handler runs the
' same steps in the same order: dise, a direction label in ComboBox1, sab taken from
' NumericUpDown4, cr = 1, BuildFrames, Timer1 stopped, the tables filled, cr = 0, ProgressBar1
' reset to endr, and one timer enabled. The right-to-left and left-to-right presets index the
' tables by column from the board width and start Timer2. The bottom-to-top presets index them by
' row from the board height and start Timer14, Timer13, Timer12 or Timer8. The board size comes
' from Settings1.Default.aniw and anih.
Partial Public Class Form18
    Inherits System.Windows.Forms.Form

    Private Sub Button33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button33.Click
        ' dise runs before anything else. The label means "right to left", and sab is
        ' NumericUpDown4 scaled by 20, so a value of 3 gives 60.
        Call dise()
        ComboBox1.Text = "راست به چپ"
        sab = NumericUpDown4.Value * 20
        ra = True
        ' cr is 1 when BuildFrames is called and is reset to 0 only after the tables are filled.
        cr = 1
        Call BuildFrames()
        ' Timer1 is stopped before the tables are rewritten, so it does not keep running while
        ' they change.
        Timer1.Enabled = False
        noef = False
        stretch = 0.015
        nm10 = 0.2
        nm19 = 0
        nm1 = 1
        ' The bitmap only supplies the board width and height from the settings, and it is
        ' disposed after the loop.
        Dim newpic As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim len As Single = newpic.Width
        froqanc = nm1
        For inx = 1 To newpic.Width + nm19
            ' With len = width and froqanc = 1, the divisor is width/2, so the argument is
            ' 2π·inx/width and the table holds one full cosine cycle. On a board 128 wide,
            ' basxd(128) = 6 and basxd(64) = -6.
            basxd(inx) = Math.Cos((Math.PI) * (inx / (len / froqanc / 2))) * 30 * nm10
            Dim c As Single = Math.Cos((Math.PI) * (inx / (len / froqanc / 2))) * 30
            ' This evaluates to 1 - 0.45·cos, which runs from 0.55 where the cosine is 1 to 1.45
            ' where it is -1.
            basxu(inx) = (1) - ((stretch) * c)
        Next
        newpic.Dispose()
        cr = 0
        ' The bar restarts at 1 with endr as its maximum. Timer2 is enabled only after both tables
        ' are full and cr is back to 0.
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer2.Enabled = True
    End Sub

    Private Sub Button34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button34.Click
        Call dise()
        ComboBox1.Text = "راست به چپ"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        Call BuildFrames()
        Timer1.Enabled = False
        noef = False
        stretch = 0.005
        ' The height cancels out here: 0.1·(anih/20)/(anih/32) = 0.16 for any nonzero anih, so the
        ' cosine amplitude is always 4.8.
        nm10 = 0.1 * (Settings1.Default.anih / 20) / (Settings1.Default.anih / 32)
        nm19 = 0
        nm1 = 1
        Dim newpic As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        ' Dividing the width by 4.5 fits 4.5 cosine cycles across the board. On a board 128 wide
        ' the divisor is about 14.2, so one period is about 28.4 columns.
        Dim len As Single = newpic.Width / (4.5)
        froqanc = nm1
        For inx = 1 To newpic.Width + nm19
            basxd(inx) = Math.Cos((Math.PI) * (inx / (len / froqanc / 2))) * 30 * nm10
            Dim c As Single = Math.Cos((Math.PI) * (inx / (len / froqanc / 2))) * 30
            ' basxu is held at 1 here, so only basxd carries the wave.
            basxu(inx) = (1)
        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer2.Enabled = True
    End Sub


    Private Sub Button35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button35.Click
        Call dise()
        ComboBox1.Text = "راست به چپ"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        Call BuildFrames()
        Timer1.Enabled = False
        noef = False
        stretch = 0.022
        nm10 = 0.2
        nm19 = 0
        ' froqanc = 0.1 makes the divisor width/4.5/0.1/2, about 1.11·width. At the last column
        ' the argument reaches only 0.9π, so the table covers less than half a cycle.
        nm1 = 0.1
        Dim newpic As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim len As Single = newpic.Width / (4.5)
        froqanc = nm1
        For inx = 1 To newpic.Width + nm19
            basxd(inx) = Math.Cos((Math.PI) * (inx / (len / froqanc / 2))) * 30 * nm10
            Dim c As Single = Math.Cos((Math.PI) * (inx / (len / froqanc / 2))) * 30
            ' With stretch 0.022 this is 1 - 0.66·cos. basxu runs from about 0.34 at column 1 to
            ' about 1.63 at the last column, where basxd is about -5.7.
            basxu(inx) = (1) - ((stretch) * c)
        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer2.Enabled = True
    End Sub

    Private Sub Button36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button36.Click
        Call dise()
        ComboBox1.Text = "راست به چپ"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        Call BuildFrames()
        Timer1.Enabled = False
        noef = False
        stretch = 0.022
        nm10 = 0.2
        ' nm19 works out to 1.3125·aniw, which is 168 for a board 128 wide. The loop then runs to
        ' index 296, where the argument is about 2.08π, a little past one full cycle. Both tables
        ' need at least width+nm19+1 entries.
        nm19 = 336 / (256 / Settings1.Default.aniw)
        nm1 = 0.1
        Dim newpic As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim len As Single = newpic.Width / (4.5)
        froqanc = nm1
        For inx = 1 To newpic.Width + nm19
            basxd(inx) = Math.Cos((Math.PI) * (inx / (len / froqanc / 2))) * 30 * nm10
            Dim c As Single = Math.Cos((Math.PI) * (inx / (len / froqanc / 2))) * 30
            basxu(inx) = (1) - ((stretch) * c)
        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer2.Enabled = True
    End Sub

    Private Sub Button37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button37.Click
        Call dise()
        ComboBox1.Text = "راست به چپ"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        Call BuildFrames()
        Timer1.Enabled = False
        noef = False
        stretch = 0.015
        nm10 = 0.2
        nm19 = 0
        nm1 = 1
        Dim newpic As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim len As Single = newpic.Height
        ' froqanc comes from NumericUpDown1 here, and the ramp below uses no cosine.
        froqanc = NumericUpDown1.Value
        For inx = 1 To newpic.Width
            ' This is a straight ramp. On a 128×32 board basxd(inx) = inx/8, which reaches 16 at
            ' column 128. basxu falls from about 0.998 to 0.76.
            basxd(inx) = len / newpic.Width * inx / 2
            Dim c As Single = len / newpic.Width * inx / 2
            basxu(inx) = (1) - ((stretch) * c)
        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer2.Enabled = True
    End Sub

    Private Sub Button40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button40.Click
        Call dise()
        ComboBox1.Text = "راست به چپ"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        Call BuildFrames()
        Timer1.Enabled = False
        noef = False
        ' Boards of 32 rows or fewer get stretch = 0.1, and taller boards get 0.08.
        If Settings1.Default.anih <= 32 Then
            stretch = 0.1
        Else
            stretch = 0.08
        End If
        nm10 = Settings1.Default.anih / 256 + 0.01
        nm19 = 0
        nm1 = 0
        Dim newpic As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim len As Single = newpic.Width / (4.5)
        ' midd is width/2 converted to Int16, which rounds half to even. Width 127 gives 64 and
        ' width 125 gives 62.
        Dim midd As Int16 = newpic.Width / 2
        froqanc = NumericUpDown1.Value
        For inx = 0 To midd
            ' This fills from midd down to 0. Column midd gets -anih/4 and column 0 gets -anih/4 +
            ' midd·nm10. For 128×32, nm10 is 0.135, so column 0 gets 0.64.
            basxd(midd - inx) = (-Settings1.Default.anih / 4) + (inx * nm10)
            Dim c As Single = inx * nm10
            ' basxu is written at inx rather than midd - inx, but every entry is 1, so the order
            ' makes no difference.
            basxu(inx) = (1)
        Next
        ' This loop runs after the first one and rewrites column midd. It also writes index width+1,
        ' so the arrays need width+2 entries.
        For inx = midd To newpic.Width + 1
            ' For 128×32, the left half falls from 0.64 at column 0 to about -7.9 at column
            ' midd-1. Column midd and every column after it are flat at 0.64, the same value as
            ' column 0.
            basxd(inx) = (-Settings1.Default.anih / 4) + (midd * nm10)
            basxu(inx) = (1)
        Next
        newpic.Dispose()
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer2.Enabled = True
    End Sub


    Private Sub Button43_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button43.Click
        Call dise()
        ComboBox1.Text = "راست به چپ"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        Call BuildFrames()
        Timer1.Enabled = False
        noef = False
        stretch = 0
        ' For a 128×32 board nm10 is about 0.345, so the peak at column midd is about 14.1 and the
        ' ends start near -8.
        nm10 = 20 / Settings1.Default.aniw * (Settings1.Default.anih / (100 + Settings1.Default.anih / 2)) * 8
        nm19 = 0
        nm1 = 0
        Dim newpic As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim len As Single = newpic.Width / (4.5)
        Dim midd As Int16 = newpic.Width / 2
        froqanc = NumericUpDown1.Value
        For inx = 1 To midd
            basxd(inx) = (-Settings1.Default.anih / 4) + (inx * nm10)
            Dim c As Single = inx * nm10
            basxu(inx) = (1)
        Next
        ' For an odd width such as 127, midd rounds to 64. The first loop gives column 64 the
        ' value -anih/4 + 64·nm10 and this loop gives it -anih/4 + 63·nm10. The later write wins.
        For inx = midd To newpic.Width + 1
            ' At inx = width+1 the factor (width - inx) is -1, which gives -anih/4 - nm10. For an
            ' even width both loops give column midd the same value. Column 0 is never written by
            ' this button.
            basxd(inx) = ((-Settings1.Default.anih / 4) + ((newpic.Width - inx) * nm10))
            Dim c As Single = 1 + (newpic.Width - inx) * nm10
            basxu(inx) = (1)
        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer2.Enabled = True
    End Sub

    Private Sub Button41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button41.Click
        Call dise()
        ComboBox1.Text = "راست به چپ"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        Call BuildFrames()
        Timer1.Enabled = False
        noef = False
        If Settings1.Default.anih <= 32 Then
            stretch = 0.1
        Else
            stretch = 0.08
        End If
        ' For a board 32 rows tall nm10 is 0.125, so the first loop puts exactly 0 at column 0 and
        ' -8 at column midd.
        nm10 = Settings1.Default.anih / 256
        nm19 = NumericUpDown19.Value
        nm1 = NumericUpDown1.Value
        Dim newpic As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim len As Single = newpic.Width / (4.5)
        froqanc = NumericUpDown1.Value
        Dim midd As Int16 = newpic.Width / 2
        For inx = 0 To midd
            basxd(midd - inx) = (-Settings1.Default.anih / 4) + (inx * nm10)
            Dim c As Single = inx * nm10
            basxu(inx) = (1)
        Next
        For inx = midd To newpic.Width + 1
            ' Unlike the other split buttons, the right half rises again from the middle instead
            ' of falling back toward the edge.
            basxd(inx) = (-Settings1.Default.anih / 4) + ((inx - midd) * nm10)
            Dim c As Single = 1 + (newpic.Width - inx) * nm10
            basxu(inx) = (1)
        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer2.Enabled = True
    End Sub

    Private Sub Button42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button42.Click
        Call dise()
        ComboBox1.Text = "راست به چپ"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        Call BuildFrames()
        Timer1.Enabled = False
        noef = False
        If Settings1.Default.anih <= 32 Then
            stretch = 0.1
        Else
            stretch = 0.08
        End If
        nm10 = Settings1.Default.anih / 256
        nm19 = 0
        nm1 = 0
        Dim newpic As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim len As Single = newpic.Width / (4.5)
        Dim midd As Int16 = newpic.Width / 2
        ' froqanc is fixed at 1 here instead of coming from NumericUpDown1.
        froqanc = 1
        For inx = 0 To midd
            basxd(midd - inx) = (-Settings1.Default.anih / 4) + (inx * nm10)
            Dim c As Single = inx * nm10
            basxu(inx) = (1)
        Next
        For inx = midd To newpic.Width + 1
            ' At column midd the term (width - inx)·nm10 is 64·0.125 = 8, so column 64 is
            ' overwritten from -8 to 0. The table becomes two equal falling ramps, 0 down to about
            ' -7.9 on the left half and 0 down to -8 at column 128 on the right half, then -8.125
            ' at index 129.
            basxd(inx) = ((-Settings1.Default.anih / 4) + ((newpic.Width - inx) * nm10))
            Dim c As Single = 1 + (newpic.Width - inx) * nm10
            basxu(inx) = (1)
        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer2.Enabled = True
    End Sub

    Private Sub Button39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button39.Click

        Call dise()
        ComboBox1.Text = "راست به چپ"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        Call BuildFrames()
        Timer1.Enabled = False
        noef = False
        ' For 128×32, stretch is about 0.0109. basxu grows from about 0.011 at column 1 to about 0.69
        ' at the centre, then shrinks back to 0 at index width+1.
        stretch = 25 / Settings1.Default.aniw * (Settings1.Default.anih / (80 + Settings1.Default.anih / 2)) / 6
        nm10 = 0.2
        nm19 = 0
        nm1 = 0
        Dim newpic As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim len As Single = newpic.Width / (4.5)
        froqanc = NumericUpDown1.Value
        For inx = 1 To newpic.Width / 2
            ' With nm10 = 0.2, the left half rises from 0.2 at column 1 to 12.8 at column 64.
            basxd(inx) = inx * nm10
            Dim c As Single = inx * nm10
            basxu(inx) = stretch * inx
        Next
        For inx = newpic.Width / 2 To newpic.Width + 1
            ' The extra 1 makes the right half start at 13.8 at column 64, one higher than the
            ' left half ended. It falls to 1 at column 128 and 0.8 at index 129.
            basxd(inx) = (1) + ((newpic.Width - inx) * nm10)
            Dim c As Single = 1 + (newpic.Width - inx)
            basxu(inx) = stretch * c
        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer2.Enabled = True
    End Sub


    Private Sub Button38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button38.Click
        Call dise()
        ComboBox1.Text = "راست به چپ"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        Call BuildFrames()
        Timer1.Enabled = False
        noef = False
        stretch = 0.015
        nm10 = 0.2
        nm19 = 0
        nm1 = 1
        Dim newpic As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim len As Single = newpic.Height
        froqanc = NumericUpDown1.Value
        ' This mirrors the ramp of Button37 by writing at width - inx, and because inx starts at 0
        ' the index width is written too. For 128×32, basxd(0) = 16 falls to basxd(128) = 0, and
        ' basxu(0) = 0.76 rises to basxu(128) = 1.
        For inx = 0 To newpic.Width
            basxd(newpic.Width - inx) = len / newpic.Width * inx / 2
            Dim c As Single = len / newpic.Width * inx / 2
            basxu(newpic.Width - inx) = (1) - ((stretch) * c)
        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer2.Enabled = True
    End Sub
    Private Sub Button47_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button47.Click
        Call dise()
        ' The label means "bottom to top". From here the tables are indexed by row, 1 up to the
        ' board height, instead of by column.
        ComboBox1.Text = "پایین به بالا"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        Call BuildFrames()
        Timer1.Enabled = False
        noef = False
        stretch = 0.015
        nm10 = 0.2
        nm19 = 0
        nm1 = 1
        Dim newpic As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim len As Single = newpic.Height
        froqanc = nm1
        For inx = 1 To newpic.Height
            ' For a board 32 rows tall, basxd runs from 15 at row 1 through 0 at row 16 to -16 at
            ' row 32. basxu = 1 - (16 - inx)/32 runs from about 0.53 to 1.5.
            basxd(inx) = (newpic.Height / 2) - inx
            Dim c As Single = Math.Cos((Math.PI) * (inx / (len / froqanc / 2))) * 30 * nm10
            basxu(inx) = (1) - (((newpic.Height / 2) - inx) / newpic.Height)
        Next
        newpic.Dispose()
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        ' This preset starts Timer14 instead of Timer2.
        Timer14.Enabled = True
    End Sub


    Private Sub Button46_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button46.Click
        Call dise()
        ComboBox1.Text = "پایین به بالا"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        Call BuildFrames()
        Timer1.Enabled = False
        noef = False
        stretch = 0.015
        nm10 = 0.2
        nm19 = 0
        nm1 = 1
        Dim newpic As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim len As Single = newpic.Height
        froqanc = nm1
        For inx = 1 To newpic.Height / 2
            ' For 32 rows this forms a dip: -0.5 at row 1 down to -8 at row 16. The second loop
            ' rewrites row 16 with the same -8 and then climbs back to 0 at row 32.
            basxd(inx) = -inx / 2
            Dim c As Single = Math.Cos((Math.PI) * (inx / (len / froqanc / 2))) * 30 * nm10
            basxu(inx) = (1)
        Next
        For inx = newpic.Height / 2 To newpic.Height
            basxd(inx) = -((newpic.Height - inx)) / 2
            Dim c As Single = Math.Cos((Math.PI) * (inx / (len / froqanc / 2))) * 30 * nm10
            basxu(inx) = (1)
        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        ' The dip presets start Timer13.
        Timer13.Enabled = True
    End Sub

    Private Sub Button48_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button48.Click
        Call dise()
        ComboBox1.Text = "پایین به بالا"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        Call BuildFrames()
        Timer1.Enabled = False
        noef = False
        stretch = 0.015
        nm10 = 0.2
        nm19 = 0
        nm1 = 1
        Dim newpic As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim len As Single = newpic.Height
        froqanc = nm1
        For inx = 1 To newpic.Height / 2
            ' This is the positive mirror of Button46, rising to a peak of +8 at row 16 of 32 and
            ' returning to 0 at row 32.
            basxd(inx) = (inx) / 2
            Dim c As Single = Math.Cos((Math.PI) * (inx / (len / froqanc / 2))) * 30 * nm10
            basxu(inx) = (1)
        Next
        For inx = newpic.Height / 2 To newpic.Height
            basxd(inx) = (newpic.Height - inx) / 2
            Dim c As Single = Math.Cos((Math.PI) * (inx / (len / froqanc / 2))) * 30 * nm10
            basxu(inx) = (1)
        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer13.Enabled = True
    End Sub

    Private Sub Button49_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button49.Click
        Call dise()
        ComboBox1.Text = "پایین به بالا"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        Call BuildFrames()
        Timer1.Enabled = False
        noef = False
        stretch = 0.015
        nm10 = 0.2
        nm19 = 0
        nm1 = 1
        Dim newpic As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim len As Single = newpic.Height
        froqanc = nm1
        For inx = 1 To newpic.Height + nm19
            ' With len = height and froqanc = 1 there is one full cycle over the rows, and the
            ' amplitude is 50·0.2 = 10. On 32 rows, row 16 gets -10 and row 32 gets 10.
            basxd(inx) = (Math.Cos((Math.PI) * (inx / (len / froqanc / 2))) * 50) * nm10
            Dim c As Single = Math.Cos((Math.PI) * (inx / (len / froqanc / 2))) * 30 * nm10
            basxu(inx) = (1)
        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        ' The cosine-only vertical preset starts Timer12.
        Timer12.Enabled = True
    End Sub

    Private Sub Button50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button50.Click
        Call dise()
        ComboBox1.Text = "پایین به بالا"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        Call BuildFrames()
        Timer1.Enabled = False
        noef = False
        stretch = 0.015
        nm10 = 0.2
        nm19 = 0
        nm1 = 1
        Dim newpic As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim len As Single = newpic.Height
        froqanc = nm1
        For inx = 1 To newpic.Height + nm19
            basxd(inx) = (Math.Cos((Math.PI) * (inx / (len / froqanc / 2))) * 50) * nm10
            ' Unlike the horizontal presets, c here already includes nm10, so its amplitude is 6.
            ' basxu = 1 - 0.09·cos stays between 0.91 and 1.09.
            Dim c As Single = (Math.Cos((Math.PI) * (inx / (len / froqanc / 2))) * 30) * nm10
            basxu(inx) = (1) - ((stretch) * c)
        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        ' This preset starts Timer8.
        Timer8.Enabled = True
    End Sub

    Private Sub Button52_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button52.Click
        Call dise()
        ComboBox1.Text = "راست به چپ"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        Call BuildFrames()
        Timer1.Enabled = False
        noef = False
        stretch = 0.015
        ' Unlike Button34, nm10 grows with the board height: 0.16 for 32 rows and 0.32 for 64,
        ' which gives a basxd amplitude of 4.8 or 9.6.
        nm10 = 0.1 * (Settings1.Default.anih / 20)
        nm19 = 0
        nm1 = 1
        Dim newpic As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim len As Single = newpic.Width / (4.5)
        froqanc = nm1
        For inx = 1 To newpic.Width + nm19
            ' This uses the same 4.5 cycles across the width as Button34, but basxu also varies
            ' here as 1 - 0.45·cos.
            basxd(inx) = Math.Cos((Math.PI) * (inx / (len / froqanc / 2))) * 30 * nm10
            Dim c As Single = Math.Cos((Math.PI) * (inx / (len / froqanc / 2))) * 30
            basxu(inx) = (1) - ((stretch) * c)
        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer2.Enabled = True
    End Sub

    Private Sub Button51_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button51.Click
        Call dise()
        ' The label means "left to right". The tables are built exactly as in Button52, and the
        ' same Timer2 is started.
        ComboBox1.Text = "چپ به راست"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        Call BuildFrames()
        Timer1.Enabled = False
        noef = False
        stretch = 0.015
        nm10 = 0.1 * (Settings1.Default.anih / 20)
        nm19 = 0
        nm1 = 1
        Dim newpic As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        Dim len As Single = newpic.Width / (4.5)
        froqanc = nm1
        For inx = 1 To newpic.Width + nm19
            basxd(inx) = Math.Cos((Math.PI) * (inx / (len / froqanc / 2))) * 30 * nm10
            Dim c As Single = Math.Cos((Math.PI) * (inx / (len / froqanc / 2))) * 30
            basxu(inx) = (1) - ((stretch) * c)
        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer2.Enabled = True
    End Sub
End Class
