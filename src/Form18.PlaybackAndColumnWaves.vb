' Builds the frames that the form plays back and replays them. The wave buttons fill two
' per-column tables, basxd with a top position in pixels and basxu with a vertical scale. A
' generation timer then redraws one frame of rr per tick, column by column, into rro. When
' generation ends, Timer1 is re-enabled and cycles cr through the list that noef selects. When
' bakpros is set, Timer1 first lays the background animation and the border under every frame
' (frmn does the border-only case), writing the result back into the same list.
Imports System.Math
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Partial Public Class Form18
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Scratch layer, made new and black for each frame in frmn and Timer1_Tick, painted by
    ''' DrawBackground and DrawBorder, then disposed once its pixels are merged into the frame.
    ''' </summary>
    Private backLayer As Bitmap
    ''' <summary>
    ''' Effect frames, indexed by frame number like rr. The generation timers fill them, and the
    ''' compositing loops rewrite them when noef is False.
    ''' </summary>
    Private rro() As Bitmap
    ''' <summary>
    ''' One-pixel-wide column holding a single source column while it is redrawn; it is made and
    ''' disposed on each generation tick.
    ''' </summary>
    Private bm2 As Bitmap
    ''' <summary>
    ''' New bitmap for the frame being generated, stored into rro(cr) when the tick ends.
    ''' </summary>
    Private bmout As Bitmap
    ''' <summary>
    ''' Per-column top position used as the y argument of DrawImage. Timer2 reads index inx + nm19
    ''' from 1 to width, and Timer3 reads inx + loos, so each builder fills the table that far.
    ''' </summary>
    Private basxd() As Single
    ''' <summary>
    ''' Per-column vertical scale passed to ScaleTransform; 1 leaves a column at its height.
    ''' </summary>
    Private basxu() As Single
    ' The border pattern (border/<ComboBox5>.bmp) with its size, and its scroll offset and speed
    ' count, as in Form17.
    Private borderPattern As Bitmap
    ''' <summary>
    ''' Byte fields, so a border pattern wider or taller than 255 pixels raises OverflowException
    ''' when assigned.
    ''' </summary>
    Private fbw, fbh As Byte
    ''' <summary>
    ''' Horizontal offset into the pattern, so tile column b reads pattern column b + frm_marw,
    ''' wrapped.
    ''' </summary>
    Private frm_marw As Byte = 1
    ''' <summary>
    ''' Counts DrawBorder calls since the offset last moved, compared against the number in
    ''' ComboBox6.
    ''' </summary>
    Private frm_spedw As Integer
    ' The current background animation frame and its number.
    Private backgroundFrame As Bitmap
    ''' <summary>
    ''' Number of the last background frame loaded; 0 makes the next call start again at 1.
    ''' </summary>
    Private anico As Byte

    ''' <summary>
    ''' Composites the background under frames 1 through endr - 1. Unlike the loop in Timer1_Tick,
    ''' this one does not call DrawBackground() first.
    ''' </summary>
    Public Sub frmn()
        ' cr is the shared playback counter, so after this loop it is left at endr. Timer1_Tick's
        ' wrap at its end then resets it to 1.
        For cr = 1 To endr - 1
            ' A fresh 24bpp bitmap starts black, so no border from the previous frame remains, and
            ' its format matches the LockBits calls below.
            backLayer = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, PixelFormat.Format24bppRgb)
            DrawBorder()
            ' The merged pixels are written back into this same bitmap, so the list chosen by noef
            ' is changed in place.
            If noef = True Then frame = rr(cr) Else frame = rro(cr)
            Dim px2 As New PixelFormat
            px2 = PixelFormat.Format24bppRgb
            Dim rect2 As New Rectangle(0, 0, frame.Width, frame.Height)
            Dim bmpData As BitmapData = frame.LockBits(rect2, ImageLockMode.ReadWrite, px2)
            Dim bmpData2 As BitmapData = backLayer.LockBits(rect2, ImageLockMode.ReadWrite, px2)
            Dim scan As IntPtr = bmpData.Scan0
            Dim scan2 As IntPtr = bmpData2.Scan0
            ' 24bpp rows are padded to a multiple of 4 bytes, and with 3 bytes per pixel that
            ' padding equals Width Mod 4. For example, width 10 gives 30 pixel bytes plus 2 of
            ' padding, a 32-byte row. rect2 comes from frame but also locks backLayer, so both must
            ' be aniw by anih.
            Dim nNumBytes As Integer = frame.Width * frame.Height * 3 + ((frame.Width Mod 4) * frame.Height)
            Dim frameBytes(nNumBytes - 1) As Byte
            Dim backBytes(nNumBytes - 1) As Byte
            ' Both buffers are copied out so the merge can run on managed arrays, with no
            ' per-pixel GetPixel/SetPixel calls.
            Marshal.Copy(scan, frameBytes, 0, nNumBytes)
            Marshal.Copy(scan2, backBytes, 0, nNumBytes)
            ' Same value as the padded row length above. For width 10 it is 2 + 30 = 32, so row i
            ' starts at byte 32 * i.
            Dim stride As Integer = frame.Width Mod 4 + frame.Width * 3
            For i As Integer = 0 To frame.Height - 1
                Dim rowStart As Integer = stride * i
                For j As Integer = 0 To stride - 3 Step 3
                    Dim pixel As Integer = j + rowStart
                    ' A pure black frame pixel (0,0,0) counts as transparent and lets the layer
                    ' show through; any other colour replaces the layer.
                    If frameBytes(pixel + 0) > 0 Or frameBytes(pixel + 1) > 0 Or frameBytes(pixel + 2) > 0 Then
                        backBytes(pixel + 0) = frameBytes(pixel + 0)
                        backBytes(pixel + 1) = frameBytes(pixel + 1)
                        backBytes(pixel + 2) = frameBytes(pixel + 2)
                    End If
                Next
            Next
            ' The result goes into the frame's buffer, not into backLayer, so the frame itself
            ' becomes the composite. Running the merge again lays new background over frames
            ' already composited, and frame pixels that were black are then no longer black.
            Marshal.Copy(backBytes, 0, scan, nNumBytes)
            frame.UnlockBits(bmpData)
            backLayer.UnlockBits(bmpData2)
            backLayer.Dispose()
            If noef = True Then rr(cr) = frame Else rro(cr) = frame
        Next
    End Sub
    ''' <summary>
    ''' Draws the border into backLayer, under the frame that the merge lays over it, as Form17's DrawBorder
    ''' does into its mybmp. "ثابت" is a one-pixel line in the ColorDialog9 colour; any other entry but
    ''' "بدونه چهارچوب" and "دستی" is the pattern border/<entry>.bmp tiled along the four edges,
    ''' moved one pixel every ComboBox6 calls in the ComboBox7 direction unless dragging is set.
    ''' </summary>
    Sub DrawBorder()
        Dim a, b, x, y As Integer
        ' Both of these entries draw nothing, so the layer stays black, or keeps the background
        ' drawn before it.
        If ComboBox5.Text = "بدونه چهارچوب" Or ComboBox5.Text = "دستی" Then

        ElseIf ComboBox5.Text = "ثابت" Then
            ' The loops count from 1, so a - 1 and b - 1 are the pixel coordinates. This pass is
            ' row 0, the next is row anih - 1, then columns 0 and aniw - 1.
            b = 1
            For a = 1 To Settings1.Default.aniw
                backLayer.SetPixel(a - 1, b - 1, ColorDialog9.Color)
            Next
            b = Settings1.Default.anih
            For a = 1 To Settings1.Default.aniw
                backLayer.SetPixel(a - 1, b - 1, ColorDialog9.Color)
            Next
            a = 1
            For b = 1 To Settings1.Default.anih
                backLayer.SetPixel(a - 1, b - 1, ColorDialog9.Color)
            Next
            a = Settings1.Default.aniw
            For b = 1 To Settings1.Default.anih
                backLayer.SetPixel(a - 1, b - 1, ColorDialog9.Color)
            Next
        Else
            ' The path is relative, so it resolves against the working folder.
            borderPattern = New Bitmap("border/" + ComboBox5.Text + ".bmp")
            fbw = borderPattern.Width
            fbh = borderPattern.Height
            ' While dragging is set the offset stays where it is, so every frame gets the same
            ' border.
            If Not dragging Then
                ' This entry raises the offset and any other entry lowers it. With ComboBox6 at
                ' "3", frm_spedw goes 0→1→2→3 and the fourth call moves the offset; after that it
                ' moves every third call. ComboBox6's text must convert to a number.
                If ComboBox7.Text = "چپ گرد" Then
                    ' At fbw the offset goes back to 1 without counting this call. For fbw 8,
                    ' offsets 1 to 8 are used, and 8 reads the same columns as 0.
                    If frm_marw < fbw Then
                        If frm_spedw < ComboBox6.Text Then
                            frm_spedw = frm_spedw + 1
                        Else
                            frm_spedw = 1
                            frm_marw = frm_marw + 1
                        End If
                    Else
                        frm_marw = 1
                    End If
                Else
                    ' The downward direction counts to 0, then jumps to fbw - 1.
                    If frm_marw > 0 Then
                        If frm_spedw < ComboBox6.Text Then
                            frm_spedw = frm_spedw + 1
                        Else
                            frm_spedw = 1
                            frm_marw = frm_marw - 1
                        End If
                    Else
                        frm_marw = fbw - 1
                    End If
                End If
            End If
            ' Top band, then the bottom band turned 180 degrees, then the right and left bands,
            ' which cover the corners.
            For y = 0 To fbh - 1
                ' x steps one tile at a time and includes aniw itself. The partial tile past the
                ' edge is cut off by the check on x + b.
                For x = 0 To Settings1.Default.aniw Step fbw
                    Dim tileColour As Color
                    For b = 0 To fbw - 1
                        ' frm_marw is at most fbw, so b + frm_marw < 2 * fbw and one subtraction
                        ' is enough to wrap. For fbw 8, offset 3 and b 6, the pattern column is 9
                        ' - 8 = 1.
                        If (b + frm_marw) < fbw Then
                            tileColour = borderPattern.GetPixel(b + frm_marw, y)
                        Else
                            tileColour = borderPattern.GetPixel((b + frm_marw) - fbw, y)
                        End If
                        If ((x + b) < Settings1.Default.aniw) Then
                            ' Cuts off pattern rows when the pattern is taller than the animation.
                            If (y < Settings1.Default.anih) Then
                                backLayer.SetPixel((x + b), y, tileColour)
                            End If
                        End If
                    Next
                Next
            Next
            For y = 0 To fbh - 1
                For x = 0 To Settings1.Default.aniw Step fbw
                    Dim tileColour As Color
                    For b = 0 To fbw - 1
                        If (b + frm_marw) < fbw Then
                            tileColour = borderPattern.GetPixel(b + frm_marw, y)
                        Else
                            tileColour = borderPattern.GetPixel((b + frm_marw) - fbw, y)
                        End If
                        If ((x + b) < Settings1.Default.aniw) Then
                            If ((Settings1.Default.anih - y > 0)) Then
                                ' Both coordinates are mirrored. Pattern row y lands on row anih -
                                ' 1 - y, and tile column x + b lands on aniw - 1 - (x + b).
                                backLayer.SetPixel(Settings1.Default.aniw - (1 + x + b), Settings1.Default.anih - 1 - y, tileColour)
                            End If
                        End If
                    Next
                Next
            Next
            For y = 0 To fbh - 1
                For x = 0 To Settings1.Default.aniw Step fbw
                    Dim tileColour As Color
                    For b = 0 To fbw - 1
                        If (b + frm_marw) < fbw Then
                            tileColour = borderPattern.GetPixel(b + frm_marw, y)
                        Else
                            tileColour = borderPattern.GetPixel((b + frm_marw) - fbw, y)
                        End If
                        If ((x + b) < Settings1.Default.anih) Then
                            ' Right band: pattern row y becomes column aniw - 1 - y, and tile
                            ' columns run down the edge from row 0.
                            backLayer.SetPixel(Settings1.Default.aniw - 1 - y, (x + b), tileColour)
                        End If
                    Next
                Next
            Next
            For y = 0 To fbh - 1
                For x = 0 To Settings1.Default.aniw Step fbw
                    Dim tileColour As Color
                    For b = 0 To fbw - 1
                        If (b + frm_marw) < fbw Then
                            tileColour = borderPattern.GetPixel(b + frm_marw, y)
                        Else
                            tileColour = borderPattern.GetPixel((b + frm_marw) - fbw, y)
                        End If
                        If ((x + b) < Settings1.Default.anih) Then
                            ' Left band: pattern row y becomes column y, and tile columns run up
                            ' the edge from the bottom row.
                            backLayer.SetPixel(y, Settings1.Default.anih - (1 + x + b), tileColour)
                        End If
                    Next
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Draws the next numbered frame of the chosen background animation,
    ''' animation/<ComboBox11>/<n>.bmp, scaled onto backLayer, as Form17's DrawBackground does. Form18 has no
    ''' animation speed list, so every call takes the next frame; a missing number restarts at 1.
    ''' </summary>
    Sub DrawBackground()
        ' The loop repeats only after a missing file resets anico. If files 1 to 5 exist, a call
        ' at 5 tries 6, finds it missing, sets 0 and loads 1. It ends only when a file exists, so
        ' a chosen folder needs 1.bmp.
        Do
            If ComboBox11.Text <> "بدونه انیمیشن" Then
                ' anico is a Byte, so after 255 the count wraps to 1 rather than overflowing.
                If anico < 255 Then
                    anico = anico + 1
                Else
                    anico = 1
                End If
                If System.IO.File.Exists("animation/" + ComboBox11.Text + "/" + CStr(anico) + ".bmp") Then
                    Me.backgroundFrame = New Bitmap("animation/" + ComboBox11.Text + "/" + CStr(anico) + ".bmp")
                    ' Frames larger than 512 by 128 are loaded but not drawn, which leaves the
                    ' layer black for that frame.
                    If backgroundFrame.Width <= 512 Then
                        If backgroundFrame.Height <= 128 Then
                            Dim g As Graphics = Graphics.FromImage(backLayer)
                            ' Stretches the frame to fill the layer exactly. A 128x32 frame on a
                            ' 256x64 layer gives scales of 2 and 2. "/" returns Double, so
                            ' fractional scales are kept.
                            Dim scaleX As Single = backLayer.Width / backgroundFrame.Width
                            Dim scaleY As Single = backLayer.Height / backgroundFrame.Height
                            g.ResetTransform()
                            g.ScaleTransform(scaleX, scaleY)
                            g.TranslateTransform(0, 0, Drawing2D.MatrixOrder.Append)
                            g.DrawImage(backgroundFrame, 0, 0, backgroundFrame.Width, backgroundFrame.Height)
                        End If
                    End If
                    Exit Do
                End If
                ' Setting 0 makes the next pass try frame 1.
                anico = 0
                Continue Do
            End If
            Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' When bakpros is set, the whole frame list is composited once; each tick then advances
    ''' playback by one frame.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If ComboBox11.Text <> "بدونه انیمیشن" Then
            ' bakpros is cleared before the loop, so one request triggers one rebuild.
            If bakpros = True Then
                bakpros = False
                mybmp = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, PixelFormat.Format24bppRgb)
                frame = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, PixelFormat.Format24bppRgb)
                For cr = 1 To endr - 1
                    backLayer = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, PixelFormat.Format24bppRgb)
                    ' Order of layers: background, then border over it, then the frame's non-black
                    ' pixels over both.
                    DrawBackground()
                    DrawBorder()
                    If noef = True Then frame = rr(cr) Else frame = rro(cr)
                    Dim px2 As New PixelFormat
                    px2 = PixelFormat.Format24bppRgb
                    Dim rect2 As New Rectangle(0, 0, frame.Width, frame.Height)
                    Dim bmpData As BitmapData = frame.LockBits(rect2, ImageLockMode.ReadWrite, px2)
                    Dim bmpData2 As BitmapData = backLayer.LockBits(rect2, ImageLockMode.ReadWrite, px2)
                    Dim scan As IntPtr = bmpData.Scan0
                    Dim scan2 As IntPtr = bmpData2.Scan0
                    Dim nNumBytes As Integer = frame.Width * frame.Height * 3 + ((frame.Width Mod 4) * frame.Height)
                    Dim frameBytes(nNumBytes - 1) As Byte
                    Dim backBytes(nNumBytes - 1) As Byte
                    Marshal.Copy(scan, frameBytes, 0, nNumBytes)
                    Marshal.Copy(scan2, backBytes, 0, nNumBytes)
                    Dim stride As Integer = frame.Width Mod 4 + frame.Width * 3
                    For i As Integer = 0 To frame.Height - 1
                        Dim rowStart As Integer = stride * i
                        For j As Integer = 0 To stride - 3 Step 3
                            Dim pixel As Integer = j + rowStart
                            If frameBytes(pixel + 0) > 0 Or frameBytes(pixel + 1) > 0 Or frameBytes(pixel + 2) > 0 Then
                                backBytes(pixel + 0) = frameBytes(pixel + 0)
                                backBytes(pixel + 1) = frameBytes(pixel + 1)
                                backBytes(pixel + 2) = frameBytes(pixel + 2)
                            End If
                        Next
                    Next
                    Marshal.Copy(backBytes, 0, scan, nNumBytes)
                    frame.UnlockBits(bmpData)
                    backLayer.UnlockBits(bmpData2)
                    backLayer.Dispose()
                    If noef = True Then rr(cr) = frame Else rro(cr) = frame
                Next
                Timer1.Enabled = True
            End If
        Else
            ' With no background animation chosen, frmn lays only the border under the frames.
            If bakpros = True Then
                frmn()
                bakpros = False
            End If
        End If

        ' For endr 10, cr runs 1, 2 … 8 and then goes back to 1. Playback shows frames 1 to endr -
        ' 2, while compositing covers 1 to endr - 1.
        If cr < endr - 2 Then cr += 1 Else cr = 1
        If noef = True Then PictureBox1.Image = rr(cr) Else PictureBox1.Image = rro(cr)
    End Sub

''' <summary>
''' Each recognised entry copies its own set of preset values into the position fields. Every path
''' then resets the frame counter and calls BuildFrames.
''' </summary>
Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
    If ComboBox1.SelectedItem = "ثابت" Then
        righ = righp
        up = upp
        mrl = righp
        mud = upp
    End If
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
    ' For example, NumericUpDown4 at 3 gives sab = 60.
    sab = NumericUpDown4.Value * 20
    ra = True
    cr = 1
    BuildFrames()
End Sub
    Private Sub NumericUpDown26_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown26.ValueChanged
        ' A size change forces the fixed motion entry and enables Timer4 instead of rebuilding
        ' here.
        ComboBox1.Text = "ثابت"
        sizy = NumericUpDown26.Value
        Timer4.Enabled = True
    End Sub

    Private Sub NumericUpDown8_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown8.ValueChanged
        ComboBox1.Text = "ثابت"
        sizx = NumericUpDown8.Value
        Timer4.Enabled = True
    End Sub


    ''' <summary>
    ''' One-shot timer: it rebuilds the frames once and then turns itself off.
    ''' </summary>
    Private Sub Timer11_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer11.Tick
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        BuildFrames()
        Timer11.Enabled = False
    End Sub

    Private Sub NumericUpDown4_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown4.ValueChanged
        Timer4.Enabled = True
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ComboBox1.Text = "ثابت"
        ' The combo text is converted implicitly, so it must be numeric.
        speed = ComboBox2.Text
        Timer4.Enabled = True
    End Sub
    ''' <summary>
    ''' Shared with the tick handlers. inx and iny are also the loop counters there, and loos is the
    ''' scroll step Timer3 adds to the column index.
    ''' </summary>
    Private inx, iny, loos As Short
    Private froqanc, nm1, stretch, nm10, nm19 As Single
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Playback is stopped while the tables are refilled. noef False means rro is shown once
        ' generation ends.
        Timer1.Enabled = False
        noef = False
        stretch = NumericUpDown11.Value
        nm10 = NumericUpDown10.Value
        nm19 = NumericUpDown19.Value
        nm1 = NumericUpDown1.Value
        Dim lamda As Single
        Dim bmt As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        lamda = bmt.Width / (4.5)
        froqanc = NumericUpDown1.Value
        ' The table runs to width + nm19 because Timer2 reads basxd(inx + nm19) for each column
        ' inx from 1 to width.
        For inx = 1 To bmt.Width + nm19
            ' The cosine period is lamda / froqanc pixels. For example, width 256 and frequency 1
            ' give lamda about 56.9, about 4.5 waves across. nm10 of 0.2 gives a ±6 px offset, and
            ' stretch of 0.015 gives a scale from 0.55 to 1.45.
            basxd(inx) = Cos(Math.PI * (inx / (lamda / froqanc / 2))) * 30 * nm10
            Dim y1 As Single
            y1 = Cos(Math.PI * (inx / (lamda / froqanc / 2))) * 30
            basxu(inx) = 1 - (stretch * y1)
        Next
        ' Starting at 0 makes the first Timer2 tick produce frame 1.
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer2.Enabled = True
    End Sub

    ''' <summary>
    ''' Each tick generates one frame and returns, with ProgressBar1 showing the frame number.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        If cr < endr - 1 Then
            cr += 1
            ProgressBar1.Value = cr
            Dim bmb As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
            bm2 = New Bitmap(1, Settings1.Default.anih)
            bmb.Dispose()
            ' The source is always rr, never rro, so each effect starts from the plain frames and
            ' does not stack on an earlier effect.
            bmb = rr(cr)
            bmout = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
            If loos = 900 Then loos = 0 Else loos += 1
            With Graphics.FromImage(bmout)
                For inx = 1 To bmb.Width
                    For iny = 1 To bmb.Height
                        Dim pxcol As Color = bmb.GetPixel(inx - 1, iny - 1)
                        bm2.SetPixel(0, iny - 1, pxcol)
                    Next
                    ' ScaleTransform scales the drawing position as well as the size. With basxd 6
                    ' and basxu 0.55, the column's top lands at y 3.3 and it is drawn at 0.55 of
                    ' its height; x is unchanged.
                    .ResetTransform()
                    .ScaleTransform(1, basxu(inx + nm19))
                    .TranslateTransform(0, 0, Drawing2D.MatrixOrder.Append)
                    .DrawImage(bm2, inx, basxd(inx + nm19))
                Next
                .Dispose()
            End With
            bm2.Dispose()
            rro(cr) = bmout
        Else
            ' After the last frame, playback restarts at frame 1 and enab runs.
            Timer2.Enabled = False
            ProgressBar1.Visible = False
            cr = 1
            Timer1.Enabled = True
            enab()
        End If
    End Sub

    ''' <summary>
    ''' Preset cosine wave: the base frames are rebuilt moving left to right, then Timer2 redraws
    ''' them. lamda is the full width, so one whole wave spans the image, with ±6 px offset and a
    ''' scale between 0.55 and 1.45.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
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
        Dim lamda As Single
        Dim bmt As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        lamda = bmt.Width
        froqanc = nm1
        For inx = 1 To bmt.Width + nm19
            basxd(inx) = Cos(Math.PI * (inx / (lamda / froqanc / 2))) * 30 * nm10
            Dim y1 As Single
            y1 = Cos(Math.PI * (inx / (lamda / froqanc / 2))) * 30
            basxu(inx) = 1 - (stretch * y1)

        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer2.Enabled = True

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        dise()
        ComboBox1.Text = "چپ به راست"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        BuildFrames()
        Timer1.Enabled = False
        noef = False
        stretch = 0.005
        ' This works out to 0.1 * 32 / 20 = 0.16 for any height, giving an offset of ±4.8 px.
        ' basxu stays 1, so columns keep their height.
        nm10 = 0.1 * (Settings1.Default.anih / 20) / (Settings1.Default.anih / 32)
        nm19 = 0
        nm1 = 1
        Dim lamda As Single
        Dim bmt As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        lamda = bmt.Width / (4.5)
        froqanc = nm1
        For inx = 1 To bmt.Width + nm19
            basxd(inx) = Cos(Math.PI * (inx / (lamda / froqanc / 2))) * 30 * nm10
            Dim y1 As Single
            y1 = Cos(Math.PI * (inx / (lamda / froqanc / 2))) * 30
            basxu(inx) = 1

        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer2.Enabled = True

    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        dise()
        ComboBox1.Text = "چپ به راست"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        BuildFrames()
        Timer1.Enabled = False
        noef = False
        stretch = 0.022
        nm10 = 0.2
        nm19 = 0
        ' A frequency of 0.1 stretches the period to ten times width / 4.5, about 2.2 widths, so
        ' under half a wave crosses the image. Stretch 0.022 gives a scale between 0.34 and 1.66.
        nm1 = 0.1
        Dim lamda As Single
        Dim bmt As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        lamda = bmt.Width / (4.5)
        froqanc = nm1
        For inx = 1 To bmt.Width + nm19
            basxd(inx) = Cos(Math.PI * (inx / (lamda / froqanc / 2))) * 30 * nm10
            Dim y1 As Single
            y1 = Cos(Math.PI * (inx / (lamda / froqanc / 2))) * 30
            basxu(inx) = 1 - (stretch * y1)

        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer2.Enabled = True

    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        dise()
        ComboBox1.Text = "چپ به راست"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        BuildFrames()
        Timer1.Enabled = False
        noef = False
        stretch = 0.022
        nm10 = 0.2
        ' Shifts the wave by 1.3125 columns per pixel of width; at width 256 that is 336 columns,
        ' and the table runs to 592.
        nm19 = 336 / (256 / Settings1.Default.aniw)
        nm1 = 0.1
        Dim lamda As Single
        Dim bmt As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        lamda = bmt.Width / (4.5)
        froqanc = nm1
        For inx = 1 To bmt.Width + nm19
            basxd(inx) = Cos(Math.PI * (inx / (lamda / froqanc / 2))) * 30 * nm10
            Dim y1 As Single
            y1 = Cos(Math.PI * (inx / (lamda / froqanc / 2))) * 30
            basxu(inx) = 1 - (stretch * y1)
        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer2.Enabled = True

    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        dise()
        ComboBox1.Text = "چپ به راست"
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        BuildFrames()
        Timer1.Enabled = False
        noef = False
        ' For 256x64 this is 25 / 256 * (64 / 112) / 6 ≈ 0.0093.
        stretch = 25 / Settings1.Default.aniw * (Settings1.Default.anih / (80 + Settings1.Default.anih / 2)) / 6
        nm10 = 0.2
        nm19 = 0
        nm1 = 0

        Dim lamda As Single
        Dim bmt As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        lamda = bmt.Width / (4.5)
        froqanc = NumericUpDown1.Value
        ' The two loops make a triangle. The offset rises by 0.2 per column to the middle and
        ' falls after it, and the scale grows by stretch per column. At 256x64, column 128 is
        ' drawn about 1.19 times its height and 26.6 px down; columns near the edges are squeezed
        ' almost flat.
        For inx = 1 To bmt.Width / 2
            basxd(inx) = inx * nm10
            Dim y1 As Single
            y1 = inx * nm10
            basxu(inx) = stretch * inx
        Next
        ' This loop starts at the middle index again, so it overwrites the first loop's last
        ' entry, and it fills one index past the width.
        For inx = bmt.Width / 2 To bmt.Width + 1
            basxd(inx) = 1 + (bmt.Width - inx) * nm10
            Dim y1 As Single
            y1 = (1 + (bmt.Width - inx))
            basxu(inx) = stretch * (y1)
        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer2.Enabled = True
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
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
        Dim lamda As Single
        Dim bmt As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        lamda = bmt.Height
        froqanc = NumericUpDown1.Value
        For inx = 1 To bmt.Width
            ' A linear ramp: the offset grows from about 0 to height / 2 across the width, and the
            ' scale falls as it grows. At height 64 the last column sits 32 px down at 0.52 of its
            ' height.
            basxd(inx) = lamda / bmt.Width * inx / 2
            Dim y1 As Single
            y1 = lamda / bmt.Width * inx / 2
            basxu(inx) = 1 - (stretch * y1)
        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer2.Enabled = True
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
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
        Dim lamda As Single
        Dim bmt As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        lamda = bmt.Height
        froqanc = NumericUpDown1.Value
        For inx = 0 To bmt.Width
            ' Fills the table from the right edge, so this ramp is the mirror of Button11's. The
            ' offset is largest at column 0 and 0 at column width; starting at 0 also fills index
            ' width.
            basxd(bmt.Width - inx) = lamda / bmt.Width * inx / 2
            Dim y1 As Single
            y1 = lamda / bmt.Width * inx / 2
            basxu(bmt.Width - inx) = 1 - (stretch * y1)
        Next
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer2.Enabled = True

    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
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
        Dim lamda As Single
        Dim bmt As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        ' For height 64, lamda = 32 + 32 = 64, so the sine amplitude lamda / 50 is 1.28 px.
        lamda = bmt.Height * (1 / 2 + (32 / bmt.Height))
        ' This is the sine period in columns. At width 256 it is 256 / 34 ≈ 7.5 columns.
        froqanc = Settings1.Default.aniw / ((2 + (Settings1.Default.aniw / 8)))
        ' Timer3 reads basxd(inx + loos), with inx up to width - 1 and loos rising by one per
        ' frame, so the table runs to width - 1 + endr.
        For inx = 0 To bmt.Width - 1 + endr
            basxd(inx) = Sin(Math.PI * (inx / (froqanc / 2))) * (lamda / 50)
            basxu(inx) = 1
        Next
        loos = 0
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer3.Enabled = True
    End Sub

    ''' <summary>
    ''' Works like Timer2_Tick, but columns are 0-based and the offset index moves by loos each
    ''' frame, so the wave scrolls one column per frame.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        If cr < endr - 1 Then
            cr += 1
            ProgressBar1.Value = cr
            Dim bmb As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
            bm2 = New Bitmap(1, Settings1.Default.anih)
            bmb.Dispose()
            bmb = rr(cr)
            bmout = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
            loos += 1
            With Graphics.FromImage(bmout)
                For inx = 0 To bmb.Width - 1
                    For iny = 0 To bmb.Height - 1
                        Dim pxcol As Color = bmb.GetPixel(inx, iny)
                        ' Rows beyond the column bitmap's height are skipped.
                        If iny < bm2.Height Then bm2.SetPixel(0, iny, pxcol)

                    Next
                    .ResetTransform()
                    .ScaleTransform(1, basxu(inx))
                    .TranslateTransform(0, 0, Drawing2D.MatrixOrder.Append)
                    .DrawImage(bm2, inx, basxd(inx + loos))
                Next
                .Dispose()
            End With
            bm2.Dispose()
            rro(cr) = bmout
        Else
            Timer3.Enabled = False
            ProgressBar1.Visible = False
            cr = 1
            Timer1.Enabled = True
            enab()
        End If
    End Sub

    ''' <summary>
    ''' Same sine tables as Button13, but sized from the height instead of the width; generation
    ''' then runs on Timer5.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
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
        Dim lamda As Single
        Dim bmt As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih)
        lamda = bmt.Height * (1 / 2 + (32 / bmt.Height))
        froqanc = Settings1.Default.aniw / ((2 + (Settings1.Default.aniw / 8)))
        For inx = 0 To bmt.Height - 1 + endr
            basxd(inx) = Sin(Math.PI * (inx / (froqanc / 2))) * (lamda / 50)
            basxu(inx) = 1
        Next
        loos = 0
        cr = 0
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = endr
        Timer5.Enabled = True

    End Sub
End Class
