''' <summary>
''' Lets the user paint a small border pattern cell by cell and save it as a bitmap. A chain of
''' one-shot timers sets the form up. Timer1 sizes and centres the grid box from the saved borx and
''' bory settings, then starts Timer2, which builds the colour strip and fresh grid and pattern
''' bitmaps. Changing either size box starts Timer3, which stores the new size and starts Timer1
''' again, so any size change wipes the painting. Mouse handlers paint the colour held in
''' ColorDialog1 into both bitmaps at once, and Button1 writes the one-pixel-per-cell bitmap to
''' disk.
''' </summary>
Public Class Form11


    ''' <summary>
    ''' Pixels per cell on each axis; Timer1 sets both to 16 before sizing the grid box.
    ''' </summary>
    Private majolx, majoly As Int16
    ''' <summary>
    ''' Top-left corner of PictureBox1, worked out so the box stays centred on the point (533, 308).
    ''' </summary>
    Dim gridLeft, gridTop As Int16

    ''' <summary>
    ''' Channels of the selected colour, updated wherever ColorDialog1.Color changes; painting
    ''' itself reads ColorDialog1.Color.
    ''' </summary>
    Dim r, g, b As Byte
    ''' <summary>
    ''' gridBitmap is the enlarged grid at 16 px per cell with white grid lines. patternBitmap holds one pixel
    ''' per cell. Both are replaced whenever the frame size changes.
    ''' </summary>
    Dim gridBitmap, patternBitmap As New Bitmap(16, 4, Drawing.Imaging.PixelFormat.Format24bppRgb)
    ''' <summary>
    ''' True between a mouse press and release on the grid, so MouseMove paints every cell the
    ''' pointer crosses.
    ''' </summary>
    Dim dragging As Boolean
    ''' <summary>
    ''' Cell under the pointer as last seen by MouseMove; MouseDown paints this cell rather than
    ''' working it out from its own event coordinates.
    ''' </summary>
    Dim cellX, cellY As Int16
    Dim borderNumber As Integer

    Public Sub New()
        InitializeComponent()
        ' Button1 has no Handles clause, so its click handler is attached here.
        AddHandler Button1.Click, AddressOf Button1_Click
    End Sub

    Private Sub Form11_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
        ' Starts the setup chain; Timer1 runs once, then hands over to Timer2.
        Timer1.Enabled = True

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        majolx = 16
        majoly = 16

        ' The box is bory cells of 16 px high. Example: bory = 10 gives 160 px and gridTop = 308 -
        ' 80 = 228; borx = 20 gives width 320 and gridLeft = 533 - 160 = 373.
        PictureBox1.Height = Settings1.Default.bory * majoly
        gridTop = 308 - Settings1.Default.bory * majoly / 2

        PictureBox1.Width = Settings1.Default.borx * majolx
        gridLeft = 533 - Settings1.Default.borx * majolx / 2

        PictureBox1.Location = New Point(gridLeft, gridTop)
        ' Setting the values the boxes already hold raises no ValueChanged, so the Timer3 to
        ' Timer1 loop ends after one pass.
        NumericUpDown1.Value = Settings1.Default.borx
        NumericUpDown2.Value = Settings1.Default.bory

        PictureBox2.BackColor = ColorDialog1.Color

        ' Disabling itself before starting Timer2 keeps the setup from repeating on every tick.
        Timer1.Enabled = False
        Timer2.Enabled = True
    End Sub

    ''' <summary>
    ''' Builds the 192 x 24 palette strip for the colour mode in colort. The strip is the same size
    ''' as PictureBox7's client area, so click positions map one-to-one onto strip pixels.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        If Settings1.Default.colort = 0 Then
            majolx = 32
            majoly = 16
        Else
            majolx = 16
            majoly = 8
        End If
        ' The selected colour, and the swatch that shows it, restart from color1 each time the grid
        ' is rebuilt.
        ColorDialog1.Color = Settings1.Default.color1
        PictureBox2.BackColor = ColorDialog1.Color
        r = Settings1.Default.color1.R
        g = Settings1.Default.color1.G
        b = Settings1.Default.color1.B

        ' Stopped first so the strip and grids are built once per start.
        Timer2.Enabled = False

        Dim bmp As New Bitmap(192, 24, Drawing.Imaging.PixelFormat.Format24bppRgb)
        Dim bmp2 As New Bitmap(192, 24, Drawing.Imaging.PixelFormat.Format24bppRgb)

        If Settings1.Default.colort = 0 Then
            ' With ch set, mode 0 shows a red ramp: column x gets red 64 + x, so x = 0 is 64 and x
            ' = 191 is 255.
            If Settings1.Default.ch = True Then
                For j As Int16 = 0 To 23
                    For i As Int16 = 64 To 255
                        Dim col As Color = Color.FromArgb(i, 0, 0)
                        bmp.SetPixel(i - 64, j, col)
                    Next
                Next

            Else
                ' Otherwise only columns 96 to 191 are filled with color1; columns 0 to 95 keep
                ' the bitmap's initial content.
                For j As Int16 = 0 To 23
                    For i As Int16 = 96 To 95 + 96
                        bmp.SetPixel(i, j, Settings1.Default.color1)
                    Next
                Next
            End If
            PictureBox7.Image = bmp
        End If

        If Settings1.Default.colort = 1 Then
            Dim col2 As Color = Color.Black
            Dim col3 As Color = Settings1.Default.color1
            Dim col4 As Color = Settings1.Default.color2


            Dim red1 As Int16 = Settings1.Default.color1.R
            Dim green1 As Int16 = Settings1.Default.color1.G
            Dim blue1 As Int16 = Settings1.Default.color1.B

            Dim red2 As Int16 = Settings1.Default.color2.R
            Dim green2 As Int16 = Settings1.Default.color2.G
            Dim blue2 As Int16 = Settings1.Default.color2.B

            ' The fourth swatch is the channel-wise sum of color1 and color2, capped at 255.
            ' Example: (200, 100, 0) plus (100, 50, 30) gives (255, 150, 30).
            Dim fr As Int16 = red1 + red2
            Dim fg As Int16 = green1 + green2
            Dim fb As Int16 = blue1 + blue2

            If fr > 255 Then fr = 255
            If fg > 255 Then fg = 255
            If fb > 255 Then fb = 255

            Dim col5 As Color = Color.FromArgb(fr, fg, fb)

            If Settings1.Default.ch = True Then

                ' Top 12 rows hold the red ramp and the bottom 12 the green ramp, both running
                ' from 64 to 255 across the width.
                For j As Int16 = 0 To 11
                    For i As Int16 = 64 To 255
                        Dim col As Color = Color.FromArgb(i, 0, 0)
                        bmp.SetPixel(i - 64, j, col)
                    Next
                Next
                For j As Int16 = 12 To 23
                    For i As Int16 = 64 To 255
                        Dim col As Color = Color.FromArgb(0, i, 0)
                        bmp.SetPixel(i - 64, j, col)
                    Next
                Next
                PictureBox7.Image = bmp2

            Else
                ' Four 48 px swatches from left to right: black, color1, color2 and the capped
                ' sum.
                For j As Int16 = 0 To 23
                    For i As Int16 = 0 To 47
                        bmp.SetPixel(i, j, col2)
                    Next
                Next

                For j As Int16 = 0 To 23
                    For i As Int16 = 48 To 95
                        bmp.SetPixel(i, j, col3)
                    Next
                Next

                For j As Int16 = 0 To 23
                    For i As Int16 = 96 To 143
                        bmp.SetPixel(i, j, col4)
                    Next
                Next

                For j As Int16 = 0 To 23
                    For i As Int16 = 144 To 191
                        bmp.SetPixel(i, j, col5)
                    Next
                Next
            End If



            ' Whichever branch ran, the strip left on screen is bmp.
            PictureBox7.Image = bmp
        End If

        If Settings1.Default.colort = 2 Then

            Dim col1 As Color = Color.Red
            Dim col2 As Color = Color.Lime
            Dim col3 As Color = Color.Blue

            Dim col4 As Color = Color.Yellow
            Dim col5 As Color = Color.Magenta
            Dim col6 As Color = Color.Cyan

            Dim col7 As Color = Color.White
            Dim col0 As Color

            If Settings1.Default.ch = True Then

                ' Three 8-row ramps of red, green and blue, each running from 64 to 255 across.
                For j As Int16 = 0 To 7
                    For i As Int16 = 64 To 255
                        Dim col As Color = Color.FromArgb(i, 0, 0)
                        bmp.SetPixel(i - 64, j, col)
                    Next
                Next

                For j As Int16 = 8 To 15
                    For i As Int16 = 64 To 255
                        Dim col As Color = Color.FromArgb(0, i, 0)
                        bmp.SetPixel(i - 64, j, col)
                    Next
                Next

                For j As Int16 = 16 To 23
                    For i As Int16 = 64 To 255
                        Dim col As Color = Color.FromArgb(0, 0, i)
                        bmp.SetPixel(i - 64, j, col)
                    Next
                Next
                PictureBox7.Image = bmp

            Else
                ' Eight 24 px swatches: col0, then red, lime, blue, yellow, magenta, cyan and
                ' white.
                For j As Int16 = 0 To 23
                    For i As Int16 = 0 To 23
                        bmp.SetPixel(i, j, col0)
                    Next
                Next
                For j As Int16 = 0 To 23
                    For i As Int16 = 24 To 24 + 23
                        bmp.SetPixel(i, j, col1)
                    Next
                Next
                For j As Int16 = 0 To 23
                    For i As Int16 = 48 To 24 + 47
                        bmp.SetPixel(i, j, col2)
                    Next
                Next
                For j As Int16 = 0 To 23
                    For i As Int16 = 72 To 24 + 71
                        bmp.SetPixel(i, j, col3)
                    Next
                Next
                For j As Int16 = 0 To 23
                    For i As Int16 = 96 To 24 + 95
                        bmp.SetPixel(i, j, col4)
                    Next
                Next
                For j As Int16 = 0 To 23
                    For i As Int16 = 120 To 24 + 119
                        bmp.SetPixel(i, j, col5)
                    Next
                Next
                For j As Int16 = 0 To 23
                    For i As Int16 = 144 To 24 + 143
                        bmp.SetPixel(i, j, col6)
                    Next
                Next
                For j As Int16 = 0 To 23
                    For i As Int16 = 168 To 24 + 167
                        bmp.SetPixel(i, j, col7)
                    Next
                Next
            End If

            PictureBox7.Image = bmp
        End If
        ' Mode 3 always shows the three ramps, whatever ch holds.
        If Settings1.Default.colort = 3 Then

            For j As Int16 = 0 To 7
                For i As Int16 = 64 To 255
                    Dim col As Color = Color.FromArgb(i, 0, 0)
                    bmp.SetPixel(i - 64, j, col)
                Next
            Next

            For j As Int16 = 8 To 15
                For i As Int16 = 64 To 255
                    Dim col As Color = Color.FromArgb(0, i, 0)
                    bmp.SetPixel(i - 64, j, col)
                Next
            Next

            For j As Int16 = 16 To 23
                For i As Int16 = 64 To 255
                    Dim col As Color = Color.FromArgb(0, 0, i)
                    bmp.SetPixel(i - 64, j, col)
                Next
            Next
            PictureBox7.Image = bmp


        End If

        ' Fresh bitmaps mean every rebuild starts with an unpainted grid: 16 px per cell for
        ' display, 1 px per cell for the saved pattern.
        gridBitmap = New Bitmap(Settings1.Default.borx * 16, Settings1.Default.bory * 16, Drawing.Imaging.PixelFormat.Format24bppRgb)
        patternBitmap = New Bitmap(Settings1.Default.borx, Settings1.Default.bory, Drawing.Imaging.PixelFormat.Format24bppRgb)

        ' Draws a white line on the last column of each cell, x = 15, 31, 47 and so on. The next
        ' loop does the same for rows, so a 3 x 2 grid gets lines at x 15, 31, 47 and y 15, 31.
        For i As Integer = 15 To gridBitmap.Width - 1 Step 16
            For u As Integer = 0 To gridBitmap.Height - 1
                gridBitmap.SetPixel(i, u, Color.White)
            Next
        Next

        For o As Integer = 0 To gridBitmap.Width - 1
            For i As Integer = 15 To gridBitmap.Height - 1 Step 16
                gridBitmap.SetPixel(o, i, Color.White)
            Next
        Next

        PictureBox1.Image = gridBitmap


    End Sub

    ''' <summary>
    ''' Saves the painted pattern, one pixel per cell, as border/N.bmp under the working folder,
    ''' where Form17's LoadBorderPattern loads it. N is the first number not yet taken, from 1.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The paths are relative, so the folder is made under the current working directory;
        ' CreateDirectory does nothing if the folder already exists.
        System.IO.Directory.CreateDirectory("border")
        borderNumber = 1
        ' Probes 1.bmp, 2.bmp and so on, so with 1 and 2 present the pattern is saved as 3.bmp and
        ' no existing file is overwritten.
        While System.IO.File.Exists("border/" & borderNumber & ".bmp")
            borderNumber += 1
        End While
        patternBitmap.Save("border/" & borderNumber & ".bmp", Drawing.Imaging.ImageFormat.Bmp)
        ' Shows the saved path in place of the cell coordinates that MouseMove writes there.
        ToolStripStatusLabel1.Text = "border/" & borderNumber & ".bmp"
    End Sub
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' The dialog result is not checked; the channels and swatch are taken from
        ' ColorDialog1.Color either way.
        ColorDialog1.ShowDialog()
        r = ColorDialog1.Color.R
        g = ColorDialog1.Color.G
        b = ColorDialog1.Color.B
        PictureBox2.BackColor = ColorDialog1.Color
    End Sub
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        ' The change is handled later by Timer3, which saves the size and rebuilds the grid.
        Timer3.Enabled = True
    End Sub
    Private Sub NumericUpDown2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown2.ValueChanged
        Timer3.Enabled = True
    End Sub
    Private Sub PictureBox7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox7.Click

    End Sub

    Private Sub PictureBox7_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox7.MouseDown
        Dim bmp As Bitmap = PictureBox7.Image
        ' Takes the strip colour at the click point as the painting colour, setting the same
        ' fields as Button7.
        Dim clr As Color = bmp.GetPixel(e.X, e.Y)
        ColorDialog1.Color = clr
        r = clr.R
        g = clr.G
        b = clr.B
        PictureBox2.BackColor = ColorDialog1.Color
    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        ' Bounds come from the up-down values; a press outside them paints nothing but still
        ' starts a drag.
        If cellX < NumericUpDown1.Value And cellX >= 0 Then
            If cellY < NumericUpDown2.Value And cellY >= 0 Then
                ' Fills only the interior pixels 1..14 of the cell, so the grid lines stay
                ' visible. Example: cellX = 2 fills x 33..46.
                For o As Integer = cellX * 16 + 1 To cellX * 16 + 16 - 2
                    For i As Integer = cellY * 16 + 1 To cellY * 16 + 16 - 2
                        gridBitmap.SetPixel(o, i, ColorDialog1.Color)
                    Next
                Next
                ' Keeps the saved pattern in step with the display: one pixel per cell, at the
                ' cell's coordinates.
                patternBitmap.SetPixel(cellX, cellY, ColorDialog1.Color)
                PictureBox1.Image = gridBitmap
            End If
        End If
        ' Set even when the press lands outside a valid cell.
        dragging = True

    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        ' Integer division maps pixels to cells, so e.X = 40 gives cellX = 2. Positions past the
        ' last cell give a cell index at or beyond the up-down value and fail the bounds check
        ' below.
        cellX = e.X \ 16
        cellY = e.Y \ 16
        ToolStripStatusLabel1.Text = cellX & "    " & cellY
        ' While the button is held, every move repaints the cell under the pointer, so moving
        ' within one cell paints it again with the same colour.
        If dragging = True Then
            If cellX < NumericUpDown1.Value And cellX >= 0 Then
                If cellY < NumericUpDown2.Value And cellY >= 0 Then
                    For o As Integer = cellX * 16 + 1 To cellX * 16 + 16 - 2
                        For i As Integer = cellY * 16 + 1 To cellY * 16 + 16 - 2
                            gridBitmap.SetPixel(o, i, ColorDialog1.Color)
                        Next
                    Next
                    patternBitmap.SetPixel(cellX, cellY, ColorDialog1.Color)
                    PictureBox1.Image = gridBitmap
                End If
            End If

        End If
    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        ' These bitmaps still use the old size; the Timer1 to Timer2 pass started below replaces
        ' them with ones of the new size.
        patternBitmap = New Bitmap(Settings1.Default.borx, Settings1.Default.bory, Drawing.Imaging.PixelFormat.Format24bppRgb)
        gridBitmap = New Bitmap(Settings1.Default.borx * 16, Settings1.Default.bory * 16, Drawing.Imaging.PixelFormat.Format24bppRgb)
        PictureBox1.Image = gridBitmap

        ' The size is saved before Timer1 runs so that Timer1 and Timer2 read the new values from
        ' settings.
        Settings1.Default.borx = NumericUpDown1.Value
        Settings1.Default.bory = NumericUpDown2.Value
        Settings1.Default.Save()

        Timer3.Enabled = False
        Timer1.Enabled = True
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        ' Ends painting on release; later moves only update the status label.
        dragging = False
    End Sub
End Class
