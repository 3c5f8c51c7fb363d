' Builds the finished frames of an animation. It works on a list of stored frames, a frame bitmap
' and a background bitmap, all shared as fields of the form. FinishFrames runs once the frames are
' in rr(1) to rr(cr-1). For some colour settings it first marks pixels where a zero-red area meets
' a bright one, then grows those marks by more passes. It then points mybmp at each stored frame
' and calls DrawBorder, whose scroll counters move with every call, and finally starts Timer1.
' DrawBackground is separate: each call steps a speed counter and a frame number, then scales the
' matching numbered bitmap file into mybmp2.
Imports System.IO, System.Runtime.InteropServices
Imports System.Drawing.Imaging

Partial Public Class Form17
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the border into mybmp, which must be at least aniw by anih pixels. For the moving
    ''' pattern it first advances the scroll offset, unless dragging is set, then tiles the fbw by fbh
    ''' pattern along all four edges.
    ''' </summary>
    Function DrawBorder()
        Dim a, b, x, y As Integer
        ' These two ComboBox5 choices draw no border at all, so mybmp is left as it is.
        If ComboBox5.Text = "بدونه چهارچوب" Or ComboBox5.Text = "دستی" Then

        ElseIf ComboBox5.Text = "ثابت" Then
            ' Stores the colour in the shared textcolor field, so drawing this border also changes
            ' textcolor for any other code that reads it.
            textcolor = ColorDialog9.Color
            b = 1
            ' The counters run from 1 while pixel indices start at 0, hence the "- 1". This pass
            ' fills row 0 across the full width, so mybmp must be at least aniw pixels wide.
            For a = 1 To Settings1.Default.aniw
                mybmp.SetPixel(a - 1, b - 1, textcolor)
            Next
            ' With b set to anih, this pass fills the last row, index anih - 1.
            b = Settings1.Default.anih
            For a = 1 To Settings1.Default.aniw
                mybmp.SetPixel(a - 1, b - 1, textcolor)
            Next
            ' The next two passes fill column 0 and then column aniw - 1, so the result is a
            ' one-pixel frame around the aniw by anih area.
            a = 1
            For b = 1 To Settings1.Default.anih
                mybmp.SetPixel(a - 1, b - 1, textcolor)
            Next
            a = Settings1.Default.aniw
            For b = 1 To Settings1.Default.anih
                mybmp.SetPixel(a - 1, b - 1, textcolor)
            Next
        Else
            ' The loops below read borderPattern at every column from 0 to fbw - 1 and every row
            ' from 0 to fbh - 1, so the pattern must be at least that large once LoadBorderPattern
            ' returns.
            LoadBorderPattern()
            ' While dragging is set, the offset stays where it is, but the border is still drawn
            ' with that offset.
            If Not dragging Then
                ' frm_spedw counts calls, and frm_marw moves by one only when the count reaches
                ' the ComboBox6 value. With ComboBox6 at 3 and frm_spedw at 1, two calls raise it
                ' to 2 and then 3. The third call resets it to 1 and shifts the pattern by one
                ' column, so the border moves once every three calls.
                If ComboBox7.Text = "چپ گرد" Then
                    ' In this branch the offset counts up while it is below fbw and then jumps
                    ' back to 1. With fbw = 8 it runs 1, 2, up to 8, then 1 again. An offset of
                    ' fbw samples the same columns as 0, so the wrap shows no jump.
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
                    ' In this branch the offset counts down, and after reaching 0 it jumps to fbw
                    ' - 1. The offset therefore stays between 0 and fbw.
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
            ' Top edge: pattern row y goes to image row y, with row 0 on the outer edge. Copies of
            ' the pattern are laid left to right every fbw pixels, and each one starts frm_marw
            ' columns into the pattern.
            For y = 0 To fbh - 1
                For x = 0 To Settings1.Default.aniw Step fbw
                    Dim tileColour As Color
                    For b = 0 To fbw - 1
                        ' The sample column is (b + frm_marw) wrapped into the pattern. With fbw =
                        ' 8 and frm_marw = 3, b = 5 gives 8, which wraps to column 0. This holds
                        ' only while frm_marw is at most fbw, which the offset update keeps.
                        If (b + frm_marw) < fbw Then
                            tileColour = borderPattern.GetPixel(b + frm_marw, y)
                        Else
                            tileColour = borderPattern.GetPixel((b + frm_marw) - fbw, y)
                        End If

                        ' The last copy can reach past the right edge, because x runs up to aniw
                        ' itself. Pixels beyond aniw - 1 are skipped, and so are rows a pattern
                        ' taller than the image would add.
                        If ((x + b) < Settings1.Default.aniw) Then
                            If (y < Settings1.Default.anih) Then
                                mybmp.SetPixel((x + b), y, tileColour)
                            End If
                        End If
                    Next
                Next
            Next

            ' Bottom edge: the same strip turned 180 degrees. It runs right to left, with pattern
            ' row 0 on the last image row, so the pattern seems to flow on around the frame.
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
                            ' Keeps the row index anih - 1 - y at or above 0 when the pattern is
                            ' taller than the image.
                            If ((Settings1.Default.anih - y) > 0) Then
                                mybmp.SetPixel(Settings1.Default.aniw - (1 + x + b), Settings1.Default.anih - 1 - y, tileColour)
                            End If
                        End If
                    Next
                Next
            Next


            ' Right edge: pattern row y goes to column aniw - 1 - y, and the strip runs top to
            ' bottom. It is clipped against anih because it lies along the height. This edge and
            ' the left one are drawn after the top and bottom, so they overwrite the corner
            ' blocks.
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
                            mybmp.SetPixel(Settings1.Default.aniw - 1 - y, (x + b), tileColour)
                        End If
                    Next
                Next
            Next

            ' Left edge: pattern row y goes to column y, and the strip runs bottom to top. The
            ' pattern thus goes clockwise around all four sides, with its row 0 on the outer edge
            ' each time.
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
                            mybmp.SetPixel(y, Settings1.Default.anih - (1 + x + b), tileColour)
                        End If
                    Next
                Next
            Next
        End If
    End Function

    ''' <summary>
    ''' Steps the animated background by at most one frame per call and draws it into mybmp2. This
    ''' only happens when RadioButton6 is checked and ComboBox11 names a folder, not one of its
    ''' three non-animation choices.
    ''' </summary>
    Function DrawBackground()
        ' The Do block runs once, except when a missing frame restarts the sequence. Exit Do and
        ' Continue Do choose between those two outcomes.
        Do
            If RadioButton6.Checked Then
                If ComboBox11.Text <> "بدونه انیمیشن" Then
                    If ComboBox11.Text <> "swf" Then
                        If ComboBox11.Text <> "windows" Then
                            ' anispeed counts passes, and the frame number moves on only when the
                            ' count equals the ComboBox12 value. With ComboBox12 at 4, each frame
                            ' stays for four passes.
                            anispeed = anispeed + 1
                            If anispeed = ComboBox12.Text Then
                                anispeed = 0
                                ' Frame numbers run from 1 to 255. After 255 comes 1, so at most
                                ' 255 numbered files are used.
                                If anico < 255 Then
                                    anico = anico + 1
                                Else
                                    anico = 1
                                End If
                            End If
                            ' The path is relative, so the animation folder is looked up under the
                            ' process's current directory.
                            If File.Exists("animation/" + ComboBox11.Text + "/" + CStr(anico) + ".bmp") Then
                                ' backgroundFrame must already hold a bitmap before the first
                                ' call. The old one is disposed before the field takes the newly
                                ' loaded frame.
                                backgroundFrame.Dispose()
                                Me.backgroundFrame = New Bitmap("animation/" + ComboBox11.Text + "/" + CStr(anico) + ".bmp")
                                ' Frames wider than 512 or taller than 128 pixels are loaded but
                                ' not drawn, so mybmp2 keeps its earlier contents. The call still
                                ' ends here.
                                If backgroundFrame.Width <= 512 Then
                                    If backgroundFrame.Height <= 128 Then
                                        Dim g As Graphics = Graphics.FromImage(mybmp2)
                                        ' The scale factors stretch the frame to fill mybmp2
                                        ' exactly. A 256 by 64 frame drawn into a 512 by 128
                                        ' bitmap gets scaleX = 2 and scaleY = 2, so drawing at its
                                        ' own size covers the whole target.
                                        Dim scaleX As Single = mybmp2.Width / backgroundFrame.Width
                                        Dim scaleY As Single = mybmp2.Height / backgroundFrame.Height
                                        g.ResetTransform()
                                        g.ScaleTransform(scaleX, scaleY)
                                        g.TranslateTransform(0, 0, Drawing2D.MatrixOrder.Append)
                                        g.DrawImage(backgroundFrame, 0, 0, backgroundFrame.Width, backgroundFrame.Height)
                                        g.Dispose()
                                    End If
                                End If
                                Exit Do
                            End If
                            ' A missing file restarts the sequence: anico reaches 1 again after
                            ' ComboBox12 more passes. A missing first file leaves nothing to
                            ' restart, so the call ends with nothing drawn.
                            If anico = 1 Then Exit Do
                            ' Setting 0 means the next advance, made when anispeed again reaches
                            ' the ComboBox12 value, gives frame 1.
                            anico = 0
                            Continue Do
                        End If
                    End If
                End If
            End If
            ' This is reached when any of the four conditions fails, so those calls change no
            ' counter and draw nothing.
            Exit Do
        Loop
    End Function

    ''' <summary>
    ''' Finishes the stored frames: optional edge marking by colour setting, then a border on each
    ''' frame, then the timer is started.
    ''' </summary>
    Function FinishFrames()
        Dim x As Short
        ' Clears ra and enables GroupBox10 again before the frames are processed.
        ra = False
        GroupBox10.Enabled = True
        ' Every loop works on rr(1) to rr(endr - 1), so on entry cr must be one past the last
        ' stored frame.
        endr = cr
        ' x keeps the frame count for the border loop, because cr is reused as the loop variable
        ' below. Being a Short, it overflows above 32767.
        x = endr
        ' colort 0 marks edges by the red channel only, and colort 2 by all three channels. Any
        ' other value leaves the frames untouched here, and only the borders are added.
        If Settings1.Default.colort = 0 Then
            ' A setting of 0 skips outlining entirely. Otherwise its value sets the total number
            ' of marking passes.
            If NumericUpDown1.Value <> 0 Then
                For cr = 1 To endr - 1
                    mybmp3 = rr(cr)
                    Dim rec As New Rectangle(0, 0, mybmp3.Width, mybmp3.Height)
                    ' Locking as 24 bits per pixel gives three bytes per pixel, whatever format
                    ' the stored frame has.
                    Dim bmData As System.Drawing.Imaging.BitmapData = mybmp3.LockBits(rec, System.Drawing.Imaging.ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb)
                    Dim scan0 As IntPtr = bmData.Scan0
                    Dim p As Integer
                    ' p equals the padded row length times the height. Width 5 gives 15 + 1 = 16
                    ' bytes per row, which is width * 3 rounded up to a multiple of 4, as GDI+
                    ' pads 24-bit rows.
                    p = mybmp3.Width * mybmp3.Height * 3
                    p += (mybmp3.Width Mod 4) * mybmp3.Height
                    Dim img(p - 1) As Byte
                    Runtime.InteropServices.Marshal.Copy(scan0, img, 0, p)
                    ' Same padded length as used for p: width 6 gives 18 + 2 = 20 and width 7
                    ' gives 21 + 3 = 24. The buffer is indexed by rows of this length.
                    Dim stride As Integer = mybmp3.Width Mod 4 + mybmp3.Width * 3
                    ' The last image row is left out, so the pixel below (pixelLocation + stride)
                    ' is always inside the buffer.
                    Dim height As Integer = mybmp3.Height - 1
                    For row As Integer = 0 To height - 1
                        Dim pos As Integer = stride * row
                        ' col stops at stride - 6, which leaves out each row's last pixel, so the
                        ' pixel to the right (+3) exists. With width 5 (stride 16), col takes 0,
                        ' 3, 6 and 9, which are pixels 0 to 3.
                        For col As Integer = 0 To stride - 6 Step 3
                            Dim pixelLocation As Integer = col + pos
                            ' In this layout byte +2 is red, +1 green and +0 blue. Here a pixel
                            ' with no red, whose right neighbour has red above 5, is marked.
                            If img(pixelLocation + 2) = 0 Then
                                If img(pixelLocation + 2 + 3) > 5 Then
                                    ' Marks are written as 1 rather than 0, so a marked pixel no
                                    ' longer counts as zero-red. It counts as above 0 in the
                                    ' growth passes.
                                    img(pixelLocation + 2) = 1
                                    img(pixelLocation + 1) = 1
                                    img(pixelLocation + 0) = 1
                                End If
                            End If
                            ' The reverse case marks a bright pixel whose right neighbour has no
                            ' red. Between them, the four tests mark the left or upper pixel of
                            ' every dark/bright pair, on whichever side it lies.
                            If img(pixelLocation + 2 + 3) = 0 Then
                                If img(pixelLocation + 2) > 5 Then
                                    img(pixelLocation + 2) = 1
                                    img(pixelLocation + 1) = 1
                                    img(pixelLocation + 0) = 1
                                End If
                            End If

                            If img(pixelLocation + 2) = 0 Then
                                If img(pixelLocation + 2 + stride) > 5 Then
                                    img(pixelLocation + 2) = 1
                                    img(pixelLocation + 1) = 1
                                    img(pixelLocation + 0) = 1
                                End If
                            End If
                            If img(pixelLocation + 2) > 5 Then
                                If img(pixelLocation + 2 + stride) = 0 Then
                                    img(pixelLocation + 2) = 1
                                    img(pixelLocation + 1) = 1
                                    img(pixelLocation + 0) = 1
                                End If
                            End If
                        Next
                    Next
                    ' Runs NumericUpDown1 - 1 growth passes, so the edge pass plus these make
                    ' NumericUpDown1 passes in total. A value of 3 gives two growth passes, and 1
                    ' gives none.
                    For d As Decimal = 0 To NumericUpDown1.Value - 2
                        For row As Integer = 0 To height - 1
                            Dim pos As Integer = stride * row
                            For col As Integer = 0 To stride - 6 Step 3
                                Dim pixelLocation As Integer = col + pos
                                ' A zero-red pixel becomes 1 if its right or lower neighbour has
                                ' any red. In one pass only the right and lower neighbours are
                                ' read, and they are not yet changed, so marks grow one pixel up
                                ' and left each pass.
                                If img(pixelLocation + 2) = 0 Then
                                    If img(pixelLocation + 2 + 3) > 0 Then
                                        img(pixelLocation + 2) = 1
                                        img(pixelLocation + 1) = 1
                                        img(pixelLocation + 0) = 1
                                    End If
                                End If
                                If img(pixelLocation + 2) = 0 Then
                                    If img(pixelLocation + 2 + stride) > 0 Then
                                        img(pixelLocation + 2) = 1
                                        img(pixelLocation + 1) = 1
                                        img(pixelLocation + 0) = 1
                                    End If
                                End If

                            Next
                        Next
                    Next
                    ' The edited bytes must go back before UnlockBits, or the changes never reach
                    ' the bitmap.
                    Runtime.InteropServices.Marshal.Copy(img, 0, scan0, p)
                    mybmp3.UnlockBits(bmData)
                    rr(cr) = mybmp3
                Next
            End If
        ElseIf Settings1.Default.colort = 2 Then
            If NumericUpDown1.Value <> 0 Then
                For cr = 1 To endr - 1
                    mybmp3 = rr(cr)
                    Dim rec As New Rectangle(0, 0, mybmp3.Width, mybmp3.Height)
                    Dim bmData As System.Drawing.Imaging.BitmapData = mybmp3.LockBits(rec, System.Drawing.Imaging.ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb)
                    Dim scan0 As IntPtr = bmData.Scan0
                    Dim p As Integer
                    p = mybmp3.Width * mybmp3.Height * 3
                    p += (mybmp3.Width Mod 4) * mybmp3.Height
                    Dim img(p - 1) As Byte
                    Runtime.InteropServices.Marshal.Copy(scan0, img, 0, p)
                    Dim stride As Integer = mybmp3.Width Mod 4 + mybmp3.Width * 3
                    Dim height As Integer = mybmp3.Height - 1
                    For row As Integer = 0 To height - 1
                        Dim pos As Integer = stride * row
                        For col As Integer = 0 To stride - 6 Step 3
                            Dim pixelLocation As Integer = col + pos
                            If img(pixelLocation + 2) = 0 Then
                                If img(pixelLocation + 2 + 3) > 5 Then
                                    img(pixelLocation + 2) = 1
                                    img(pixelLocation + 1) = 1
                                    img(pixelLocation + 0) = 1
                                End If
                            End If
                            If img(pixelLocation + 2 + 3) = 0 Then
                                If img(pixelLocation + 2) > 5 Then
                                    img(pixelLocation + 2) = 1
                                    img(pixelLocation + 1) = 1
                                    img(pixelLocation + 0) = 1
                                End If
                            End If
                            If img(pixelLocation + 2) = 0 Then
                                If img(pixelLocation + 2 + stride) > 5 Then
                                    img(pixelLocation + 2) = 1
                                    img(pixelLocation + 1) = 1
                                    img(pixelLocation + 0) = 1
                                End If
                            End If
                            If img(pixelLocation + 2) > 5 Then
                                If img(pixelLocation + 2 + stride) = 0 Then
                                    img(pixelLocation + 2) = 1
                                    img(pixelLocation + 1) = 1
                                    img(pixelLocation + 0) = 1
                                End If
                            End If
                        Next
                    Next
                    ' Green pass: the same four tests on byte +1, still marking all three channels
                    ' with 1.
                    For row As Integer = 0 To height - 1
                        Dim pos As Integer = stride * row
                        For col As Integer = 0 To stride - 6 Step 3
                            Dim pixelLocation As Integer = col + pos
                            If img(pixelLocation + 1) = 0 Then
                                If img(pixelLocation + 1 + 3) > 5 Then
                                    img(pixelLocation + 2) = 1
                                    img(pixelLocation + 1) = 1
                                    img(pixelLocation + 0) = 1
                                End If
                            End If
                            If img(pixelLocation + 1 + 3) = 0 Then
                                If img(pixelLocation + 1) > 5 Then
                                    img(pixelLocation + 2) = 1
                                    img(pixelLocation + 1) = 1
                                    img(pixelLocation + 0) = 1
                                End If
                            End If
                            If img(pixelLocation + 1) = 0 Then
                                If img(pixelLocation + 1 + stride) > 5 Then
                                    img(pixelLocation + 2) = 1
                                    img(pixelLocation + 1) = 1
                                    img(pixelLocation + 0) = 1
                                End If
                            End If
                            If img(pixelLocation + 1) > 5 Then
                                If img(pixelLocation + 1 + stride) = 0 Then
                                    img(pixelLocation + 2) = 1
                                    img(pixelLocation + 1) = 1
                                    img(pixelLocation + 0) = 1
                                End If
                            End If
                        Next
                    Next
                    ' Blue pass: the same four tests on byte +0.
                    For row As Integer = 0 To height - 1
                        Dim pos As Integer = stride * row
                        For col As Integer = 0 To stride - 6 Step 3
                            Dim pixelLocation As Integer = col + pos
                            If img(pixelLocation + 0) = 0 Then
                                If img(pixelLocation + 0 + 3) > 5 Then
                                    img(pixelLocation + 2) = 1
                                    img(pixelLocation + 1) = 1
                                    img(pixelLocation + 0) = 1
                                End If
                            End If
                            If img(pixelLocation + 0 + 3) = 0 Then
                                If img(pixelLocation + 0) > 5 Then
                                    img(pixelLocation + 2) = 1
                                    img(pixelLocation + 1) = 1
                                    img(pixelLocation + 0) = 1
                                End If
                            End If
                            If img(pixelLocation + 0) = 0 Then
                                If img(pixelLocation + 0 + stride) > 5 Then
                                    img(pixelLocation + 2) = 1
                                    img(pixelLocation + 1) = 1
                                    img(pixelLocation + 0) = 1
                                End If
                            End If
                            If img(pixelLocation + 0) > 5 Then
                                If img(pixelLocation + 0 + stride) = 0 Then
                                    img(pixelLocation + 2) = 1
                                    img(pixelLocation + 1) = 1
                                    img(pixelLocation + 0) = 1
                                End If
                            End If
                        Next
                    Next
                    ' Growth here reads and writes only the red byte, so a grown pixel gets red 1
                    ' and keeps its green and blue values.
                    For d As Decimal = 0 To NumericUpDown1.Value - 2
                        For row As Integer = 0 To height - 1
                            Dim pos As Integer = stride * row
                            For col As Integer = 0 To stride - 6 Step 3
                                Dim pixelLocation As Integer = col + pos
                                If img(pixelLocation + 2) = 0 Then
                                    If img(pixelLocation + 2 + 3) > 0 Then
                                        img(pixelLocation + 2) = 1
                                    End If
                                End If
                                If img(pixelLocation + 2) = 0 Then
                                    If img(pixelLocation + 2 + stride) > 0 Then
                                        img(pixelLocation + 2) = 1
                                    End If
                                End If
                            Next
                        Next
                    Next
                    Runtime.InteropServices.Marshal.Copy(img, 0, scan0, p)
                    mybmp3.UnlockBits(bmData)
                    rr(cr) = mybmp3
                Next
            End If
        End If
        ' Borders go on after outlining, so the edge passes never see border pixels. Each DrawBorder call
        ' also advances the moving pattern through its speed counter, so consecutive stored frames
        ' carry successively shifted borders.
        For cr = 1 To x - 1
            ' mybmp now refers to the stored frame, so DrawBorder draws straight into rr(cr).
            mybmp = rr(cr)
            DrawBorder()
            rr(cr) = mybmp
        Next
        ' Timer1 starts only after every stored frame has been outlined and bordered.
        Timer1.Enabled = True
        ' The border loop leaves cr at x. Setting it back to 1 makes later use of cr start at the
        ' first stored frame.
        cr = 1
    End Function
End Class
