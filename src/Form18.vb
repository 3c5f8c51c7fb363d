' Renders a line of text into a series of fixed-size bitmaps for an animation preview, and lets
' the user move the text by dragging. BuildFrames loops, stepping the text position by the mode
' chosen in ComboBox1 and drawing one frame per pass into rr. The loop ends when FinishFrames
' stops it; FinishFrames can also trace an outline on each stored frame's pixels, and it turns
' Timer1 back on. After Load, one-shot timers finish setting up: Timer20 builds the colour strip,
' Timer21 fills the pattern lists, and Timer10 sizes the preview and places the text, then hands
' off to Timer4, which recomputes the motion bounds from the measured text and rebuilds. The
' dialog, colour-strip and option handlers only enable Timer4, while the drag handlers rebuild
' directly on each mouse move.
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

Partial Public Class Form18
    Inherits System.Windows.Forms.Form

    Friend WithEvents Timer21 As System.Windows.Forms.Timer
    Friend WithEvents ColorDialog9 As System.Windows.Forms.ColorDialog
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Outline thickness: 0 turns outlining off in FinishFrames, and each unit above 1 adds one
    ''' more growing pass.
    ''' </summary>
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Shown only in colour mode 0, where Timer10 sets it from the srgb setting.
    ''' </summary>
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Colour every frame is cleared to before the text is drawn; Timer20 sets it to black.
    ''' </summary>
    Private MyBackColor As Color
    ''' <summary>
    ''' righ is the text's horizontal offset in frame pixels; rotx and roty are the pivot passed to
    ''' RotateAt.
    ''' </summary>
    Dim righ, rotx, roty As Single
    ''' <summary>
    ''' up is the vertical offset, applied negated, so raising it moves the text toward the top of
    ''' the frame.
    ''' </summary>
    Dim up, sizx, sizy As Single
    Dim mybmp As Bitmap
    ''' <summary>
    ''' Frames still to render in the "ثابت" mode; BuildFrames counts it down and finishes the build
    ''' when it reaches 0.
    ''' </summary>
    Dim sab As Short
    Dim frigh, fup As Boolean
    ''' <summary>
    ''' upp and righp hold the position that MouseDown restores into up and righ; vreb and Timer10
    ''' set them, and a drag updates them step by step.
    ''' </summary>
    Dim upp As Single
    Dim righp As Single
    ''' <summary>
    ''' Whole-number copies of the position: the drag handlers step them by 1 per mouse event, and
    ''' the moving modes copy each new position into them.
    ''' </summary>
    Dim mrl, mud As Integer
    ''' <summary>
    ''' The frame FinishFrames is currently outlining.
    ''' </summary>
    Dim frame As Bitmap
    ''' <summary>
    ''' While True, BuildFrames keeps adding frames; FinishFrames clears it.
    ''' </summary>
    Dim ra As Boolean
    ''' <summary>
    ''' Rendered frames, filled from index 1.
    ''' </summary>
    Dim rr() As Bitmap
    ''' <summary>
    ''' After a build, frames 1 to endr - 1 are the processed ones and cr equals endr; during a
    ''' build, cr is the slot the next frame goes into.
    ''' </summary>
    Dim endr, cr As Short
    ''' <summary>
    ''' Step per pass, in frame pixels, for the moving modes.
    ''' </summary>
    Dim speed As Byte
    Dim bakpros As Boolean
    ''' <summary>
    ''' ofx1 and ofy1 are the preview box's top-left corner, chosen in Timer10 so that the box is
    ''' centred on (518, 141).
    ''' </summary>
    Dim ofx, ofy, ofx1, ofy1 As Short
    ''' <summary>
    ''' Last pointer position seen during a drag, in units of two pixels.
    ''' </summary>
    Dim xm, ym As Short
    Dim dragging As Boolean
    Dim uop As Boolean
    ''' <summary>
    ''' Motion bounds: the moving modes run righ between hl and hr and up between hd and hu,
    ''' wrapping to the opposite bound at the end of a run.
    ''' </summary>
    Dim hr, hl, hu, hd As Integer
    ''' <summary>
    ''' Folder prefix for the numbered .leds work files.
    ''' </summary>
    Dim work As String
    ''' <summary>
    ''' When edit is True, Timer10 keeps the given position and Timer4 skips its rebuild; vreb sets
    ''' edit and edit_sav to the same value.
    ''' </summary>
    Dim noef, edit, edit_sav As Boolean
    Dim fold As Byte

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Stores the motion bounds, the start position and the flags that Timer10, Timer4 and
    ''' MouseDown read. rrp and uup become both the saved position (righp, upp) and the drag
    ''' counters (mrl, mud). With editt True, these values stay in force until a drag on PictureBox1
    ''' recomputes the bounds, because the drag handlers rebuild whatever edit holds.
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

    ''' <summary>
    ''' Disposing the form as it closes also disposes its child controls.
    ''' </summary>
    Private Sub Form18_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Builds a first set of frames synchronously, then starts the one-shot timers that finish
    ''' setting up the form.
    ''' </summary>
    Private Sub Form18_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.CenterToScreen()
        ' The frame tables hold up to 10000 frames, as Form17's rr does. The effect tables hold one
        ' row of the larger side for every frame and two more, the most the sweep presets
        ' (Button26, Button27, Button44, Button45) fill: (endr + 2) * aniw entries.
        ReDim rr(10000)
        ReDim rro(10000)
        ReDim basxd((UBound(rr) + 2) * Math.Max(Settings1.Default.aniw, Settings1.Default.anih))
        ReDim basxu(UBound(basxd))

        ' When the first work file is not found in the saved work folder, the work folder setting
        ' is reset to the work subfolder of the startup folder.
        If System.IO.File.Exists(Settings1.Default.work & 1 & ".leds") = False Then
            ' The setting is used as a prefix: work & 1 & ".leds" with work ending in \work\ gives
            ' ...\work\1.leds, so the setting has to end with a separator, as this reset value
            ' does.
            Settings1.Default.work = Application.StartupPath & "\work\"
            work = Settings1.Default.work
        Else
            work = Settings1.Default.work
        End If

        ' A fresh build starts at slot 1 with ra set. This call runs before any timer below is
        ' enabled, so it uses whatever the controls and fields hold before Timer10 places the
        ' text.
        ra = True
        cr = 1
        BuildFrames()

        ' Timer20 sets the colours, Timer10 sizes the preview and places the text, and Timer21
        ' fills the lists; each one disables itself on its first tick.
        Timer20.Enabled = True

        Timer10.Enabled = True
        Timer21.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs once after Load. It sizes the preview box for the sign and, unless editing, chooses the
    ''' text scale and starting position, then hands the rebuild to Timer4.
    ''' </summary>
    Private Sub Timer10_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer10.Tick
        If Settings1.Default.colort = 0 Then
            CheckBox1.Visible = True
            CheckBox1.Checked = Settings1.Default.srgb
        Else
            CheckBox1.Visible = False
        End If

        ' Example: aniw 96 gives 96 \ 24 = 4, then 4 \ 2 = 2. Widths under 48 give 0, which the
        ' next line raises to 1.
        ComboBox2.Text = (Settings1.Default.aniw \ 24) \ 2

        If ComboBox2.Text = 0 Then ComboBox2.Text = 1

        ' These locals set only the preview zoom. The fields with the same names, read by BuildFrames's
        ' Scale, are separate.
        Dim sizx, sizy As Short

        ' Preview zoom per frame pixel: mode 0 uses 2, or 1 above 256 pixels wide; the other modes
        ' use 4, or 2 above 128 pixels wide.
        If Settings1.Default.colort = 0 Then

            If Settings1.Default.aniw > 256 Then
                sizx = 1
                sizy = 1
            Else
                sizx = 2
                sizy = 2
            End If

        Else
            If Settings1.Default.aniw > 128 Then
                sizx = 2
                sizy = 2
            Else
                sizx = 4
                sizy = 4
            End If
        End If

        fup = True
        frigh = True
        ofy = 131 - Settings1.Default.anih / sizy
        Me.PictureBox1.Height = Settings1.Default.anih * sizy
        ' Centres the box vertically on y = 141: anih 32 at zoom 2 gives height 64 and top 141 -
        ' 32 = 109.
        ofy1 = 141 - (Settings1.Default.anih / 2) * sizy
        Me.PictureBox1.Location = New Point(ofx1, ofy1)


        ofx = 730 - Settings1.Default.aniw / sizx
        Me.PictureBox1.Width = Settings1.Default.aniw * sizx
        ' Centres the box horizontally on x = 518 the same way: aniw 96 at zoom 2 gives width 192
        ' and left 518 - 96 = 422.
        ofx1 = 518 - (Settings1.Default.aniw / 2) * sizx
        Me.PictureBox1.Location = New Point(ofx1, ofy1)

        If edit = False Then

            Dim aniw, anih As Short
            Dim r1, r2 As Int32
            aniw = Settings1.Default.aniw
            anih = Settings1.Default.anih
            ' r2 is aniw \ 8 + aniw \ 9; for example, 96 gives 12 + 10 = 22. It goes into
            ' NumericUpDown8 only when above 1; otherwise r2 stays 0.
            If (aniw \ 8 + aniw \ 9) > 1 Then
                r2 = aniw \ 8 + aniw \ 9
                Me.NumericUpDown8.Value = r2
            End If

            ' r1 uses three terms: anih 16 gives 2 + 1 + 3 = 6.
            If (anih \ 8 + anih \ 9 + anih \ 5) > 1 Then
                r1 = anih \ 8 + anih \ 9 + anih \ 5
                Me.NumericUpDown26.Value = r1
            End If

            If (aniw \ 8 + aniw \ 9) > 1 Then
                r2 = aniw \ 8 + aniw \ 9
            End If

            If (anih \ 8 + anih \ 9 + anih \ 5) > 1 Then
                r1 = anih \ 8 + anih \ 9 + anih \ 5
            End If

            ' When both are at least 1, both controls get the smaller value, so the example puts 6
            ' in each. If either stayed 0, the controls keep what the lines above gave them.
            If r1 >= 1 Then
                If r2 >= 1 Then
                    If r1 > r2 Then
                        Me.NumericUpDown8.Value = r2
                        Me.NumericUpDown26.Value = r2
                    Else
                        Me.NumericUpDown8.Value = r1
                        Me.NumericUpDown26.Value = r1
                    End If
                End If
            End If

            ' Start position is half the width less twice NumericUpDown8, for example 96 / 2 - 6 *
            ' 2 = 36. up becomes -(16 / 20) = -0.8 for anih 16. Both are saved in righp and upp
            ' for MouseDown.
            righ = Settings1.Default.aniw / 2 - (NumericUpDown8.Value * 2)
            righp = righ

            up = -(Settings1.Default.anih / 20)
            upp = up
        End If

        ' Timer4 rebuilds with the new values on its next tick; Timer10 turns itself off so this
        ' runs only once.
        Timer4.Enabled = True
        Timer10.Enabled = False
        Me.PictureBox1.Visible = True

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        ' Restores the saved position, rounded to whole numbers in mrl and mud, and switches to
        ' the "ثابت" mode, so each rebuild during the drag makes static frames at the dragged
        ' position.
        righ = righp
        up = upp
        mrl = righp
        mud = upp
        dragging = True
        uop = True
        ComboBox1.Text = "ثابت"

        ' Coordinates are halved so the drag works in two-pixel steps; MouseMove compares against
        ' these.
        xm = e.X \ 2
        ym = e.Y \ 2

    End Sub
    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        If dragging = True Then
            ' Timer1 gets a 1 ms interval while dragging; any move without the button down sets it
            ' back to 40 ms.
            Timer1.Interval = 1

            ' Each event moves the position by one unit per axis at most, however far the pointer
            ' went: from x = 10 to x = 30, xm goes from 5 to 15 but mrl rises only by 1.
            If e.X \ 2 - xm > 0 Then
                mrl += 1
                xm = e.X \ 2
                righ = mrl
                righp = mrl
            End If

            If e.X \ 2 - xm < 0 Then
                mrl -= 1
                xm = e.X \ 2
                righ = mrl
                righp = mrl
            End If

            ' Moving the pointer up raises mud, which matches the negated up in BuildFrames.
            If e.Y \ 2 - ym < 0 Then
                mud += 1
                ym = e.Y \ 2
                up = mud
                upp = mud
            End If

            If e.Y \ 2 - ym > 0 Then
                mud -= 1
                ym = e.Y \ 2
                up = mud
                upp = mud
            End If
        End If

        ' Recomputes the bounds from the text's size, measured with FontDialog1's font, and
        ' rebuilds at once rather than through Timer4, so the preview follows the pointer.
        If dragging = True Then

            Dim measuredText As String
            measuredText = Me.TextBox8.Text
            Dim myFont As Font
            myFont = Me.FontDialog1.Font
            Dim textSize As Size
            textSize = System.Windows.Forms.TextRenderer.MeasureText(measuredText, myFont)


            ' hl lies left of 0 by the measured width times NumericUpDown8 / 7, plus
            ' NumericUpDown8: width 70 with 6 gives -(60 + 6) = -66. hr is the width of the last
            ' mybmp, so BuildFrames must already have made one.
            hl = -((textSize.Width * NumericUpDown8.Value / 7) + NumericUpDown8.Value)
            hr = mybmp.Width
            ' With text height 20, NumericUpDown26 at 6 and anih 16, this gives hd = -(12 + 128) =
            ' -140 and hu = 24 + 6 = 30.
            hd = -((textSize.Height * NumericUpDown26.Value / 10) + Settings1.Default.anih * 8)
            hu = ((textSize.Height * NumericUpDown26.Value / 5) + NumericUpDown26.Value)
            Dim anih, aniw As Short
            anih = Settings1.Default.anih
            aniw = Settings1.Default.aniw
            ' The pivot is the bottom middle of the measured text.
            rotx = textSize.Width / 2
            roty = textSize.Height
            ra = True
            cr = 1
            BuildFrames()
        Else
            Timer1.Interval = 40
        End If
    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        dragging = False
        uop = False
        ' Gives the "ثابت" mode NumericUpDown4 * 20 frames (for example, 3 gives 60) for the
        ' rebuild that Timer4 runs on its next tick.
        sab = NumericUpDown4.Value * 20
        Timer4.Enabled = True

    End Sub

    ''' <summary>
    ''' Deferred rebuild: unless editing, recomputes the bounds and refills rr from slot 1. It then
    ''' turns itself off and starts Timer11.
    ''' </summary>
    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        If edit = False Then
            Timer1.Enabled = False
            Dim measuredText As String
            measuredText = Me.TextBox8.Text
            Dim myFont As Font
            myFont = Me.FontDialog1.Font
            Dim textSize As Size
            textSize = System.Windows.Forms.TextRenderer.MeasureText(measuredText, myFont)


            hl = -((textSize.Width * NumericUpDown8.Value / 7) + NumericUpDown8.Value)
            hr = mybmp.Width
            ' Unlike the drag formula, hd here is -(text height / 10) * anih; height 20 and anih
            ' 16 give -32.
            hd = -((textSize.Height / 10) * Settings1.Default.anih)
            hu = ((textSize.Height * (NumericUpDown26.Value / 5)) + NumericUpDown26.Value)
            Dim anih, aniw As Short
            anih = Settings1.Default.anih
            aniw = Settings1.Default.aniw
            rotx = textSize.Width / 2
            roty = textSize.Height
            ra = True
            cr = 1
            BuildFrames()
        End If
        Timer4.Enabled = False
        Timer11.Enabled = True
    End Sub

    ''' <summary>
    ''' This fills rr from index 1 with one bitmap per step until FinishFrames clears ra. It also stops
    ''' early if ComboBox1 has not been created.
    ''' </summary>
    Sub BuildFrames()
        Timer1.Enabled = False
        Do While ra = True

            ' Leaving here does not clear ra, so the next call starts the loop again.
            If Me.ComboBox1.Created = False Then
                Exit Do
            End If

            ' Static mode: sab passes each store a frame at the current position, and the pass
            ' after them finishes the build. For example, sab = 40 stores frames 1 to 40 and
            ' FinishFrames sets endr to 41, leaving sab at 0.
            If ComboBox1.Text = "ثابت" Then
                If sab = 0 Then
                    FinishFrames()
                Else
                    sab -= 1
                End If
            End If

            ' Each moving mode steps by speed until it reaches its bound. It then calls FinishFrames and
            ' wraps the position to the opposite bound.
            If ComboBox1.Text = "چپ به راست" Then
                ' Rightward run: righ rises by speed and each frame is drawn at the new value.
                ' From 36 to hr 96 at speed 4, slots 1 to 15 show 40, 44, ..., 96; the 16th pass
                ' finishes with endr 16 and draws at hl.
                If righ < hr Then
                    righ += speed
                    frigh = True
                    mrl = righ
                Else
                    FinishFrames()
                    righ = hl
                End If
            End If

            ' The leftward run mirrors this from righ down to hl, wrapping to hr. FinishFrames
            ' does not read righ, so setting it before or after the call gives the same frames.
            If ComboBox1.Text = "راست به چپ" Then
                If righ > hl Then
                    righ -= speed
                    frigh = True
                    mrl = righ
                Else
                    righ = hr
                    FinishFrames()
                End If
            End If

            ' Lowering up moves the text down because the translation uses -up. The run ends at hd
            ' and wraps to hu; the rising run below is its mirror.
            If ComboBox1.Text = "بالا به پایین" Then
                If up > hd Then
                    up -= speed
                    fup = True
                    mud = up
                Else
                    up = hu
                    FinishFrames()
                End If
            End If

            If ComboBox1.Text = "پایین به بالا" Then
                If up < hu Then
                    up += speed
                    fup = True
                    mud = up
                Else
                    up = hd
                    FinishFrames()
                End If
            End If


            ' FinishFrames can run in the middle of a pass. The rest of that pass still renders and
            ' stores into rr(cr), and FinishFrames has left cr at endr, just past the frames it holds.
            mybmp = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
            ' Each pass makes a new bitmap, so every rr slot holds its own image. mybmp ends as
            ' the last one drawn, which the bound formulas read for hr.
            Dim g As Graphics
            Dim m As New Matrix
            g = Graphics.FromImage(mybmp)

            ' Scale is prepended to the translation, so text coordinates are first scaled by sizx
            ' / 10 and sizy / 10, then moved by (righ, -up) in unscaled frame pixels.
            m.Translate(righ, -up, MatrixOrder.Append)
            m.Scale(sizx / 10, sizy / 10)
            ' An angle of 0 leaves the matrix unchanged.
            m.RotateAt(0, New PointF(rotx, roty))
            g.Transform = m
            Dim drawnText As String
            Dim brush As SolidBrush
            If Me.CheckBox3.Checked = True Then
                drawnText = Persia.Number.ConvertToPersian(TextBox8.Text)
            Else
                drawnText = TextBox8.Text
            End If
            brush = New SolidBrush(ColorDialog1.Color)
            g.Clear(Me.MyBackColor)
            ' The text is drawn at 16 pixels in the chosen font's family and style; the dialog's
            ' own size only feeds the measurements for the bounds.
            Dim myFont As New Font(FontDialog1.Font.Name, 16, FontDialog1.Font.Style, GraphicsUnit.Pixel)
            g.DrawString(drawnText, myFont, brush, 0, 0)
            myFont.Dispose()
            brush.Dispose()
            m.Dispose()
            g.Dispose()
            ' The slot takes the bitmap reference, then cr advances to the next slot.
            rr(cr) = mybmp


            cr += 1
        Loop
    End Sub

    ''' <summary>
    ''' Ends a build. It fixes endr at the current slot, outlines frames 1 to endr - 1 when
    ''' NumericUpDown2 is not 0 and the colour mode is 0 or 2, and returns cr to endr. Any other
    ''' mode, or an outline count of 0, leaves the frames as drawn.
    ''' </summary>
    Sub FinishFrames()
        ' Clearing ra lets BuildFrames finish its current pass and then leave the loop.
        ra = False
        Me.GroupBox10.Enabled = True

        endr = cr


        If Settings1.Default.colort = 0 Then
            If Me.NumericUpDown2.Value <> 0 Then

                cr = 1
                ' Frames 1 to endr - 1 are the ones BuildFrames stored before this call.
                Do While cr <= endr - 1
                    frame = rr(cr)

                    ' Locking as 24bpp gives three bytes per pixel in blue, green, red order, so
                    ' po + 2 is the red byte, po + 1 green and po blue.
                    Dim PC As System.Drawing.Imaging.PixelFormat = Drawing.Imaging.PixelFormat.Format24bppRgb
                    Dim size As New Rectangle(0, 0, frame.Width, frame.Height)
                    Dim bmpData As System.Drawing.Imaging.BitmapData = frame.LockBits(size, Drawing.Imaging.ImageLockMode.ReadWrite, PC)
                    Dim map As IntPtr = bmpData.Scan0
                    Dim tsize As Integer
                    ' tsize is the last index of a buffer holding the whole locked image. A 24bpp
                    ' row is padded to a multiple of 4 bytes, and that padding equals width Mod 4,
                    ' so the buffer is height rows of 3 * width + width Mod 4 bytes.
                    tsize = ((frame.Width * frame.Height * 3) + ((frame.Width Mod 4) * frame.Height)) - 1

                    Dim outn(0 To tsize) As Byte ' مقادیر تمام بیت‌ها در این آرایه قرار میگیرند
                    Marshal.Copy(map, outn, 0, tsize + 1)
                    Dim po, pso As Integer
                    ' lx is that padded row length: width 30 gives 90 + 2 = 92, the next multiple
                    ' of 4, so po + lx is the same pixel one row down.
                    Dim lx As Integer = (frame.Width Mod 4) + (frame.Width * 3)


                    Dim hmax As Integer = frame.Height - 1
                    Dim h, w As Integer


                    ' Every pixel is compared with its right and lower neighbours, so the loops
                    ' stop one row short and keep po + 5 and po + 2 + lx inside outn.
                    For h = 0 To hmax - 1 ' پیمایش H تا ارتفاع تصویر
                        pso = lx * h
                        For w = 0 To lx - 6 Step 3 'پیمایش W تا عرض تصویر ضرب در سه چون هر عرض || 3 بیت خواهد بود
                            po = w + pso
                            ' First pass, on red: where a dark pixel (0) meets a lit one (above 5)
                            ' to the right or below, the pixel at po becomes 1 in all channels,
                            ' whichever side it is on. Ignoring lower rows, 0, 200, 200, 0 becomes
                            ' 1, 200, 1, 0. The checks run in order on one pixel, and 1 is neither
                            ' 0 nor above 5, so later checks skip a pixel that an earlier check
                            ' changed.
                            If outn(po + 2) = 0 Then
                                If outn(po + 2 + 3) > 5 Then
                                    outn(po + 2) = 1
                                    outn(po + 1) = 1
                                    outn(po) = 1
                                End If
                            End If
                            If outn(po + 2 + 3) = 0 Then
                                If outn(po + 2) > 5 Then
                                    outn(po + 2) = 1
                                    outn(po + 1) = 1
                                    outn(po) = 1
                                End If
                            End If
                            If outn(po + 2) = 0 Then
                                If outn(po + 2 + lx) > 5 Then
                                    outn(po + 2) = 1
                                    outn(po + 1) = 1
                                    outn(po) = 1
                                End If
                            End If
                            If outn(po + 2) > 5 Then
                                If outn(po + 2 + lx) = 0 Then
                                    outn(po + 2) = 1
                                    outn(po + 1) = 1
                                    outn(po) = 1
                                End If
                            End If


                        Next
                    Next

                    ' NumericUpDown2 - 1 more passes follow (3 gives 2). Each turns a red-0 pixel
                    ' into 1 when its right or lower neighbour is non-zero, so the mark grows one
                    ' pixel left and up per pass: 0, 0, 1, 200 becomes 0, 1, 1, 200 and then 1, 1,
                    ' 1, 200.
                    For c As Decimal = 0 To Me.NumericUpDown2.Value - 2
                        For h = 0 To hmax - 1 ' پیمایش H تا ارتفاع تصویر
                            pso = lx * h
                            For w = 0 To lx - 6 Step 3 'پیمایش W تا عرض تصویر ضرب در سه چون هر عرض || 3 بیت خواهد بود
                                po = w + pso
                                If outn(po + 2) = 0 Then
                                    If outn(po + 2 + 3) > 0 Then
                                        outn(po + 2) = 1
                                        outn(po + 1) = 1
                                        outn(po) = 1
                                    End If
                                End If
                                If outn(po + 2) = 0 Then
                                    If outn(po + 2 + lx) > 0 Then
                                        outn(po + 2) = 1
                                        outn(po + 1) = 1
                                        outn(po) = 1
                                    End If
                                End If


                            Next
                        Next
                    Next
                    ' The edited bytes are written back before unlocking, so the changes land in
                    ' the same bitmap that stays in rr(cr).
                    Marshal.Copy(outn, 0, map, tsize + 1)
                    frame.UnlockBits(bmpData)
                    rr(cr) = frame

                    cr += 1
                Loop

            End If
        ElseIf Settings1.Default.colort = 2 Then
            ' Mode 2 runs the same edge pass on red, then on green, then on blue, each marking all
            ' three channels with 1.
            If Me.NumericUpDown2.Value <> 0 Then

                cr = 1
                Do While cr <= endr - 1
                    frame = rr(cr)

                    Dim PC As System.Drawing.Imaging.PixelFormat = Drawing.Imaging.PixelFormat.Format24bppRgb
                    Dim size As New Rectangle(0, 0, frame.Width, frame.Height)
                    Dim bmpData As System.Drawing.Imaging.BitmapData = frame.LockBits(size, Drawing.Imaging.ImageLockMode.ReadWrite, PC)
                    Dim map As IntPtr = bmpData.Scan0
                    Dim tsize As Integer
                    tsize = ((frame.Width * frame.Height * 3) + ((frame.Width Mod 4) * frame.Height)) - 1

                    Dim outn(0 To tsize) As Byte ' مقادیر تمام بیت‌ها در این آرایه قرار میگیرند
                    Marshal.Copy(map, outn, 0, tsize + 1)
                    Dim po, pso As Integer
                    Dim lx As Integer = (frame.Width Mod 4) + (frame.Width * 3)


                    Dim hmax As Integer = frame.Height - 1
                    Dim h, w As Integer


                    For h = 0 To hmax - 1 ' پیمایش H تا ارتفاع تصویر
                        pso = lx * h
                        For w = 0 To lx - 6 Step 3 'پیمایش W تا عرض تصویر ضرب در سه چون هر عرض || 3 بیت خواهد بود
                            po = w + pso
                            If outn(po + 2) = 0 Then
                                If outn(po + 2 + 3) > 5 Then
                                    outn(po + 2) = 1
                                    outn(po + 1) = 1
                                    outn(po) = 1
                                End If
                            End If
                            If outn(po + 2 + 3) = 0 Then
                                If outn(po + 2) > 5 Then
                                    outn(po + 2) = 1
                                    outn(po + 1) = 1
                                    outn(po) = 1
                                End If
                            End If
                            If outn(po + 2) = 0 Then
                                If outn(po + 2 + lx) > 5 Then
                                    outn(po + 2) = 1
                                    outn(po + 1) = 1
                                    outn(po) = 1
                                End If
                            End If
                            If outn(po + 2) > 5 Then
                                If outn(po + 2 + lx) = 0 Then
                                    outn(po + 2) = 1
                                    outn(po + 1) = 1
                                    outn(po) = 1
                                End If
                            End If


                        Next
                    Next
                    ' A pixel already set to 1 by the red pass counts here as neither dark nor
                    ' lit.
                    For h = 0 To hmax - 1 ' پیمایش H تا ارتفاع تصویر
                        pso = lx * h
                        For w = 0 To lx - 6 Step 3 'پیمایش W تا عرض تصویر ضرب در سه چون هر عرض || 3 بیت خواهد بود
                            po = w + pso
                            If outn(po + 1) = 0 Then
                                If outn(po + 1 + 3) > 5 Then
                                    outn(po + 2) = 1
                                    outn(po + 1) = 1
                                    outn(po) = 1
                                End If
                            End If
                            If outn(po + 1 + 3) = 0 Then
                                If outn(po + 1) > 5 Then
                                    outn(po + 2) = 1
                                    outn(po + 1) = 1
                                    outn(po) = 1
                                End If
                            End If
                            If outn(po + 1) = 0 Then
                                If outn(po + 1 + lx) > 5 Then
                                    outn(po + 2) = 1
                                    outn(po + 1) = 1
                                    outn(po) = 1
                                End If
                            End If
                            If outn(po + 1) > 5 Then
                                If outn(po + 1 + lx) = 0 Then
                                    outn(po + 2) = 1
                                    outn(po + 1) = 1
                                    outn(po) = 1
                                End If
                            End If


                        Next
                    Next

                    For h = 0 To hmax - 1 ' پیمایش H تا ارتفاع تصویر
                        pso = lx * h
                        For w = 0 To lx - 6 Step 3 'پیمایش W تا عرض تصویر ضرب در سه چون هر عرض || 3 بیت خواهد بود
                            po = w + pso
                            If outn(po) = 0 Then
                                If outn(po + 3) > 5 Then
                                    outn(po + 2) = 1
                                    outn(po + 1) = 1
                                    outn(po) = 1
                                End If
                            End If
                            If outn(po + 3) = 0 Then
                                If outn(po) > 5 Then
                                    outn(po + 2) = 1
                                    outn(po + 1) = 1
                                    outn(po) = 1
                                End If
                            End If
                            If outn(po) = 0 Then
                                If outn(po + lx) > 5 Then
                                    outn(po + 2) = 1
                                    outn(po + 1) = 1
                                    outn(po) = 1
                                End If
                            End If
                            If outn(po) > 5 Then
                                If outn(po + lx) = 0 Then
                                    outn(po + 2) = 1
                                    outn(po + 1) = 1
                                    outn(po) = 1
                                End If
                            End If
                        Next
                    Next


                    ' Unlike mode 0, these growing passes test and set only the red byte, so grown
                    ' pixels get red 1 with their green and blue left as they were.
                    For c As Decimal = 0 To Me.NumericUpDown2.Value - 2
                        For h = 0 To hmax - 1 ' پیمایش H تا ارتفاع تصویر
                            pso = lx * h
                            For w = 0 To lx - 6 Step 3 'پیمایش W تا عرض تصویر ضرب در سه چون هر عرض || 3 بیت خواهد بود
                                po = w + pso
                                If outn(po + 2) = 0 Then
                                    If outn(po + 2 + 3) > 0 Then
                                        outn(po + 2) = 1
                                    End If
                                End If
                                If outn(po + 2) = 0 Then
                                    If outn(po + 2 + lx) > 0 Then
                                        outn(po + 2) = 1
                                    End If
                                End If


                            Next
                        Next

                    Next
                    Marshal.Copy(outn, 0, map, tsize + 1)
                    frame.UnlockBits(bmpData)
                    rr(cr) = frame

                    cr += 1
                Loop
            End If
        End If
        ' cr ends at endr in every branch, the slot just after the processed frames.
        cr = endr

        noef = True

        bakpros = True
        ' Timer1 is switched off at the start of BuildFrames and switched back on only here, after every
        ' frame has been processed.
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' One-shot palette at load, as Form17's Timer8 gives its strips: the text and border colours
    ''' start from color1 (the text white with srgb) and the background black, and PictureBox5 gets
    ''' the 192 x 24 strip of the sign's colour mode: with ch (always in mode 3) one gradient band
    ''' per channel, values 64 to 255 drawn at x = value - 64; without it, equal blocks of the
    ''' colours the mode shows, and the text colour button is off.
    ''' </summary>
    Private Sub Timer20_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer20.Tick
        Timer20.Enabled = False
        ColorDialog1.Color = Settings1.Default.color1
        ColorDialog9.Color = Settings1.Default.color1
        MyBackColor = Color.Black
        Dim c1 As Color = Settings1.Default.color1
        Dim c2 As Color = Settings1.Default.color2
        ' grey holds only in mode 0 with srgb; the text colour and c1 then become white.
        Dim grey As Boolean = Settings1.Default.colort = 0 And Settings1.Default.srgb
        If grey Then
            ColorDialog1.Color = Color.White
            c1 = Color.White
        End If
        Dim blocks() As Color
        If Settings1.Default.colort = 0 Then
            blocks = New Color() {Color.Black, c1}
        ElseIf Settings1.Default.colort = 1 Then
            ' Mode 1 blocks are black, c1, c2 and their channel sum capped at 255; for example,
            ' (255, 0, 0) and (0, 255, 0) give (255, 255, 0).
            blocks = New Color() {Color.Black, c1, c2, Color.FromArgb(Math.Min(CInt(c1.R) + c2.R, 255), Math.Min(CInt(c1.G) + c2.G, 255), Math.Min(CInt(c1.B) + c2.B, 255))}
        Else
            blocks = New Color() {Color.Black, Color.Red, Color.Lime, Color.Blue, Color.Yellow, Color.Magenta, Color.Cyan, Color.White}
        End If
        Dim gradient As Boolean = Settings1.Default.ch Or Settings1.Default.colort = 3
        ' Mode 0 has one band (red, or grey with srgb), mode 1 red and green, modes 2 and 3 red,
        ' green and blue.
        Dim bands As Integer = Math.Min(Settings1.Default.colort + 1, 3)
        Dim bm As New Bitmap(192, 24, Imaging.PixelFormat.Format24bppRgb)
        For i As Integer = 0 To 23
            ' Rows are split evenly among the bands: 3 bands give rows 0-7 red, 8-15 green and
            ' 16-23 blue; 1 band puts all 24 rows in band 0.
            Dim band As Integer = i \ (24 \ bands)
            For k As Integer = 0 To 191
                If gradient Then
                    ' In grey mode all three channels take k + 64, which gives a grey ramp.
                    bm.SetPixel(k, i, Color.FromArgb(If(band = 0, k + 64, 0), If(band = 1 Or grey, k + 64, 0), If(band = 2 Or grey, k + 64, 0)))
                Else
                    ' Block width is 192 \ blocks.Length: 96, 48 or 24 pixels for 2, 4 or 8
                    ' colours. These divisions are exact, so k \ width stays within the array.
                    bm.SetPixel(k, i, blocks(k \ (192 \ blocks.Length)))
                End If
            Next
        Next
        PictureBox5.Image = bm
        Button4.Enabled = gradient
    End Sub

    ''' <summary>
    ''' One-shot at load: adds the patterns in border/ to the border list and the folders in
    ''' animation/ that hold a first frame (1.bmp) to the background list, after the fixed entries.
    ''' Both folders are relative to the working folder, as DrawBorder and DrawBackground read them.
    ''' </summary>
    Private Sub Timer21_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer21.Tick
        ' Turning the timer off first means the entries are added once.
        Timer21.Enabled = False
        If System.IO.Directory.Exists("border") Then
            Dim files() As String = System.IO.Directory.GetFiles("border", "*.bmp")
            ' Array.Sort orders the paths by the current culture's string comparison, and the
            ' entries follow the fixed ones in that order.
            Array.Sort(files)
            For Each f As String In files
                ComboBox5.Items.Add(System.IO.Path.GetFileNameWithoutExtension(f))
            Next
        End If
        If System.IO.Directory.Exists("animation") Then
            Dim folders() As String = System.IO.Directory.GetDirectories("animation")
            Array.Sort(folders)
            For Each d As String In folders
                ' Only the folder name is listed; a folder without 1.bmp is left out.
                If System.IO.File.Exists(d + "/1.bmp") Then ComboBox11.Items.Add(System.IO.Path.GetFileName(d))
            Next
        End If
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        ' The rebuild runs whether the dialog is confirmed or cancelled. Resetting sab gives the
        ' "ثابت" mode NumericUpDown4 * 20 frames again.
        FontDialog1.ShowDialog()
        sab = NumericUpDown4.Value * 20
        Timer4.Enabled = True
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' The colour reaches the frames through the brush BuildFrames makes on the rebuild.
        ColorDialog1.ShowDialog()
        Timer4.Enabled = True
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The colour of the "ثابت" border line that DrawBorder draws.
        ColorDialog9.ShowDialog()
        Timer4.Enabled = True
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Close raises FormClosing, whose handler disposes the form.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Picks the text colour from the strip at the raw mouse position; PictureBox5 shows the
    ''' 192 x 24 strip unscaled from its top-left corner.
    ''' </summary>
    Private Sub PictureBox5_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox5.MouseDown
        Dim bm As Bitmap = PictureBox5.Image
        ' In gradient mode the picked colour has one channel from 64 to 255 (all three in grey
        ' mode); otherwise it is one of the block colours.
        ColorDialog1.Color = bm.GetPixel(e.X, e.Y)
        Timer4.Enabled = True
    End Sub

    ''' <summary>
    ''' Persian digits, outline, border pattern, speed and direction and the background animation
    ''' all apply when Timer4 rebuilds the frames.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged, NumericUpDown2.ValueChanged, ComboBox5.SelectedIndexChanged, ComboBox6.SelectedIndexChanged, ComboBox7.SelectedIndexChanged, ComboBox11.SelectedIndexChanged
        ' Enabling the timer instead of rebuilding here lets several changes made before its next
        ' tick share one rebuild.
        Timer4.Enabled = True
    End Sub

End Class
