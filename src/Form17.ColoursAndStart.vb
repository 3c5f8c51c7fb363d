' Draws colour-picking strips for the form and starts the chosen animation. A one-shot Timer8
' paints a 192×24 bitmap whose layout depends on the saved colort mode (0 to 3). It shows that
' bitmap in several picture boxes and enables or disables the colour buttons to match. Clicking a
' strip copies the pixel under the mouse into a colour dialog and into the shared r/g/b or
' MyBackColor fields, then enables Timer4. Timer11 copies the effect settings into shared fields,
' lets the selected ComboBox1 entry override them, and calls BuildFrames, always after setting ra
' and cr.
Partial Public Class Form17
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per enable and disables itself partway through. It seeds the dialogs and r/g/b
    ''' from the saved color1, then draws the strip for the current colort. A colort outside 0 to 3
    ''' matches no block, so no picture box is given an image.
    ''' </summary>
    Private Sub Timer8_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer8.Tick
        If Settings1.Default.colort = 0 Then
        Else
        End If
        ColorDialog1.Color = Settings1.Default.color1
        ' r, g and b start from color1 so they agree with ColorDialog1 before the user clicks
        ' anything. In mode 0 with srgb set, they are later replaced by white.
        r = Settings1.Default.color1.R
        g = Settings1.Default.color1.G
        b = Settings1.Default.color1.B
        ColorDialog2.Color = Color.Black
        ColorDialog3.Color = Settings1.Default.color1
        ColorDialog9.Color = Settings1.Default.color1
        ColorDialog4.Color = Color.Black
        MyBackColor = Color.Black
        ' Switching the timer off here makes the handler one-shot. The drawing below still
        ' finishes within this same tick.
        Timer8.Enabled = False
        ' The 192-pixel width matches the gradient loops, where k runs from 64 to 255 and is drawn
        ' at x = k − 64, which gives x from 0 to 191.
        Dim bm As New Bitmap(192, 24, Imaging.PixelFormat.Format24bppRgb)
        Dim bm1 As New Bitmap(192, 24, Imaging.PixelFormat.Format24bppRgb)
        Dim bm3 As New Bitmap(192, 24, Imaging.PixelFormat.Format24bppRgb)
        ' cl1 to cl4 are reused with different meanings in each mode block, as ramp pixels or as
        ' swatch colours.
        Dim cl1, cl2, cl3, cl4 As Color
        Dim c As Short
        Dim f As Short
        Dim d As Short
        Dim xc As Short
        Dim yc As Short
        Dim y1c As Short
        Dim c1 As Short
        Dim f1 As Short
        Dim d1 As Short


        ' Mode 0 offers a single text colour, either as a red or grey ramp or as one solid block.
        If Settings1.Default.colort = 0 Then
            If Settings1.Default.srgb = False Then
                ' With ch set, the strip is a ramp. For example, x = 0 gets RGB(64,0,0) and x =
                ' 191 gets RGB(255,0,0), so clicks can never pick a channel value below 64.
                If Settings1.Default.ch = True Then
                    For i As Short = 0 To 23
                        For k As Short = 64 To 255
                            cl1 = Color.FromArgb(k, 0, 0)
                            bm.SetPixel(k - 64, i, cl1)
                        Next
                    Next
                    Button4.Enabled = True
                    Button4.Enabled = True
                    Button5.Enabled = True
                    Button7.Enabled = True

                Else
                    ' The solid branch paints only columns 96 to 191 with color1. Columns 0 to 95
                    ' keep the new bitmap's initial pixels.
                    For i As Short = 0 To 23
                        For k As Short = 96 To 191
                            bm.SetPixel(k, i, Settings1.Default.color1)
                        Next
                    Next
                    ' Without a ramp, Button4, Button5 and Button7 are disabled, so their colour
                    ' dialogs cannot be opened from here.
                    Button2.Enabled = True
                    Button4.Enabled = False
                    Button5.Enabled = False
                    Button7.Enabled = False
                End If
            Else
                ' When srgb is set, white overrides the color1 values loaded at the top of the
                ' handler for both r/g/b and ColorDialog1.
                r = 255
                g = 255
                b = 255
                ColorDialog1.Color = Color.White
                If Settings1.Default.ch = True Then
                    For i As Short = 0 To 23
                        For k As Short = 64 To 255
                            ' Equal R, G and B values give a grey ramp from RGB(64,64,64) to
                            ' white.
                            cl1 = Color.FromArgb(k, k, k)
                            bm.SetPixel(k - 64, i, cl1)
                        Next
                    Next
                    Button4.Enabled = True
                    Button4.Enabled = True
                    Button5.Enabled = True
                    Button7.Enabled = True
                Else
                    For i As Short = 0 To 23
                        For k As Short = 96 To 191
                            bm.SetPixel(k, i, Color.White)
                        Next
                    Next

                    Button2.Enabled = True
                    Button4.Enabled = False
                    Button5.Enabled = False
                    Button7.Enabled = False

                End If
            End If
            ' All four boxes receive the same Bitmap object, so a click in any of them reads the
            ' same pixels.
            PictureBox2.Image = bm
            PictureBox5.Image = bm
            PictureBox6.Image = bm
            PictureBox7.Image = bm
        End If
        ' Mode 1 works with two saved colours and their per-channel sum.
        If Settings1.Default.colort = 1 Then
            Dim cl8 As Color
            cl1 = Color.Black
            cl2 = Settings1.Default.color1
            cl3 = Settings1.Default.color2
            c = Settings1.Default.color1.R
            f = Settings1.Default.color1.G
            d = Settings1.Default.color1.B
            xc = Settings1.Default.color2.R
            yc = Settings1.Default.color2.G
            y1c = Settings1.Default.color2.B
            ' Each channel is added and then capped at 255. For example, color1 (200,100,0) plus
            ' color2 (100,50,30) gives (300,150,30), which is capped to (255,150,30). Short holds
            ' the largest sum, 510, without overflow.
            c1 = c + xc
            f1 = f + yc
            d1 = d + y1c
            If c1 > 255 Then
                c1 = 255
            End If
            If f1 > 255 Then
                f1 = 255
            End If
            If d1 > 255 Then
                d1 = 255
            End If
            cl8 = Color.FromArgb(c1, f1, d1)
            ' With ch set, rows 0 to 11 get a red ramp and rows 12 to 23 get a green ramp, both
            ' across x 0 to 191.
            If Settings1.Default.ch = True Then
                For i As Short = 0 To 11
                    For k As Short = 64 To 255
                        cl4 = Color.FromArgb(k, 0, 0)
                        bm.SetPixel(k - 64, i, cl4)
                    Next
                Next
                ' PictureBox1 gets bm while it is still being drawn. Because it is the same
                ' object, it ends up holding both ramps.
                PictureBox1.Image = bm
                For i As Short = 12 To 23
                    For k As Short = 64 To 255
                        cl4 = Color.FromArgb(0, k, 0)
                        bm.SetPixel(k - 64, i, cl4)
                    Next
                Next
                ' This assignment is replaced at the end of the mode block, where PictureBox5 is
                ' given bm.
                PictureBox5.Image = bm1
                Button2.Enabled = True
                Button4.Enabled = True
                Button5.Enabled = True
                Button7.Enabled = True
            Else
                ' Without ch, the strip holds four 48-pixel swatches: black, color1, color2 and
                ' the capped sum cl8. Together they span 4 × 48 = 192 columns.
                For i As Short = 0 To 23
                    For k As Short = 0 To 47
                        bm.SetPixel(k, i, cl1)
                    Next
                Next
                For i As Short = 0 To 23
                    For k As Short = 48 To 95
                        bm.SetPixel(k, i, cl2)
                    Next
                Next
                For i As Short = 0 To 23
                    For k As Short = 96 To 143
                        bm.SetPixel(k, i, cl3)
                    Next
                Next
                For i As Short = 0 To 23
                    For k As Short = 144 To 191
                        bm.SetPixel(k, i, cl8)
                    Next
                Next
                ' In swatch mode every colour button is disabled, so colours can only be taken by
                ' clicking the swatches.
                Button2.Enabled = False
                Button4.Enabled = False
                Button5.Enabled = False
                Button7.Enabled = False
            End If
            PictureBox2.Image = bm
            PictureBox5.Image = bm
            PictureBox6.Image = bm
            PictureBox7.Image = bm
        End If
        ' Mode 2 uses a fixed palette rather than saved colours.
        If Settings1.Default.colort = 2 Then
            Dim cl5, cl6, cl7, cl8, cl10 As Color
            cl1 = Color.Red
            cl2 = Color.Lime
            cl3 = Color.Blue
            cl4 = Color.Yellow
            cl5 = Color.Magenta
            cl6 = Color.Cyan
            cl7 = Color.White

            If Settings1.Default.ch = True Then
                ' With ch set, the 24 rows are split into three 8-row bands: a red ramp, a green
                ' ramp and a blue ramp.
                For i As Short = 0 To 7
                    For k As Short = 64 To 255
                        cl8 = Color.FromArgb(k, 0, 0)
                        bm.SetPixel(k - 64, i, cl8)
                    Next
                Next
                PictureBox1.Image = bm
                For i As Short = 8 To 15
                    For k As Short = 64 To 255
                        cl8 = Color.FromArgb(0, k, 0)
                        bm.SetPixel(k - 64, i, cl8)
                    Next
                Next
                PictureBox5.Image = bm1
                For i As Short = 16 To 23
                    For k As Short = 64 To 255
                        cl8 = Color.FromArgb(0, 0, k)
                        bm.SetPixel(k - 64, i, cl8)
                    Next
                Next


                PictureBox2.Image = bm
                PictureBox5.Image = bm
                PictureBox6.Image = bm
                PictureBox7.Image = bm
                Button2.Enabled = True
                Button4.Enabled = True
                Button5.Enabled = True
                Button7.Enabled = True
            Else
                ' Without ch, the strip holds eight 24-pixel swatches (8 × 24 = 192). The first
                ' uses cl10, followed by red, lime, blue, yellow, magenta, cyan and white.
                For i As Short = 0 To 23
                    For k As Short = 0 To 23
                        bm.SetPixel(k, i, cl10)
                    Next
                Next
                For i As Short = 0 To 23
                    For k As Short = 24 To 47
                        bm.SetPixel(k, i, cl1)
                    Next
                Next
                For i As Short = 0 To 23
                    For k As Short = 48 To 71
                        bm.SetPixel(k, i, cl2)
                    Next
                Next
                For i As Short = 0 To 23
                    For k As Short = 72 To 95
                        bm.SetPixel(k, i, cl3)
                    Next
                Next
                For i As Short = 0 To 23
                    For k As Short = 96 To 119
                        bm.SetPixel(k, i, cl4)
                    Next
                Next
                For i As Short = 0 To 23
                    For k As Short = 120 To 143
                        bm.SetPixel(k, i, cl5)
                    Next
                Next
                For i As Short = 0 To 23
                    For k As Short = 144 To 167
                        bm.SetPixel(k, i, cl6)
                    Next
                Next
                For i As Short = 0 To 23
                    For k As Short = 168 To 191
                        bm.SetPixel(k, i, cl7)
                    Next
                Next
                Button2.Enabled = False
                Button4.Enabled = False
                Button5.Enabled = False
                Button7.Enabled = False
            End If
            PictureBox2.Image = bm
            PictureBox5.Image = bm
            PictureBox6.Image = bm
            PictureBox7.Image = bm
        End If
        ' Mode 3 always draws the three RGB ramps and enables the buttons, whatever the value of
        ' ch.
        If Settings1.Default.colort = 3 Then
            For i As Short = 0 To 7
                For k As Short = 64 To 255
                    cl4 = Color.FromArgb(k, 0, 0)
                    bm.SetPixel(k - 64, i, cl4)
                Next
            Next
            PictureBox1.Image = bm
            For i As Short = 8 To 15
                For k As Short = 64 To 255
                    cl4 = Color.FromArgb(0, k, 0)
                    bm.SetPixel(k - 64, i, cl4)
                Next
            Next
            PictureBox5.Image = bm1
            For i As Short = 16 To 23
                For k As Short = 64 To 255
                    cl4 = Color.FromArgb(0, 0, k)
                    bm.SetPixel(k - 64, i, cl4)
                Next
            Next


            PictureBox2.Image = bm
            PictureBox5.Image = bm
            PictureBox6.Image = bm
            PictureBox7.Image = bm

            Button2.Enabled = True
            Button4.Enabled = True
            Button5.Enabled = True
            Button7.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' The pixel under the mouse becomes the text colour in ColorDialog1 and r/g/b. GetPixel uses
    ''' e.X and e.Y directly, so it needs the point to lie within the 192×24 image drawn unscaled at
    ''' the box's top-left. A point outside that range makes GetPixel throw.
    ''' </summary>
    Private Sub PictureBox5_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox5.MouseDown
        Dim bm As Bitmap = PictureBox5.Image
        Dim c As Color
        c = bm.GetPixel(e.X, e.Y)
        ColorDialog1.Color = c
        r = c.R
        g = c.G
        b = c.B
        ' Enabling Timer4 is how each colour change here asks the form to update.
        Timer4.Enabled = True
    End Sub
    ''' <summary>
    ''' A click here sets the background colour, stored in both MyBackColor and ColorDialog2.
    ''' </summary>
    Private Sub PictureBox6_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox6.MouseDown
        Dim bm As Bitmap = PictureBox6.Image

        Dim c As Color
        c = bm.GetPixel(e.X, e.Y)
        MyBackColor = c
        ColorDialog2.Color = c
        Timer4.Enabled = True
    End Sub
    ''' <summary>
    ''' This picked colour is stored only in ColorDialog9, with no shared field. Whatever reads
    ''' ColorDialog9 later sees it.
    ''' </summary>
    Private Sub PictureBox7_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox7.MouseDown
        Dim bm As Bitmap = PictureBox7.Image
        Dim c As Color
        c = bm.GetPixel(e.X, e.Y)
        ColorDialog9.Color = c
        Timer4.Enabled = True
    End Sub
    Private Sub PictureBox5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox5.Click

    End Sub
    Private Sub PictureBox6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox6.Click

    End Sub
    Private Sub PictureBox7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox7.Click

    End Sub
    ''' <summary>
    ''' The dialog's result is not checked. If the user cancels, Color keeps its old value and r/g/b
    ''' are copied from it unchanged.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ColorDialog1.ShowDialog()
        r = ColorDialog1.Color.R
        g = ColorDialog1.Color.G
        b = ColorDialog1.Color.B
        Timer4.Enabled = True
    End Sub
    ''' <summary>
    ''' As with Button4, cancelling the dialog leaves MyBackColor at the dialog's previous colour.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ColorDialog2.ShowDialog()
        MyBackColor = ColorDialog2.Color
        Timer4.Enabled = True
    End Sub
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ColorDialog9.ShowDialog()
        Timer4.Enabled = True
    End Sub
    Private Sub PictureBox8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' This handler only opens ColorDialog3 and requests an update; it does not copy the colour
    ''' into any field.
    ''' </summary>
    Private Sub Button8_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ColorDialog3.ShowDialog()
        Timer4.Enabled = True
    End Sub
    ''' <summary>
    ''' Runs once. CheckBox1 mirrors srgb and is shown only in mode 0, the only mode whose drawing
    ''' reads srgb.
    ''' </summary>
    Private Sub Timer10_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer10.Tick
        If Settings1.Default.colort = 0 Then
            CheckBox1.Visible = True
            CheckBox1.Checked = Settings1.Default.srgb
        Else
            CheckBox1.Visible = False
        End If
        Timer10.Enabled = False
    End Sub
    Private Sub AxShockwaveFlash2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' The confirm button the status line asks for: it starts the chosen effect again.
        Timer11.Enabled = True
    End Sub
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' The combo's text becomes the new speed, and Timer4 is enabled to apply it.
        speed = ComboBox2.Text
        Timer4.Enabled = True
    End Sub
    ''' <summary>
    ''' Starts the selected animation. It first writes defaults, then lets the selected entry
    ''' override them, then calls BuildFrames.
    ''' </summary>
    Private Sub Timer11_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer11.Tick
        ' The interval is reset and the timer stopped, so each enable from Button3 produces
        ' exactly one tick.
        Timer11.Interval = 100
        Timer11.Enabled = False
        ' These flags are reset on every start, before any entry-specific setting is applied.
        efc = True
        enef = False
        rahnema = 1
        ' CheckBox5 gives patternStep = 0 and CheckBox2 gives -40. If neither is checked, patternStep keeps
        ' its earlier value.
        If CheckBox5.Checked Then
            patternStep = 0
        End If
        If CheckBox2.Checked Then
            patternStep = -40
        End If
        ' sab is NumericUpDown4 times 20, so 5 gives 100. The same product is assigned again just
        ' before BuildFrames, so sab always ends with this value.
        sab = NumericUpDown4.Value * 20
        ' By default, righ and mrl come from righp, and up and mud come from upp. The entries
        ' below replace these with hl, hr, hu or hd.
        righ = righp
        mrl = righp
        up = upp
        mud = upp
        sizy = NumericUpDown26.Value
        sizx = NumericUpDown8.Value
        ' Each entry is tested with its own If. Because the texts differ, only the matching block
        ' runs. This first test reads Text, while most of the others compare SelectedItem.
        If ComboBox1.Text = "افتادن" Then
            up = hu
            righ = righp
        End If
        ' The two entries that put hl or hr into righ also set frigh and copy righ into mrl.
        If ComboBox1.SelectedItem = "چپ به راست" Then
            up = upp
            righ = hl
            frigh = True
            mrl = righ
        End If
        If ComboBox1.SelectedItem = "راست به چپ" Then
            up = upp
            righ = hr
            frigh = True
            mrl = righ
        End If
        ' The two entries that put hu or hd into up set fup and copy up into mud.
        If ComboBox1.SelectedItem = "بالا به پایین" Then
            righ = righp
            up = hu
            fup = True
            mud = up
        End If
        If ComboBox1.SelectedItem = "پایین به بالا" Then
            righ = righp
            up = hd
            fup = True
            mud = up
        End If
        ' These four entries change righ or up and copy the value into mrl or mud, but they leave
        ' frigh and fup untouched.
        If ComboBox1.SelectedItem = "چپ به وسط" Then
            righ = hl
            up = upp
            mrl = righ
        End If
        If ComboBox1.SelectedItem = "راست به وسط" Then
            righ = hr
            up = upp
            mrl = righ
        End If
        If ComboBox1.SelectedItem = "بالا به وسط" Then
            up = hu
            righ = righp
            mud = up
        End If
        If ComboBox1.SelectedItem = "پایین به وسط" Then
            up = hd
            righ = righp
            mud = up

        End If

        ' These four entries set the same values as the defaults already set above, stated
        ' explicitly.
        If ComboBox1.SelectedItem = "وسط به راست" Then
            righ = righp
            up = upp
            mud = up
            mrl = righ
        End If
        If ComboBox1.SelectedItem = "وسط به چپ" Then
            righ = righp
            up = upp
            mud = up
            mrl = righ
        End If
        If ComboBox1.SelectedItem = "وسط به پایین" Then
            up = upp
            righ = righp
            mud = up
            mrl = righ
        End If
        If ComboBox1.SelectedItem = "وسط به بالا" Then
            up = upp
            righ = righp
            mud = up
            mrl = righ
        End If

        ' Setting NumericUpDown13.Value to 0 raises its ValueChanged event if the value was
        ' different.
        If ComboBox1.SelectedItem = "چرخشی" Then
            rotary = 0
            NumericUpDown13.Value = 0
        End If
        ' sizx starts at 0.1 while sizy keeps the NumericUpDown26 size, and only fsx is set.
        If ComboBox1.SelectedItem = "لولایی افقی" Then
            sizx = 0.1
            sizes = 0.1
            sizy = NumericUpDown26.Value
            fsx = True
            lola = False
            sab = NumericUpDown4.Value * 20
        End If
        ' This mirrors the previous entry with the axes swapped: sizy starts at 0.1 and fsy is
        ' set.
        If ComboBox1.SelectedItem = "لولایی عمودی" Then
            sizy = 0.1
            sizes = 0.1
            sizx = NumericUpDown8.Value
            fsy = True
            lola = False
            sab = NumericUpDown4.Value * 20
        End If
        ' Both sizes start at 0.1 and both fsx and fsy are set.
        If ComboBox1.SelectedItem = "بزرگ شدن" Then
            sizes = 0.1
            sizy = 0.1
            sizx = 0.1
            fsy = True
            fsx = True
            sab = NumericUpDown4.Value * 20
        End If
        If ComboBox1.SelectedItem = "کوچک شدن" Then

            ' sizes is a tenth of the larger of the two sizes. For example, sizes of 30 and 20
            ' give 3.
            If NumericUpDown26.Value > NumericUpDown8.Value Then
                sizes = NumericUpDown26.Value / 10
            Else
                sizes = NumericUpDown8.Value / 10
            End If
            sizy = NumericUpDown26.Value
            sizx = NumericUpDown8.Value
            sab = NumericUpDown4.Value * 20
        End If
        ' This entry sets fsy but not fsx, and it clears boz.
        If ComboBox1.SelectedItem = "بزرگ کوچک" Then
            sizes = 0.1
            sizy = 0.1
            sizx = 0.1
            fsy = True
            boz = False
        End If
        ' These two entries set patternStep after the checkbox step, so their value wins over CheckBox5
        ' and CheckBox2.
        If ComboBox1.SelectedItem = "لیزری" Then
            patternStep = -40
        End If
        If ComboBox1.SelectedItem = "نویزی" Then
            patternStep = 0
        End If
        ' For the two blink entries, text and background colours are taken from ColorDialog1 and
        ' ColorDialog2. Both flags are cleared first. Or evaluates both comparisons.
        If ComboBox1.Text = "چشمک متن" Or ComboBox1.Text = "چشمک زمینه" Then
            bche = False
            che = False
            textcolor = ColorDialog1.Color
            r = textcolor.R
            g = textcolor.G
            b = textcolor.B
            MyBackColor = ColorDialog2.Color
        End If
        ' Either wave entry clears moja and mojo before the frames are built.
        If ComboBox1.SelectedItem = "موجی عمودی" Or ComboBox1.SelectedItem = "موجی افقی" Then
            moja = False
            mojo = False
        End If
        sab = NumericUpDown4.Value * 20
        ' ra and cr are set before BuildFrames is called, the same order every handler here uses before
        ' calling it.
        ra = True
        cr = 1
        Call BuildFrames()
    End Sub
    ''' <summary>
    ''' These handlers rebuild the frames from the shared fields as they currently stand, without
    ''' the Timer11 setup step.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ra = True
        cr = 1
        Call BuildFrames()
    End Sub
    Private Sub NumericUpDown2_ValueChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ra = True
        cr = 1
        Call BuildFrames()
    End Sub
    Private Sub NumericUpDown3_ValueChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ra = True
        cr = 1
        Call BuildFrames()
    End Sub
    Private Sub NumericUpDown5_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ra = True
        cr = 1
        Call BuildFrames()
    End Sub
    Private Sub NumericUpDown6_ValueChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ra = True
        cr = 1
        Call BuildFrames()
    End Sub
    Private Sub Timer12_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer12.Tick

    End Sub
    ''' <summary>
    ''' CheckBox5 and CheckBox2 exclude each other. Checking CheckBox5 while CheckBox2 is checked
    ''' fires CheckBox2's handler, which disables GroupBox3. This handler then re-enables it, so the
    ''' final state is enabled.
    ''' </summary>
    Private Sub CheckBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged
        If CheckBox5.Checked Then CheckBox2.Checked = False
        If CheckBox5.Checked Then
            GroupBox3.Enabled = True
        Else
            GroupBox3.Enabled = False
        End If
        Timer4.Enabled = True
    End Sub
    ''' <summary>
    ''' This is the mirror of CheckBox5's handler, so GroupBox3 ends up enabled exactly when one of
    ''' the two boxes is checked.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked Then CheckBox5.Checked = False
        Timer4.Enabled = True
        If CheckBox2.Checked Then
            GroupBox3.Enabled = True
        Else
            GroupBox3.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' CheckBox7 and CheckBox6 only request an update through Timer4.
    ''' </summary>
    Private Sub CheckBox7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckedChanged
        Timer4.Enabled = True
    End Sub
    Private Sub CheckBox6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged
        Timer4.Enabled = True
    End Sub
    Private Sub TabPage2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Like the NumericUpDown handlers, this one rebuilds the frames, but it recomputes sab first.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        Call BuildFrames()
    End Sub
    ''' <summary>
    ''' This recomputes sab from NumericUpDown4 and rebuilds the frames in the same order as the
    ''' other handlers here.
    ''' </summary>
    Private Sub CheckBox8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        Call BuildFrames()
    End Sub
End Class
