' Drives the preview side of Form17: it sizes and centers PictureBox1 from the display dimensions
' in Settings1, plays the images in rr on Timer1, and lets the user nudge the text position by
' dragging the preview. Many control handlers only set Timer4.Enabled. Timer4_Tick then
' re-measures TextBox8.Text in FontDialog1.Font, recomputes hl, hr, hu, hd, rotx and roty,
' switches itself off and starts Timer11, so a burst of changes collapses into one recalculation.
' Dragging recomputes those values directly and calls BuildFrames after resetting cr to 1. vreb
' must be called before the form loads, because Form17_Load reads edit to decide whether to
' overwrite the starting position and sizes.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices


Partial Public Class Form17
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each tick advances cr and shows rr(cr) in PictureBox1. Before that, a one-time pass can run
    ''' over rr(1) to rr(endr - 1). It needs RadioButton6 checked, ComboBox11 holding none of the
    ''' three listed texts, and bakpros set. The pass lays every non-black pixel of each image over
    ''' mybmp2 and writes the result back into the image's own bitmap. bakpros is cleared first, so
    ''' the pass runs once each time the flag is raised.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        If RadioButton6.Checked Then
            If ComboBox11.Text <> "بدونه انیمیشن" Then
                If ComboBox11.Text <> "swf" Then
                    If ComboBox11.Text <> "windows" Then
                        If bakpros Then
                            bakpros = False
                            mybmp = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                            mybmp3 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                            ' cr doubles as the loop variable, so after the loop it equals endr
                            ' and the wrap check below sends playback back to 1.
                            For cr = 1 To endr - 1
                                mybmp2 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                                DrawBackground()
                                mybmp3 = rr(cr)
                                Dim PxF As PixelFormat = PixelFormat.Format24bppRgb

                                ' Both bitmaps are locked with the frame's rectangle, so the frame
                                ' must not be larger than mybmp2's aniw by anih size.
                                Dim rect As New Rectangle(0, 0, mybmp3.Width, mybmp3.Height)
                                Dim frameData As BitmapData = mybmp3.LockBits(rect, ImageLockMode.ReadWrite, PxF)

                                Dim backData As BitmapData = mybmp2.LockBits(rect, ImageLockMode.ReadWrite, PxF)

                                Dim framePtr As IntPtr = frameData.Scan0
                                Dim backPtr As IntPtr = backData.Scan0
                                ' res is stride times height. A 24-bit row of Width pixels is
                                ' padded to a multiple of 4 bytes, and that padding is Width Mod 4
                                ' bytes. For Width = 10 a row is 30 + 2 = 32 bytes, so a 10 by 8
                                ' image gives res = 240 + 16 = 256.
                                Dim res As Integer = mybmp3.Width * mybmp3.Height * 3 + (mybmp3.Width Mod 4) * mybmp3.Height
                                Dim frameBytes(res - 1) As Byte
                                Dim backBytes(res - 1) As Byte
                                Marshal.Copy(framePtr, frameBytes, 0, res)
                                Marshal.Copy(backPtr, backBytes, 0, res)
                                ' s1 is that same padded row length (32 for Width = 10) and
                                ' locates the start of row i.
                                Dim s1 As Integer = mybmp3.Width Mod 4 + mybmp3.Width * 3
                                Dim Height1 As Integer = mybmp3.Height - 1
                                Dim i, n1, j, ifs As Integer
                                For i = 0 To Height1
                                    n1 = s1 * i

                                    ' Steps one pixel (3 bytes) at a time; with s1 = 32 the last j
                                    ' is 27, covering bytes 27 to 29, the tenth pixel.
                                    For j = 0 To s1 - 3 Step 3

                                        ifs = n1 + j
                                        ' A pixel whose three channels are all zero counts as
                                        ' transparent and leaves the background bytes in place;
                                        ' any nonzero channel makes the whole frame pixel win.
                                        If frameBytes(ifs + 0) > 0 Or frameBytes(ifs + 1) > 0 Or frameBytes(ifs + 2) > 0 Then

                                            backBytes(ifs + 0) = frameBytes(ifs + 0)

                                            backBytes(ifs + 1) = frameBytes(ifs + 1)

                                            backBytes(ifs + 2) = frameBytes(ifs + 2)

                                        End If
                                    Next
                                Next
                                ' The composite goes into the frame's locked memory, not the
                                ' background's. After UnlockBits, rr(cr) therefore holds frame
                                ' over background, and mybmp2 is free to be replaced on the next
                                ' iteration.
                                Marshal.Copy(backBytes, 0, framePtr, res)
                                mybmp3.UnlockBits(frameData)
                                mybmp2.UnlockBits(backData)
                                rr(cr) = mybmp3
                            Next
                            ' Playback starts only once every image in the range has been merged.
                            Timer1.Enabled = True
                        End If
                    End If
                End If
            End If
        End If
        ' cr runs 1, 2, ... up to endr - 2 and then wraps to 1; with endr = 10 the images shown
        ' are rr(2) through rr(8), then rr(1), then rr(2) again.
        If cr < endr - 2 Then
            cr = cr + 1
        Else
            cr = 1
        End If
        PictureBox1.Image = rr(cr)
    End Sub

    ''' <summary>
    ''' When bi is set, copies textcolor's channels into r, g and b; the empty Else leaves them as
    ''' they were. A Timer4 recalculation is queued only while Timer1 playback is stopped.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bi Then

            r = textcolor.R
            g = textcolor.G
            b = textcolor.B

        Else

        End If

        If Timer1.Enabled = False Then
            Timer4.Enabled = True

        End If


    End Sub

    ''' <summary>
    ''' Same color copy and Timer4 request as NumericUpDown1_ValueChanged_1.
    ''' </summary>
    Private Sub NumericUpDown2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bi Then

            r = textcolor.R
            g = textcolor.G
            b = textcolor.B

        Else

        End If

        If Timer1.Enabled = False Then
            Timer4.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Same color copy and Timer4 request as NumericUpDown1_ValueChanged_1.
    ''' </summary>
    Private Sub NumericUpDown3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If bi Then

            r = textcolor.R
            g = textcolor.G
            b = textcolor.B

        Else

        End If

        If Timer1.Enabled = False Then
            Timer4.Enabled = True

        End If


    End Sub
    ''' <summary>
    ''' Shows we(trv) as a still image and stops Timer1, since the next playback tick would
    ''' otherwise replace it with rr(cr).
    ''' </summary>
    Private Sub TrackBar3_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs)

        PictureBox1.Image = we(trv)
        Timer1.Enabled = False

    End Sub
    ''' <summary>
    ''' Recalculation runs whether the dialog was confirmed or cancelled, using FontDialog1.Font as
    ''' it then stands. sab becomes twenty times NumericUpDown4, so 5 gives 100.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        FontDialog1.ShowDialog()
        sab = NumericUpDown4.Value * 20

        Timer4.Enabled = True
    End Sub
    Private Sub Button16_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Each of these MouseUp handlers clears its matching NUME flag when the button is released
    ''' over that control.
    ''' </summary>
    Private Sub NumericUpDown9_MouseUp1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        NUME9 = False
    End Sub

    Private Sub NumericUpDown12_MouseUp1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        NUME12 = False
    End Sub

    Private Sub NumericUpDown13_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NumericUpDown13.MouseUp
        NUME13 = False

    End Sub

    Private Sub NumericUpDown22_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        NUME22 = False
    End Sub

    Private Sub NumericUpDown8_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NumericUpDown8.MouseUp
        NUME8 = False
    End Sub

    ''' <summary>
    ''' While NUME13 is set, the angle wraps into 0 to 359: stepping up to 360 becomes 0 and
    ''' stepping down to -1 becomes 359. Assigning Value raises this handler again with the wrapped
    ''' value before rotary is stored. These cases occur only if the control's Maximum reaches 360
    ''' or its Minimum reaches -1. Timer4 is enabled at the end in every case.
    ''' </summary>
    Private Sub NumericUpDown13_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown13.ValueChanged
        If NUME13 Then
            If NumericUpDown13.Value = 360 Then NumericUpDown13.Value = 0
            If NumericUpDown13.Value = -1 Then NumericUpDown13.Value = 359
            rotary = NumericUpDown13.Value

            If Not Timer1.Enabled Then
                Timer4.Enabled = True
            End If
        End If

        Timer4.Enabled = True
    End Sub

    ''' <summary>
    ''' Queues a Timer4 recalculation only while Timer1 playback is stopped.
    ''' </summary>
    Private Sub CheckBox12_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Not Timer1.Enabled Then
            Timer4.Enabled = True
        End If

    End Sub
    Private Sub Form17_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub
    Private Sub Form17_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Copies the caller's values into fields. rrp seeds both mrl and righp, and uup seeds both mud
    ''' and upp, so dragging (which moves mrl and mud) starts from the given position; editt is kept
    ''' in edit and edit_sav. Call it before the form loads: with editt True, Form17_Load keeps
    ''' these values, otherwise it overwrites upp, righp and the size boxes.
    ''' </summary>
    Sub vreb(ByVal hre As Short, ByVal hle As Short, ByVal hue As Short, ByVal hde As Short, ByVal rrp As Short, ByVal uup As Short, ByVal fol As Byte, ByVal editt As Boolean)
        hr = hre
        hl = hle
        hu = hue
        hd = hde
        mrl = rrp
        righp = rrp
        mud = uup
        upp = uup

        fold = fol
        edit = editt
        edit_sav = editt
    End Sub
    Private Sub Form17_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
        Dim a, d As Short
        Dim aa, dd As Integer
        ' The work folder is reset to StartupPath\work\ and saved into Settings1 when the first
        ' numbered .leds file is not found under the current work path.
        If Not System.IO.File.Exists(work & 1 & ".leds") Then
            Settings1.Default.work = Application.StartupPath & "\work\"
            work = Settings1.Default.work
        Else
            work = Settings1.Default.work
        End If
        r = 255
        g = 0
        b = 0

        Timer8.Enabled = True

        Timer15.Enabled = True
        If Settings1.Default.aniw < 16 And Settings1.Default.aniw > 0 Then
            Settings1.Default.aniw = Settings1.Default.aniw
        Else

        End If
        If Settings1.Default.anih < 8 And Settings1.Default.anih > 0 Then
            Settings1.Default.anih = Settings1.Default.anih
        Else

        End If

        Timer4.Enabled = True
        Timer10.Enabled = True
        ' ComboBox2 starts at aniw \ 24 \ 2 with a floor of 1: aniw = 96 gives 2, while any aniw
        ' below 48 gives 0 and is raised to 1.
        ComboBox2.Text = Settings1.Default.aniw \ 24 \ 2
        If ComboBox2.Text = 0 Then ComboBox2.Text = 1
        ' a and d are screen pixels per display column and row. colort 0 uses 2 (1 above 256
        ' columns); other colort values use 4 (2 above 8 columns). colort 3 then halves both size
        ' boxes and uses 3 by 2 (2 by 1 above 10 columns).
        If Settings1.Default.colort = 0 Then

            If Settings1.Default.aniw > 256 Then
                a = 1
                d = 1
            Else
                a = 2
                d = 2
            End If
        Else

            If Settings1.Default.aniw > 8 Then
                a = 2
                d = 2
            Else
                a = 4
                d = 4
            End If
        End If
        If Settings1.Default.colort = 3 Then
            ' Assigning Value raises NumericUpDown8_ValueChanged and NumericUpDown26_ValueChanged,
            ' which update sizx and sizy and queue Timer4.
            NumericUpDown8.Value = NumericUpDown8.Value / 2

            NumericUpDown26.Value = NumericUpDown26.Value / 2
            If Settings1.Default.aniw > 10 Then
                a = 2
                d = 1
            Else
                a = 3
                d = 2
            End If
        End If

        ofy = 131 - (Settings1.Default.anih / (d))
        ' PictureBox1 is scaled by a and d and centered on x = 518, y = 141; the final Location is
        ' set after both offsets are computed. For a 64 by 16 display at colort 0 (a = d = 2) it
        ' is 128 by 32 at (454, 125).
        PictureBox1.Height = Settings1.Default.anih * d
        ofy1 = 141 - (Settings1.Default.anih / 2 * d)
        PictureBox1.Location = New Point(ofx1, ofy1)

        ofx = 730 - (Settings1.Default.aniw / (a))
        PictureBox1.Width = Settings1.Default.aniw * a
        ofx1 = 518 - (Settings1.Default.aniw / 2 * a)
        PictureBox1.Location = New Point(ofx1, ofy1)

        ' Only a new item gets default sizes and position; in edit mode the values given to vreb
        ' stand.
        If Not edit Then

            fup = True
            frigh = True
            upp = -3
            righp = 0
            rotxp = 10
            rotyp = 6

            Dim signWidth, signHeight As Short
            signWidth = Settings1.Default.aniw
            signHeight = Settings1.Default.anih
            ' The starting width-based size is signWidth \ 8 + signWidth \ 9. For signWidth = 64, that
            ' is 8 + 7 = 15.
            If signWidth \ 8 + signWidth \ 9 > 1 Then
                aa = signWidth \ 8 + signWidth \ 9
                NumericUpDown8.Value = aa
            End If
            ' The starting height-based size is signHeight \ 8 + signHeight \ 9 + signHeight \ 5. For
            ' signHeight = 16, that is 2 + 1 + 3 = 6.
            If signHeight \ 8 + signHeight \ 9 + signHeight \ 5 > 1 Then
                dd = signHeight \ 8 + signHeight \ 9 + signHeight \ 5
                NumericUpDown26.Value = dd
            End If
            If signWidth \ 8 + signWidth \ 9 > 1 Then
                aa = signWidth \ 8 + signWidth \ 9
            End If
            If signHeight \ 8 + signHeight \ 9 + signHeight \ 5 > 1 Then
                dd = signHeight \ 8 + signHeight \ 9 + signHeight \ 5
            End If
            ' Both size boxes get the smaller estimate so the text fits in both directions: for 64
            ' by 16, aa = 15 and dd = 6, so both become 6. An estimate of 1 or less leaves its
            ' variable at 0 and nothing changes. Value must lie within each box's Minimum and
            ' Maximum or NumericUpDown throws.
            If dd >= 1 Then
                If aa >= 1 Then
                    If dd > aa Then
                        NumericUpDown8.Value = aa
                        NumericUpDown26.Value = aa
                    Else
                        NumericUpDown8.Value = dd
                        NumericUpDown26.Value = dd
                    End If
                End If
            End If

            ' Horizontal start is half the width minus twice the size, 64 / 2 - 6 * 2 = 20; the
            ' vertical start is a twentieth of the height, negated.
            righ = Settings1.Default.aniw / 2 - (NumericUpDown8.Value * 2)
            righp = righ
            up = -(Settings1.Default.anih / 20)
            upp = up

        End If
    End Sub


    ''' <summary>
    ''' Copies mrl into righ and clears frigh, which Load sets True for a new item.
    ''' </summary>
    Private Sub NumericUpDown9_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        righ = mrl
        If Not frigh Then
        End If
        frigh = False
    End Sub

    ''' <summary>
    ''' Copies mud into up and clears fup, which Load sets True for a new item.
    ''' </summary>
    Private Sub NumericUpDown12_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        up = mud
        If Not fup Then
        End If
        fup = False
    End Sub

    ''' <summary>
    ''' Mirrors the size box into sizx and queues a recalculation; this also fires when Load assigns
    ''' the box.
    ''' </summary>
    Private Sub NumericUpDown8_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown8.ValueChanged

        sizx = NumericUpDown8.Value
        Timer4.Enabled = True
    End Sub

    ''' <summary>
    ''' Mirrors the size box into sizy and queues a recalculation; this also fires when Load assigns
    ''' the box.
    ''' </summary>
    Private Sub NumericUpDown26_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown26.ValueChanged

        sizy = NumericUpDown26.Value
        Timer4.Enabled = True
    End Sub
    Private Sub NumericUpDown4_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Shows the hint only when rahnema is 1, then queues a recalculation and starts Timer11.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If rahnema = 1 Then ToolStripStatusLabel1.Text = "تائید رابزنید"
        Timer4.Enabled = True
        Timer11.Enabled = True
    End Sub
    ''' <summary>
    ''' Editing the text forces ComboBox1 to the same choice PictureBox1_MouseDown sets and queues a
    ''' re-measure, since Timer4_Tick measures TextBox8.Text.
    ''' </summary>
    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        ComboBox1.Text = "ثابت"
        Timer4.Enabled = True
        If rahnema = 1 Then ToolStripStatusLabel1.Text = "افکت مورد نظر را انتخاب کنید و تائید را بزنید"
    End Sub

    ''' <summary>
    ''' Runs only for a new item (edit False). It disables itself after one pass, so any number of
    ''' handlers enabling it before the next tick produce a single recalculation, which then starts
    ''' Timer11.
    ''' </summary>
    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        If Not edit Then
            Dim br As Short, bh As Short

            Dim textSize As Size = TextRenderer.MeasureText(TextBox8.Text, FontDialog1.Font)

            ' Example with text measuring 70 by 20, NumericUpDown8 = 3, NumericUpDown26 = 2 and
            ' anih = 16: hl = -(70 * 3 / 7 + 3) = -33, hd = -(20 / 10 * 16) = -32, hu = 20 * 2 / 5
            ' + 2 = 10.
            hl = -(textSize.Width * NumericUpDown8.Value / 7 + NumericUpDown8.Value)

            hr = Settings1.Default.aniw

            hd = -(textSize.Height / 10 * Settings1.Default.anih)

            hu = textSize.Height * NumericUpDown26.Value / 5 + NumericUpDown26.Value
            br = Settings1.Default.anih
            bh = Settings1.Default.aniw
            ' rotx and roty are half the measured width and the full height, 35 and 20 for the
            ' same text.
            rotx = textSize.Width / 2
            roty = textSize.Height
            Timer4.Enabled = False
            Timer11.Enabled = True
        End If
    End Sub
    Private Sub DevicToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        MessageBox.Show("Model:" & Settings1.Default.anih & " *" & Settings1.Default.aniw, "مشخصات", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

    End Sub
    ''' <summary>
    ''' The chosen path goes into Settings1.Default.fil before Form40 opens modally. Cancelling the
    ''' file dialog leaves the setting untouched and Form40 unopened.
    ''' </summary>
    Private Sub ImportSwfToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        OpenFileDialog1.Filter = "swf files|*.swf"


        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Settings1.Default.fil = OpenFileDialog1.FileName


            Form40.ShowDialog()
        End If


    End Sub
    ''' <summary>
    ''' Same steps as ImportSwfToolStripMenuItem_Click.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenFileDialog1.Filter = "swf files|*.swf"


        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Settings1.Default.fil = OpenFileDialog1.FileName


            Form40.ShowDialog()
        End If


    End Sub



    ''' <summary>
    ''' Mouse movement restarts playback unless Timer2 or Timer6 is running.
    ''' </summary>
    Private Sub GroupBox2_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)


        If Timer2.Enabled = False Then
            If Timer6.Enabled = False Then
                Timer1.Enabled = True
            End If
        End If

    End Sub

    Private Sub GroupBox18_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox18.MouseLeave

    End Sub

    ''' <summary>
    ''' Same restart rule as GroupBox2_MouseMove.
    ''' </summary>
    Private Sub GroupBox18_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GroupBox18.MouseMove

        If Timer2.Enabled = False Then
            If Timer6.Enabled = False Then
                Timer1.Enabled = True
            End If
        End If

    End Sub

    Private Sub TabPage2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ToolStripStatusLabel1.Text = "رابزنید open را بزنید یا import swfشوید و File وارد منوی "

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Queues a recalculation; sab is refreshed from this box in Button15_Click and
    ''' PictureBox1_MouseUp.
    ''' </summary>
    Private Sub NumericUpDown4_ValueChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown4.ValueChanged

        Timer4.Enabled = True
    End Sub

    ''' <summary>
    ''' Releasing ends the drag, sets sab to NumericUpDown4 times 20 and queues a Timer4
    ''' recalculation.
    ''' </summary>
    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        dragging = False
        uop = False
        sab = NumericUpDown4.Value * 20
        Timer4.Enabled = True
    End Sub
    ''' <summary>
    ''' A drag forces ComboBox1 to the same choice as TextBox8_TextChanged and unchecks four check
    ''' boxes. It records the start point in half-pixel units (e.X \ 2), the unit in which movement
    ''' is counted.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown

        dragging = True
        uop = True
        ComboBox1.Text = "ثابت"
        CheckBox6.Checked = False
        CheckBox7.Checked = False
        CheckBox2.Checked = False
        CheckBox5.Checked = False
        xm = e.X \ 2
        ym = e.Y \ 2
        Timer1.Enabled = True
    End Sub
    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        ' While dragging, Timer1 ticks at 1 ms; when not dragging, the Else branch below sets it
        ' back to 20 ms.
        If dragging Then
            Timer1.Interval = 1
            If Not Timer2.Enabled Then

                ' Each move event shifts mrl and mud by at most one step per axis, however far the
                ' mouse went; screen y grows downward, so moving up raises mud. For xm = 40 and
                ' e.X = 85, 85 \ 2 = 42 is ahead, so mrl gains 1 and xm becomes 42. The next test
                ' then sees no difference, so only one horizontal branch fires.
                If (e.X \ 2 - xm) > 0 Then
                    mrl = mrl + 1
                    xm = e.X \ 2
                    righ = mrl
                    righp = mrl
                End If
                If (e.X \ 2 - xm) < 0 Then
                    mrl = mrl - 1
                    xm = e.X \ 2
                    righ = mrl
                    righp = mrl
                End If
                If (e.Y \ 2 - ym) < 0 Then
                    mud = mud + 1
                    ym = e.Y \ 2
                    up = mud
                    upp = mud
                End If
                If (e.Y \ 2 - ym) > 0 Then
                    mud = mud - 1
                    ym = e.Y \ 2
                    up = mud
                    upp = mud
                End If
            End If
        End If

        If dragging Then
            '----------hr,hl,hu,hd -----------
            Dim br As Short, bh As Short

            Dim textSize As Size = TextRenderer.MeasureText(TextBox8.Text, FontDialog1.Font)

            hl = -(textSize.Width * NumericUpDown8.Value / 7 + NumericUpDown8.Value)

            hr = Settings1.Default.aniw

            ' While dragging, hd uses this formula rather than Timer4_Tick's. For text 20 high,
            ' NumericUpDown26 = 2 and anih = 16, it gives -(20 * 2 / 10 + 16 * 8) = -132.
            hd = -(textSize.Height * NumericUpDown26.Value / 10 + Settings1.Default.anih * 8)

            hu = textSize.Height * NumericUpDown26.Value / 5 + NumericUpDown26.Value
            br = Settings1.Default.anih
            bh = Settings1.Default.aniw
            rotx = textSize.Width / 2
            roty = textSize.Height
            ' Playback restarts at frame 1 before BuildFrames runs, so the preview matches the new
            ' position.
            ra = True
            cr = 1

            BuildFrames()
            '----------hr,hl,hu,hd -----------


        Else
            Timer1.Interval = 20
        End If

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub

    Private Sub FileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TabPage2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub GroupBox10_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox10.Enter

    End Sub

    Private Sub GroupBox18_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox18.Enter

    End Sub

    Private Sub MenuStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    End Sub

    Private Sub GroupBox10_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GroupBox10.MouseMove
        Timer1.Enabled = True
    End Sub

    Private Sub SettingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Opens FontDialog2 and queues a recalculation; Timer4_Tick measures with FontDialog1.Font,
    ''' not FontDialog2.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

        FontDialog2.ShowDialog()


        Timer4.Enabled = True
    End Sub

    ''' <summary>
    ''' Same restart-at-1 and BuildFrames sequence as the drag path, run once when the slider is
    ''' released.
    ''' </summary>
    Private Sub TrackBar1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ra = True
        cr = 1
        BuildFrames()

    End Sub

    ''' <summary>
    ''' Like TextBox8_TextChanged, forces ComboBox1's choice and queues a recalculation.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ComboBox1.Text = "ثابت"
        Timer4.Enabled = True

    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged

        Timer4.Enabled = True

    End Sub

    ''' <summary>
    ''' This and the following value handlers each restart playback at 1 and rebuild through
    ''' BuildFrames, as the drag path does.
    ''' </summary>
    Private Sub NumericUpDown6_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ra = True

        cr = 1
        BuildFrames()

    End Sub

    Private Sub NumericUpDown7_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ra = True
        cr = 1
        BuildFrames()

    End Sub

    Private Sub NumericUpDown12_ValueChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ra = True

        cr = 1
        BuildFrames()

    End Sub

    Private Sub NumericUpDown14_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ra = True

        cr = 1
        BuildFrames()

    End Sub
End Class
