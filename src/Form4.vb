' Turns every frame of a Flash movie, as drawn on screen, into fixed-size byte records appended to
' an LED panel file after a header. Timer1_Tick sizes the player and PictureBox3 to w*majolx by
' h*majoly and loads the movie. Button1_Click then writes the header (1129 bytes, or 1149 for
' colort 2) and enables one converting timer. Each tick shows one frame, copies its screen pixels
' through copyFrame and splits the rows into stacked bands, then packs one bit from each band into
' a byte per entry, so one 4096-entry plane carries eight bands at once. Timer2_Tick and
' Timer4_Tick map brightness through a piecewise curve to 0-2047 and write either eleven bit
' planes or one thresholded plane per frame, while Timer16_Tick thresholds red and green at 100
' and repeats its single plane speed + 1 times. The tick after the last frame closes the file and
' enables Timer3, which closes the form.
Imports System
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

''' <summary>
''' Plays the Flash movie named by Settings1.Default.fil frame by frame and writes panel data to a
''' .led file. Settings1.Default.colort picks the scheme: 0 runs Timer2_Tick, 1 runs Timer16_Tick
''' and 2 runs Timer4_Tick. Button1_Click writes the header and starts the matching timer. The
''' stream filr, the frame index frameIndex and the loop fields are shared by all three ticks, so only one
''' conversion may run per form.
''' </summary>
Public Class Form4
    ''' <summary>
    ''' Number offered as the default file name in the save dialog, giving 1.led the first time.
    ''' Button1_Click raises it only after the dialog returns OK, so a cancelled dialog offers the
    ''' same name again.
    ''' </summary>
    Private nfil As Int16 = 1
    ''' <summary>
    ''' Path chosen in the save dialog for the current conversion. Button1_Click deletes that file
    ''' first and then reopens the same path as filr.
    ''' </summary>
    Dim ledPath As String
    ''' <summary>
    ''' Opened by Button1_Click and held across ticks. It is closed when the converting tick passes
    ''' the last frame or fails on one, or else when the form closes.
    ''' </summary>
    Dim filr As System.IO.FileStream
    ''' <summary>
    ''' Running entry index while a tick samples a frame. Each tick sets it to 0 and advances it
    ''' once per entry, whether or not the column lies inside the capture, so it reaches 4096 after
    ''' the loops and an entry's position never depends on the capture width.
    ''' </summary>
    Dim cc As Integer
    ''' <summary>
    ''' Holds the current frame's screen copy. The initial 128x32 bitmap is replaced by copyFrame on
    ''' the first converting tick and again on every later one, so during a conversion its size is
    ''' w*majolx by h*majoly.
    ''' </summary>
    Dim mybmp As New Bitmap(128, 32, PixelFormat.Format24bppRgb)
    ''' <summary>
    ''' Timer16_Tick makes a new bitmap of the capture size each tick and paints red every pixel
    ''' whose red or green passed the threshold of 100, so after a tick it marks the screen pixels
    ''' that became set bits in tak.
    ''' </summary>
    Dim litPixels As New Bitmap(128, 32, PixelFormat.Format24bppRgb)
    ''' <summary>
    ''' Scratch colour for the pixel last read with GetPixel. Every sample sets it right before
    ''' reading it, so nothing carries over from one read to the next.
    ''' </summary>
    Dim textcolor As Color
    ''' <summary>
    ''' Timer16_Tick's packed frame: entry cc holds one bit per 8-row band, band 0 at bit 0 up to
    ''' band 7 at bit 7, for one pixel and one colour channel. The VB bound 4096 is inclusive, so
    ''' the array has 4097 slots, and only 0-4095 are filled and cleared.
    ''' </summary>
    Dim tak(4096) As Byte
    ''' <summary>
    ''' Copy of tak shifted to the end of a 4096-entry frame; this is what Timer16_Tick writes to
    ''' the file. It is cleared with tak at the start of every tick, so the entries in front of the
    ''' shifted data are zero.
    ''' </summary>
    Dim tak1(4096) As Byte
    ''' <summary>
    ''' Pixel width of one module. Timer1_Tick sets it from colort before the movie loads, and
    ''' copyFrame, the header's width field and the control sizes all multiply w by it, so it has to
    ''' keep its value from sizing until the conversion ends.
    ''' </summary>
    Dim majolx As Byte = 32
    ''' <summary>
    ''' Pixel height of one module, set together with majolx. The capture height h*majoly decides
    ''' how many bands a tick reads: 32 rows give two 16-row bands in Timer2_Tick, or four 8-row
    ''' bands in Timer4_Tick and Timer16_Tick.
    ''' </summary>
    Dim majoly As Byte = 16

    ''' <summary>
    ''' Copies the screen area under src into a new 24-bit bitmap of w*majolx by h*majoly and
    ''' returns it to the caller. CopyFromScreen reads what the screen shows, so any window lying
    ''' over that area ends up in the captured pixels. rect is relative to src. The ticks pass
    ''' PictureBox3's whole area, which Timer1_Tick places exactly over the player, so the capture
    ''' lines up with the player. A rect larger than the bitmap is cut at the bitmap's edges.
    ''' </summary>
    Public Function copyFrame(ByVal src As PictureBox, ByVal rect As RectangleF) As Bitmap


        ' Get the graphics of object from which we want to copy the frame 
        Dim sourceGraphics As Graphics = src.CreateGraphics()

        ' Create a bitmap to capture the screen 
        Dim dest As New Bitmap(Settings1.Default.w * majolx, Settings1.Default.h * majoly, PixelFormat.Format24bppRgb)

        ' Get the graphics from the created bitmap to capture the screen 
        Dim destGraphics As Graphics = Graphics.FromImage(dest)

        ' Copy what the screen shows over the given control, the player above it included
        destGraphics.CopyFromScreen(src.PointToScreen(Point.Round(rect.Location)), Point.Empty, Size.Round(rect.Size))

        ' Create another image and clone the contents of Bitmap 'dest' 
        Dim copy As Bitmap
        ' The capture is cloned before dest is disposed below, so the bitmap handed back remains
        ' usable after the cleanup.
        copy = dest.Clone()

        ' Dispose graphics objects and the capture bitmap, now cloned
        sourceGraphics.Dispose()
        destGraphics.Dispose()
        dest.Dispose()
        Return copy

    End Function

    Private Sub Form4_FormClosed(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.FormClosedEventArgs) _
    Handles Me.FormClosed

        ' Stops the movie when the form closes, before the ActiveX control goes away with the
        ' form. A conversion still running keeps the frames written so far.
        AxShockwaveFlash2.StopPlay()
        ' filr is Nothing only when no conversion has started on this form. After a finished or
        ' failed conversion the stream is already closed, and closing a FileStream a second time
        ' has no effect.
        If filr IsNot Nothing Then filr.Close()
    End Sub
    ''' <summary>
    ''' Stops playback as soon as closing begins, including the close that Timer3_Tick requests;
    ''' FormClosed repeats the call afterwards.
    ''' </summary>
    Private Sub Form4_FormClosing(ByVal sender As Object, _
   ByVal e As System.Windows.Forms.FormClosingEventArgs) _
   Handles Me.FormClosing

        AxShockwaveFlash2.StopPlay()
    End Sub


    ''' <summary>
    ''' Load runs before the form is first shown. The player sizing and LoadMovie wait for Timer1's
    ''' later tick instead of running here.
    ''' </summary>
    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
        ' Timer1 has no Interval set in the designer, so it ticks once after the default 100 ms. Its
        ' handler sizes the controls, loads the movie and disables the timer.
        Timer1.Enabled = True

    End Sub


    ''' <summary>
    ''' Sets the player's background to a colour picked by the user. The dialog's result is not
    ''' checked, so Cancel applies whatever colour the dialog already held. Button1_Click disables
    ''' this button during a conversion, so the background seen in the captured frames stays fixed
    ''' for a whole run.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ColorDialog1.ShowDialog()
        Dim C As Color = ColorDialog1.Color
        Dim iRed As Byte = C.R
        Dim iGreen As Byte = C.G
        Dim iBlue As Byte = C.B
        ' Packs the channels as red*65536 + green*256 + blue, with red in the high byte. For R =
        ' 255, G = 128, B = 0 this gives 16711680 + 32768 + 0 = 16744448. The Byte values widen to
        ' Integer because 65536 and 256 are Integer literals, so the products cannot overflow a
        ' Byte.
        Me.AxShockwaveFlash2.BackgroundColor = iRed * 65536 + iGreen * 256 + iBlue
    End Sub

    ''' <summary>
    ''' Module size per colort: 0 gives 32x16, 1 and 2 give 16x8, and 3 gives 16x12, since the
    ''' second If overrides the Else branch. Runs once, so the movie is not loaded again while it
    ''' plays or is converted.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Any colort other than 0 and 3 also gets 16x8 from the Else, including values that
        ' Button1_Click has no branch for.
        If Settings1.Default.colort = 0 Then
            majolx = 32
            majoly = 16
        Else
            majolx = 16
            majoly = 8
        End If
        If Settings1.Default.colort = 3 Then
            majolx = 16
            majoly = 12
        End If

        ' The player and PictureBox3 get the same size as the bitmap copyFrame creates, w*majolx
        ' by h*majoly, and copyFrame takes its capture rectangle from PictureBox3's size, so the
        ' two have to match. Example: colort 0 with w = 4 and h = 2 gives 128 by 32 pixels.
        Me.AxShockwaveFlash2.Height = Settings1.Default.h * (majoly)
        Me.PictureBox3.Height = Settings1.Default.h * (majoly)
        Me.AxShockwaveFlash2.Width = Settings1.Default.w * majolx
        Me.PictureBox3.Width = Settings1.Default.w * majolx

        ' Centres both controls on the point (266, 148) of the form by subtracting half of each
        ' size. For 128 by 32 this gives x = 266 - 64 = 202 and y = 148 - 16 = 132. majolx and
        ' majoly are even, so with whole w and h the / division gives a whole number before the
        ' Int16 assignment.
        Dim y As Int16 = 148 - ((Settings1.Default.h * majoly) / 2)
        Dim x As Int16 = 266 - ((Settings1.Default.w * majolx) / 2)
        ' Both controls share one location, because copyFrame maps PictureBox3's origin to screen
        ' coordinates and that point has to be the player's top-left corner for the capture to
        ' cover the player.
        Me.AxShockwaveFlash2.Location = New Point(x, y)
        Me.PictureBox3.Location = New Point(x, y)


        ' The movie is loaded only after sizing, so it plays in a player that already has panel
        ' size. TotalFrames, which Button1_Click and the ticks read later, comes from this movie.
        Me.AxShockwaveFlash2.LoadMovie(0, Settings1.Default.fil)
        Timer1.Enabled = False
    End Sub


    ''' <summary>
    ''' Writes the file header for the current colort and starts that scheme's timer. Only colort 0,
    ''' 1 and 2 have a branch, so any other value ends the click with no dialog and no file. The
    ''' branches differ in the timer they start and in the header: 0 writes the pixel width w*32, 1
    ''' and 2 write twice the pixel width as w*16*2, and 2 pads 20 more zero bytes. Each If is
    ''' tested separately, but only the one matching colort runs.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Settings1.Default.colort = 0 Then
            SaveFileDialog1.Filter = "led file (*.led)|*.led"
            ' Suggests nfil as the file name, for example 1.led on the first save made from this
            ' form.
            SaveFileDialog1.FileName = nfil & ".led"
            If (SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK) Then
                nfil = nfil + 1
                ToolStripStatusLabel1.Text = "لطفا صبر کنید"
                ledPath = SaveFileDialog1.FileName
                ' File.Delete does nothing when the file does not exist. Removing an existing file
                ' first makes OpenOrCreate below start from zero length; opened over a longer
                ' file, OpenOrCreate would keep its old bytes past the new end.
                System.IO.File.Delete(ledPath)

                ' The stream stays open in filr after this handler returns. Each converting tick
                ' appends its frame records right after this header.
                filr = New System.IO.FileStream(ledPath, IO.FileMode.OpenOrCreate, IO.FileAccess.ReadWrite)
                ' Header by byte offset: 0-3 hold 120, 4 holds 128, 5-8 are zero, 9 holds 1, 10-11
                ' are zero, 12 holds cod, 13-15 are zero, 16 is the CheckBox1 flag, 17-31 are
                ' zero, 32-33 hold the width, 34-316 are 283 zeros, 317-320 hold 1, 0, 0, 0, and
                ' 321-1128 are 808 bytes of 1. Frame data therefore begins at offset 1129.
                filr.WriteByte(120)
                filr.WriteByte(120)
                filr.WriteByte(120)
                filr.WriteByte(120)
                filr.WriteByte(128)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(1)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(Settings1.Default.cod)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)


                ' Offset 16 is 0 when CheckBox1 is checked and 1 when not. Timer2_Tick and
                ' Timer4_Tick read the box again on every frame to choose between eleven bit
                ' planes and one thresholded plane, so the box has to keep the state it had when
                ' this byte was written. Timer16_Tick does not read it.
                If CheckBox1.Checked = True Then
                    filr.WriteByte(0)
                Else
                    filr.WriteByte(1)
                End If

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                ' Offsets 32-33 hold the pixel width as a 16-bit number, low byte first. For w =
                ' 10 and colort 0 the width is 320, written as 64 and then 1, because 320 Mod 256
                ' = 64 and 320 \ 256 = 1.
                filr.WriteByte(((Settings1.Default.w * majolx) Mod 256))
                filr.WriteByte(((Settings1.Default.w * majolx) \ 256))

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)


                filr.WriteByte(1)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)


                ' k runs from 0 to 1118 - 311 = 807, which writes 808 bytes of 1 at offsets
                ' 321-1128 and ends the header at 1129 bytes.
                Dim k As Int16
                For k = 0 To 1118 - 311

                    filr.WriteByte(1)
                Next

                ' Enabling the timer before the rest of the setup does no harm: Tick is raised on
                ' the UI thread, so the first tick cannot run until this handler returns, and by
                ' then frameIndex and the progress bar are set.
                Timer2.Enabled = True


                ' Frame indexes run 0 to TotalFrames - 1, matching the Value the tick sets before
                ' it advances frameIndex.
                ProgressBar1.Maximum = AxShockwaveFlash2.TotalFrames - 1
                ' frameIndex is shared by all three ticks and must be reset before each start.
                frameIndex = 0
                ProgressBar1.Visible = True
                ' The buttons are not enabled again. Timer3 closes the form after the last frame
                ' or a failed one, so filr cannot be replaced while a timer still writes to it.
                Button1.Enabled = False
                ' With Button2 disabled, the player's background colour cannot change in the
                ' middle of a run, and that colour can show in every captured frame.
                Button2.Enabled = False

            Else

            End If


        End If
        ' colort 1 writes the same header as colort 0 except for the width field, and it starts
        ' Timer16 instead of Timer2.
        If Settings1.Default.colort = 1 Then
            SaveFileDialog1.Filter = "led file (*.led)|*.led"
            SaveFileDialog1.FileName = nfil & ".led"
            If (SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK) Then
                nfil = nfil + 1
                ToolStripStatusLabel1.Text = "لطفا صبر کنید"
                ledPath = SaveFileDialog1.FileName
                System.IO.File.Delete(ledPath)

                filr = New System.IO.FileStream(ledPath, IO.FileMode.OpenOrCreate, IO.FileAccess.ReadWrite)
                ' The first 32 bytes match the colort 0 branch, including cod at offset 12 and the
                ' CheckBox1 flag at offset 16.
                filr.WriteByte(120)
                filr.WriteByte(120)
                filr.WriteByte(120)
                filr.WriteByte(120)
                filr.WriteByte(128)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(1)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(Settings1.Default.cod)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                If CheckBox1.Checked = True Then
                    filr.WriteByte(0)
                Else
                    filr.WriteByte(1)
                End If

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                ' Here the width field is twice the pixel width: w = 8 gives 8*16 = 128 pixels and
                ' stores 256, written as 0 and then 1.
                filr.WriteByte(((Settings1.Default.w * majolx * 2) Mod 256))
                filr.WriteByte(((Settings1.Default.w * majolx * 2) \ 256))

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)


                filr.WriteByte(1)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)


                ' Same 808 bytes of 1 as the colort 0 branch, so this header is also 1129 bytes
                ' long and the first frame starts at offset 1129.
                Dim k As Int16
                For k = 0 To 1118 - 311

                    filr.WriteByte(1)
                Next

                ' Timer16_Tick writes speed + 1 copies of each 4096-byte frame, so in this scheme
                ' the file grows by (speed + 1) * 4096 bytes per movie frame.
                Timer16.Enabled = True


                ProgressBar1.Maximum = AxShockwaveFlash2.TotalFrames - 1
                frameIndex = 0
                ProgressBar1.Visible = True
                Button1.Enabled = False
                Button2.Enabled = False

            Else

            End If

        Else

        End If
        ' colort 2 stores twice the pixel width like colort 1, starts Timer4, and has a longer
        ' zero padding than the other two branches.
        If Settings1.Default.colort = 2 Then
            SaveFileDialog1.Filter = "led file (*.led)|*.led"
            SaveFileDialog1.FileName = nfil & ".led"
            If (SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK) Then
                nfil = nfil + 1
                ToolStripStatusLabel1.Text = "لطفا صبر کنید"
                ledPath = SaveFileDialog1.FileName
                System.IO.File.Delete(ledPath)

                filr = New System.IO.FileStream(ledPath, IO.FileMode.OpenOrCreate, IO.FileAccess.ReadWrite)
                ' The first 32 bytes are the same as in the other two branches.
                filr.WriteByte(120)
                filr.WriteByte(120)
                filr.WriteByte(120)
                filr.WriteByte(120)
                filr.WriteByte(128)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(1)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(Settings1.Default.cod)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                If CheckBox1.Checked = True Then
                    filr.WriteByte(0)
                Else
                    filr.WriteByte(1)
                End If

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                ' The pixel width is w*16 here as well, so w = 4 gives 64 pixels and stores 128,
                ' written as 128 and then 0.
                filr.WriteByte(((Settings1.Default.w * majolx * 2) Mod 256))
                filr.WriteByte(((Settings1.Default.w * majolx * 2) \ 256))

                ' This branch writes 303 zero bytes at offsets 34-336, 20 more than the other two
                ' branches, so its 1, 0, 0, 0 bytes sit at 337-340.
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)

                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)


                filr.WriteByte(1)
                filr.WriteByte(0)
                filr.WriteByte(0)
                filr.WriteByte(0)


                ' The 808 bytes of 1 fill offsets 341-1148, so this header is 1149 bytes and
                ' Timer4_Tick's first frame starts at offset 1149.
                Dim k As Int16
                For k = 0 To 1118 - 311

                    filr.WriteByte(1)
                Next

                ' Timer4_Tick writes eleven planes of 4096 bytes per frame (45056 bytes) when
                ' CheckBox1 is checked, and one 4096-byte plane otherwise.
                Timer4.Enabled = True


                ProgressBar1.Maximum = AxShockwaveFlash2.TotalFrames - 1
                frameIndex = 0
                ProgressBar1.Visible = True
                Button1.Enabled = False
                Button2.Enabled = False

            Else

            End If

        End If


    End Sub


    ''' <summary>
    ''' Converts one movie frame per tick for colort 0, with 32x16 modules. It shows frame
    ''' frameIndex, copies the screen and reads up to eight 16-row bands into last to last7, 4096
    ''' entries each. Every entry then goes through a brightness curve, and bit jj of the eight
    ''' bands is packed into one byte per entry. The tick after the last frame closes filr and
    ''' enables Timer3 instead of converting.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' The Catch ends the conversion on any exception and shows it, as the frame that threw
        ' is missing from the file.
        Try
            ' The test uses the frame count, so the tick that finds frameIndex equal to
            ' TotalFrames is the closing one. A movie of 3 frames takes 4 ticks: frames 0, 1 and 2
            ' are written, and then the file is closed.
            If frameIndex < AxShockwaveFlash2.TotalFrames Then
                ' Value is set before frameIndex advances, so it runs 0 to TotalFrames - 1 and stays within
                ' Maximum.
                ProgressBar1.Value = frameIndex
                ' GotoFrame and Refresh put the frame on screen before copyFrame reads the screen,
                ' so the capture holds whatever the player shows at that moment.
                AxShockwaveFlash2.GotoFrame(frameIndex)
                AxShockwaveFlash2.Refresh()
                ' frameIndex advances before the capture, so if the capture or the packing throws,
                ' the Catch ends the run and the failing frame is not tried again.
                frameIndex = frameIndex + 1
                ' The title shows how many frames have been taken so far: 1 after the first tick.
                Me.Text = frameIndex
                ' For this scheme the capture is w*32 by h*16 pixels, for example 128 by 32 with w
                ' = 4 and h = 2.
                mybmp = copyFrame(PictureBox3, New RectangleF(0, 0, PictureBox3.Width, PictureBox3.Height))

                ' The eight band arrays are created fresh on each tick, so they start at zero; the
                ' srgb sums below depend on that because they add into the entry. Band b holds
                ' capture rows 16b to 16b + 15. Slot 4096 of each array is never filled.
                Dim last(4096) As Int16
                Dim last1(4096) As Int16
                Dim last2(4096) As Int16
                Dim last3(4096) As Int16
                Dim last4(4096) As Int16
                Dim last5(4096) As Int16
                Dim last6(4096) As Int16
                Dim last7(4096) As Int16


                ' fx and ly are class fields that the previous tick's loops leave at 12 and 4096.
                ' Resetting them to 0 is required, because GetPixel below adds them as offsets and
                ' would otherwise read outside the bitmap.
                fx = 0
                ly = 0
                cc = 0

                ' lx walks 256 columns and fy the 16 rows of a band, so cc = 16*lx + fy and the
                ' last entry is 4095. Example: column 3 with fy = 2 is entry 50.
                For lx = 0 To 255
                    For fy = 0 To 15


                        ' Only columns inside the capture are read. With a 128-pixel capture, lx
                        ' 128-255 are skipped and entries 2048-4095 of each band stay zero.
                        If lx < mybmp.Size.Width Then

                            ' Rows are read from the bottom of the band upward: fy = 0 reads row
                            ' 15 and fy = 15 reads row 0, so within each group of 16 entries the
                            ' first entry is the lowest row.
                            textcolor = mybmp.GetPixel(lx + fx, 15 - (ly + fy))


                            ' With srgb the entry gets R + G + B, at most 765, which fits Int16;
                            ' the curve loop divides it by 3 to give the mean. Without srgb only
                            ' red counts. Example: R 90, G 120, B 150 sum to 360, which later
                            ' becomes 120.
                            If Settings1.Default.srgb = True Then
                                last(cc) += textcolor.R
                                last(cc) += textcolor.G
                                last(cc) += textcolor.B
                            Else
                                last(cc) = textcolor.R
                            End If

                            ' Band 1 uses row 31 - fy, the same position one band lower. Each band
                            ' needs 16 more rows; the capture height h*16 is a multiple of 16, so
                            ' a band that passes its test lies wholly inside the bitmap, and a
                            ' 32-row capture leaves last2 to last7 at zero.
                            If mybmp.Size.Height > 16 Then
                                textcolor = mybmp.GetPixel(lx + fx, 32 - 1 - (ly + fy))


                                If Settings1.Default.srgb = True Then
                                    last1(cc) += textcolor.R
                                    last1(cc) += textcolor.G
                                    last1(cc) += textcolor.B
                                Else
                                    last1(cc) = textcolor.R
                                End If
                            End If
                            ' Band b starts at row 16b + 15 and goes upward, up to 127 - fy for
                            ' band 7. With h above 8 the capture has rows below 128 that no band
                            ' reads.
                            If mybmp.Size.Height > 32 Then
                                textcolor = mybmp.GetPixel(lx + fx, 47 - (ly + fy))

                                If Settings1.Default.srgb = True Then
                                    last2(cc) += textcolor.R
                                    last2(cc) += textcolor.G
                                    last2(cc) += textcolor.B
                                Else
                                    last2(cc) = textcolor.R
                                End If
                            End If
                            If mybmp.Size.Height > 48 Then
                                textcolor = mybmp.GetPixel(lx + fx, 63 - (ly + fy))

                                If Settings1.Default.srgb = True Then
                                    last3(cc) += textcolor.R
                                    last3(cc) += textcolor.G
                                    last3(cc) += textcolor.B
                                Else
                                    last3(cc) = textcolor.R
                                End If
                            End If
                            If mybmp.Size.Height > 64 Then
                                textcolor = mybmp.GetPixel(lx + fx, 79 - (ly + fy))

                                If Settings1.Default.srgb = True Then
                                    last4(cc) += textcolor.R
                                    last4(cc) += textcolor.G
                                    last4(cc) += textcolor.B
                                Else
                                    last4(cc) = textcolor.R
                                End If
                            End If
                            If mybmp.Size.Height > 80 Then
                                textcolor = mybmp.GetPixel(lx + fx, 95 - (ly + fy))

                                If Settings1.Default.srgb = True Then
                                    last5(cc) += textcolor.R
                                    last5(cc) += textcolor.G
                                    last5(cc) += textcolor.B
                                Else
                                    last5(cc) = textcolor.R
                                End If
                            End If

                            If mybmp.Size.Height > 96 Then
                                textcolor = mybmp.GetPixel(lx + fx, 111 - (ly + fy))

                                If Settings1.Default.srgb = True Then
                                    last6(cc) += textcolor.R
                                    last6(cc) += textcolor.G
                                    last6(cc) += textcolor.B
                                Else
                                    last6(cc) = textcolor.R
                                End If
                            End If

                            If mybmp.Size.Height > 112 Then
                                textcolor = mybmp.GetPixel(lx + fx, 127 - (ly + fy))

                                If Settings1.Default.srgb = True Then
                                    last7(cc) += textcolor.R
                                    last7(cc) += textcolor.G
                                    last7(cc) += textcolor.B
                                Else
                                    last7(cc) = textcolor.R
                                End If
                            End If


                        End If

                        cc += 1
                    Next
                Next

                ' Brightness curve for every entry of the eight bands. Values first drop by 19
                ' with a floor of 0, which gives 0 to 236. Then 0-19 stay as they are, 236 becomes
                ' 2047, and 20-235 go through twelve linear pieces of 18 values each, with slopes
                ' 2, 3, 4, 5, 6, 7, 8, 9, 11, 14, 18 and 24. The pieces meet end to end, for
                ' example 37 maps to 56, the base of the next piece, so the output rises steadily
                ' and fits the 11 bits packed below.
                For ly = 0 To 4095

                    ' Worked through: R = 200 without srgb gives 181 after the offset, which lies
                    ' in 164-181, so (181 - 163) * 11 + 812 = 1010. The srgb mean 120 gives 101,
                    ' which lies in 92-109, so (101 - 91) * 6 + 272 = 332.
                    If Settings1.Default.srgb = True Then last(ly) = last(ly) \ 3
                    If last(ly) > 20 - 1 Then
                        last(ly) -= 20 - 1
                    Else
                        last(ly) = 0
                    End If
                    ' The Ifs run from the top range down, and every mapped value lands above its
                    ' input range, so each value is changed at most once. In the opposite order a
                    ' mapped value would be caught again by a later range, for example 20 would
                    ' become 22 and then be mapped again.
                    If last(ly) = 236 Then last(ly) = 1024 * 2 - 1
                    ' 236 > x > 217 means 218-235. The lower tests cover 200-217, 182-199 and so
                    ' on in the same way, down to 20-37.
                    If 236 > last(ly) And last(ly) > 217 Then last(ly) = (last(ly) - 217) * 24 + 1586
                    If 218 > last(ly) And last(ly) > 199 Then last(ly) = (last(ly) - 199) * 18 + 1262
                    If 200 > last(ly) And last(ly) > 181 Then last(ly) = (last(ly) - 181) * 14 + 1010
                    If 182 > last(ly) And last(ly) > 163 Then last(ly) = (last(ly) - 163) * 11 + 812
                    If 164 > last(ly) And last(ly) > 145 Then last(ly) = (last(ly) - 145) * 9 + 650
                    If 146 > last(ly) And last(ly) > 127 Then last(ly) = (last(ly) - 127) * 8 + 506
                    If 128 > last(ly) And last(ly) > 109 Then last(ly) = (last(ly) - 109) * 7 + 380
                    If 110 > last(ly) And last(ly) > 91 Then last(ly) = (last(ly) - 91) * 6 + 272
                    If 92 > last(ly) And last(ly) > 73 Then last(ly) = (last(ly) - 73) * 5 + 182
                    If 74 > last(ly) And last(ly) > 55 Then last(ly) = (last(ly) - 55) * 4 + 110
                    If 56 > last(ly) And last(ly) > 37 Then last(ly) = (last(ly) - 37) * 3 + 56
                    If 38 > last(ly) And last(ly) > 19 Then last(ly) = (last(ly) - 19) * 2 + 20


                    If Settings1.Default.srgb = True Then last1(ly) = last1(ly) \ 3
                    If last1(ly) > 20 - 1 Then
                        last1(ly) -= 20 - 1
                    Else
                        last1(ly) = 0
                    End If
                    If last1(ly) = 236 Then last1(ly) = 1024 * 2 - 1
                    If 236 > last1(ly) And last1(ly) > 217 Then last1(ly) = (last1(ly) - 217) * 24 + 1586
                    If 218 > last1(ly) And last1(ly) > 199 Then last1(ly) = (last1(ly) - 199) * 18 + 1262
                    If 200 > last1(ly) And last1(ly) > 181 Then last1(ly) = (last1(ly) - 181) * 14 + 1010
                    If 182 > last1(ly) And last1(ly) > 163 Then last1(ly) = (last1(ly) - 163) * 11 + 812
                    If 164 > last1(ly) And last1(ly) > 145 Then last1(ly) = (last1(ly) - 145) * 9 + 650
                    If 146 > last1(ly) And last1(ly) > 127 Then last1(ly) = (last1(ly) - 127) * 8 + 506
                    If 128 > last1(ly) And last1(ly) > 109 Then last1(ly) = (last1(ly) - 109) * 7 + 380
                    If 110 > last1(ly) And last1(ly) > 91 Then last1(ly) = (last1(ly) - 91) * 6 + 272
                    If 92 > last1(ly) And last1(ly) > 73 Then last1(ly) = (last1(ly) - 73) * 5 + 182
                    If 74 > last1(ly) And last1(ly) > 55 Then last1(ly) = (last1(ly) - 55) * 4 + 110
                    If 56 > last1(ly) And last1(ly) > 37 Then last1(ly) = (last1(ly) - 37) * 3 + 56
                    If 38 > last1(ly) And last1(ly) > 19 Then last1(ly) = (last1(ly) - 19) * 2 + 20

                    If Settings1.Default.srgb = True Then last2(ly) = last2(ly) \ 3
                    If last2(ly) > 20 - 1 Then
                        last2(ly) -= 20 - 1
                    Else
                        last2(ly) = 0
                    End If
                    If last2(ly) = 236 Then last2(ly) = 1024 * 2 - 1
                    If 236 > last2(ly) And last2(ly) > 217 Then last2(ly) = (last2(ly) - 217) * 24 + 1586
                    If 218 > last2(ly) And last2(ly) > 199 Then last2(ly) = (last2(ly) - 199) * 18 + 1262
                    If 200 > last2(ly) And last2(ly) > 181 Then last2(ly) = (last2(ly) - 181) * 14 + 1010
                    If 182 > last2(ly) And last2(ly) > 163 Then last2(ly) = (last2(ly) - 163) * 11 + 812
                    If 164 > last2(ly) And last2(ly) > 145 Then last2(ly) = (last2(ly) - 145) * 9 + 650
                    If 146 > last2(ly) And last2(ly) > 127 Then last2(ly) = (last2(ly) - 127) * 8 + 506
                    If 128 > last2(ly) And last2(ly) > 109 Then last2(ly) = (last2(ly) - 109) * 7 + 380
                    If 110 > last2(ly) And last2(ly) > 91 Then last2(ly) = (last2(ly) - 91) * 6 + 272
                    If 92 > last2(ly) And last2(ly) > 73 Then last2(ly) = (last2(ly) - 73) * 5 + 182
                    If 74 > last2(ly) And last2(ly) > 55 Then last2(ly) = (last2(ly) - 55) * 4 + 110
                    If 56 > last2(ly) And last2(ly) > 37 Then last2(ly) = (last2(ly) - 37) * 3 + 56
                    If 38 > last2(ly) And last2(ly) > 19 Then last2(ly) = (last2(ly) - 19) * 2 + 20


                    If Settings1.Default.srgb = True Then last3(ly) = last3(ly) \ 3
                    If last3(ly) > 20 - 1 Then
                        last3(ly) -= 20 - 1
                    Else
                        last3(ly) = 0
                    End If
                    If last3(ly) = 236 Then last3(ly) = 1024 * 2 - 1
                    If 236 > last3(ly) And last3(ly) > 217 Then last3(ly) = (last3(ly) - 217) * 24 + 1586
                    If 218 > last3(ly) And last3(ly) > 199 Then last3(ly) = (last3(ly) - 199) * 18 + 1262
                    If 200 > last3(ly) And last3(ly) > 181 Then last3(ly) = (last3(ly) - 181) * 14 + 1010
                    If 182 > last3(ly) And last3(ly) > 163 Then last3(ly) = (last3(ly) - 163) * 11 + 812
                    If 164 > last3(ly) And last3(ly) > 145 Then last3(ly) = (last3(ly) - 145) * 9 + 650
                    If 146 > last3(ly) And last3(ly) > 127 Then last3(ly) = (last3(ly) - 127) * 8 + 506
                    If 128 > last3(ly) And last3(ly) > 109 Then last3(ly) = (last3(ly) - 109) * 7 + 380
                    If 110 > last3(ly) And last3(ly) > 91 Then last3(ly) = (last3(ly) - 91) * 6 + 272
                    If 92 > last3(ly) And last3(ly) > 73 Then last3(ly) = (last3(ly) - 73) * 5 + 182
                    If 74 > last3(ly) And last3(ly) > 55 Then last3(ly) = (last3(ly) - 55) * 4 + 110
                    If 56 > last3(ly) And last3(ly) > 37 Then last3(ly) = (last3(ly) - 37) * 3 + 56
                    If 38 > last3(ly) And last3(ly) > 19 Then last3(ly) = (last3(ly) - 19) * 2 + 20


                    If Settings1.Default.srgb = True Then last4(ly) = last4(ly) \ 3
                    If last4(ly) > 20 - 1 Then
                        last4(ly) -= 20 - 1
                    Else
                        last4(ly) = 0
                    End If
                    If last4(ly) = 236 Then last4(ly) = 1024 * 2 - 1
                    If 236 > last4(ly) And last4(ly) > 217 Then last4(ly) = (last4(ly) - 217) * 24 + 1586
                    If 218 > last4(ly) And last4(ly) > 199 Then last4(ly) = (last4(ly) - 199) * 18 + 1262
                    If 200 > last4(ly) And last4(ly) > 181 Then last4(ly) = (last4(ly) - 181) * 14 + 1010
                    If 182 > last4(ly) And last4(ly) > 163 Then last4(ly) = (last4(ly) - 163) * 11 + 812
                    If 164 > last4(ly) And last4(ly) > 145 Then last4(ly) = (last4(ly) - 145) * 9 + 650
                    If 146 > last4(ly) And last4(ly) > 127 Then last4(ly) = (last4(ly) - 127) * 8 + 506
                    If 128 > last4(ly) And last4(ly) > 109 Then last4(ly) = (last4(ly) - 109) * 7 + 380
                    If 110 > last4(ly) And last4(ly) > 91 Then last4(ly) = (last4(ly) - 91) * 6 + 272
                    If 92 > last4(ly) And last4(ly) > 73 Then last4(ly) = (last4(ly) - 73) * 5 + 182
                    If 74 > last4(ly) And last4(ly) > 55 Then last4(ly) = (last4(ly) - 55) * 4 + 110
                    If 56 > last4(ly) And last4(ly) > 37 Then last4(ly) = (last4(ly) - 37) * 3 + 56
                    If 38 > last4(ly) And last4(ly) > 19 Then last4(ly) = (last4(ly) - 19) * 2 + 20


                    If Settings1.Default.srgb = True Then last5(ly) = last5(ly) \ 3
                    If last5(ly) > 20 - 1 Then
                        last5(ly) -= 20 - 1
                    Else
                        last5(ly) = 0
                    End If
                    If last5(ly) = 236 Then last5(ly) = 1024 * 2 - 1
                    If 236 > last5(ly) And last5(ly) > 217 Then last5(ly) = (last5(ly) - 217) * 24 + 1586
                    If 218 > last5(ly) And last5(ly) > 199 Then last5(ly) = (last5(ly) - 199) * 18 + 1262
                    If 200 > last5(ly) And last5(ly) > 181 Then last5(ly) = (last5(ly) - 181) * 14 + 1010
                    If 182 > last5(ly) And last5(ly) > 163 Then last5(ly) = (last5(ly) - 163) * 11 + 812
                    If 164 > last5(ly) And last5(ly) > 145 Then last5(ly) = (last5(ly) - 145) * 9 + 650
                    If 146 > last5(ly) And last5(ly) > 127 Then last5(ly) = (last5(ly) - 127) * 8 + 506
                    If 128 > last5(ly) And last5(ly) > 109 Then last5(ly) = (last5(ly) - 109) * 7 + 380
                    If 110 > last5(ly) And last5(ly) > 91 Then last5(ly) = (last5(ly) - 91) * 6 + 272
                    If 92 > last5(ly) And last5(ly) > 73 Then last5(ly) = (last5(ly) - 73) * 5 + 182
                    If 74 > last5(ly) And last5(ly) > 55 Then last5(ly) = (last5(ly) - 55) * 4 + 110
                    If 56 > last5(ly) And last5(ly) > 37 Then last5(ly) = (last5(ly) - 37) * 3 + 56
                    If 38 > last5(ly) And last5(ly) > 19 Then last5(ly) = (last5(ly) - 19) * 2 + 20


                    If Settings1.Default.srgb = True Then last6(ly) = last6(ly) \ 3
                    If last6(ly) > 20 - 1 Then
                        last6(ly) -= 20 - 1
                    Else
                        last6(ly) = 0
                    End If
                    If last6(ly) = 236 Then last6(ly) = 1024 * 2 - 1
                    If 236 > last6(ly) And last6(ly) > 217 Then last6(ly) = (last6(ly) - 217) * 24 + 1586
                    If 218 > last6(ly) And last6(ly) > 199 Then last6(ly) = (last6(ly) - 199) * 18 + 1262
                    If 200 > last6(ly) And last6(ly) > 181 Then last6(ly) = (last6(ly) - 181) * 14 + 1010
                    If 182 > last6(ly) And last6(ly) > 163 Then last6(ly) = (last6(ly) - 163) * 11 + 812
                    If 164 > last6(ly) And last6(ly) > 145 Then last6(ly) = (last6(ly) - 145) * 9 + 650
                    If 146 > last6(ly) And last6(ly) > 127 Then last6(ly) = (last6(ly) - 127) * 8 + 506
                    If 128 > last6(ly) And last6(ly) > 109 Then last6(ly) = (last6(ly) - 109) * 7 + 380
                    If 110 > last6(ly) And last6(ly) > 91 Then last6(ly) = (last6(ly) - 91) * 6 + 272
                    If 92 > last6(ly) And last6(ly) > 73 Then last6(ly) = (last6(ly) - 73) * 5 + 182
                    If 74 > last6(ly) And last6(ly) > 55 Then last6(ly) = (last6(ly) - 55) * 4 + 110
                    If 56 > last6(ly) And last6(ly) > 37 Then last6(ly) = (last6(ly) - 37) * 3 + 56
                    If 38 > last6(ly) And last6(ly) > 19 Then last6(ly) = (last6(ly) - 19) * 2 + 20

                    If Settings1.Default.srgb = True Then last7(ly) = last7(ly) \ 3
                    If last7(ly) > 20 - 1 Then
                        last7(ly) -= 20 - 1
                    Else
                        last7(ly) = 0
                    End If
                    If last7(ly) = 236 Then last7(ly) = 1024 * 2 - 1
                    If 236 > last7(ly) And last7(ly) > 217 Then last7(ly) = (last7(ly) - 217) * 24 + 1586
                    If 218 > last7(ly) And last7(ly) > 199 Then last7(ly) = (last7(ly) - 199) * 18 + 1262
                    If 200 > last7(ly) And last7(ly) > 181 Then last7(ly) = (last7(ly) - 181) * 14 + 1010
                    If 182 > last7(ly) And last7(ly) > 163 Then last7(ly) = (last7(ly) - 163) * 11 + 812
                    If 164 > last7(ly) And last7(ly) > 145 Then last7(ly) = (last7(ly) - 145) * 9 + 650
                    If 146 > last7(ly) And last7(ly) > 127 Then last7(ly) = (last7(ly) - 127) * 8 + 506
                    If 128 > last7(ly) And last7(ly) > 109 Then last7(ly) = (last7(ly) - 109) * 7 + 380
                    If 110 > last7(ly) And last7(ly) > 91 Then last7(ly) = (last7(ly) - 91) * 6 + 272
                    If 92 > last7(ly) And last7(ly) > 73 Then last7(ly) = (last7(ly) - 73) * 5 + 182
                    If 74 > last7(ly) And last7(ly) > 55 Then last7(ly) = (last7(ly) - 55) * 4 + 110
                    If 56 > last7(ly) And last7(ly) > 37 Then last7(ly) = (last7(ly) - 37) * 3 + 56
                    If 38 > last7(ly) And last7(ly) > 19 Then last7(ly) = (last7(ly) - 19) * 2 + 20


                Next

                ' comp is a class field and the packing adds into it, so planes 0 to 11 of entries
                ' 0 to 4095 are zeroed first; otherwise a frame would carry the bits of the frame
                ' before it. Only planes 0 to 10 are filled below.
                For fx = 0 To 11

                    For fy = 0 To 4095
                        comp(fy, fx) = 0
                    Next

                Next

                Dim mask As Integer = 0
                Dim jj As Integer = 0

                ' Checked means eleven bit planes per frame, 11 * 4096 = 45056 bytes. Unchecked
                ' means one plane of on/off bits, 4096 bytes.
                If CheckBox1.Checked = True Then


                    ' Plane jj gets, for each entry fy, one byte whose bit b is bit jj of band b's
                    ' curve value. Example: a band 0 value of 1010 is 1111110010 in binary, so
                    ' band 0 adds 1 to planes 1, 4, 5, 6, 7, 8 and 9 and nothing to the others.
                    For fy = 0 To 4095
                        For jj = 0 To 10

                            mask = 0


                            ' mask is 2 to the power jj, from 1 for jj = 0 up to 1024 for jj = 10,
                            ' matching the 0-2047 output of the curve.
                            If (jj = 0) Then mask = 1
                            If (jj = 1) Then mask = 2
                            If (jj = 2) Then mask = 4
                            If (jj = 3) Then mask = 8
                            If (jj = 4) Then mask = 16
                            If (jj = 5) Then mask = 32
                            If (jj = 6) Then mask = 64
                            If (jj = 7) Then mask = 128
                            If (jj = 8) Then mask = 256
                            If (jj = 9) Then mask = 512
                            If (jj = 10) Then mask = 1024

                            ' And on the Int16 value and the Integer mask gives a number, and If
                            ' treats any non-zero result as True, so the test holds exactly when
                            ' that bit is set.
                            If (last(fy) And mask) Then
                                comp(fy, jj) += 1
                            End If
                            If (last1(fy) And mask) Then
                                comp(fy, jj) += 2
                            End If
                            If (last2(fy) And mask) Then
                                comp(fy, jj) += 4
                            End If
                            If (last3(fy) And mask) Then
                                comp(fy, jj) += 8
                            End If
                            If (last4(fy) And mask) Then
                                comp(fy, jj) += 16
                            End If
                            If (last5(fy) And mask) Then
                                comp(fy, jj) += 32
                            End If
                            If (last6(fy) And mask) Then
                                comp(fy, jj) += 64
                            End If
                            If (last7(fy) And mask) Then
                                comp(fy, jj) += 128
                            End If

                        Next
                    Next


                    ' Right-aligns the width*16 used entries at the end of each 4096-byte plane.
                    ' For a 128-pixel capture, entries 0-2047 move to 2048-4095. The leading
                    ' entries are not written here. A capture wider than 256 pixels makes the
                    ' start index negative, and the conversion ends in the Catch.
                    For jj = 0 To 10

                        For lx = 0 To mybmp.Size.Width * 16 - 1
                            comp1(lx + 4096 - mybmp.Size.Width * 16, jj) = comp(lx, jj)
                        Next
                    Next

                    ' Planes are written lowest bit first, plane 0 to plane 10, each as 4096
                    ' bytes. Slot 4096 of comp1 is not written.
                    For jj = 0 To 10

                        For ly = 0 To 4095
                            filr.WriteByte(comp1(ly, jj))
                        Next

                    Next

                Else

                    ' This mode tests the curve output, not the raw colour. An output above 50
                    ' needs at least 35 after the offset of 19, which is a red of 54 or more
                    ' without srgb; a red of 53 gives 50 and stays off.
                    For fy = 0 To 4095
                        If (last(fy) > 50) Then
                            comp(fy, 0) += 1
                        End If
                        If (last1(fy) > 50) Then
                            comp(fy, 0) += 2
                        End If
                        If (last2(fy) > 50) Then

                            comp(fy, 0) += 4
                        End If
                        If (last3(fy) > 50) Then
                            comp(fy, 0) += 8
                        End If
                        If (last4(fy) > 50) Then
                            comp(fy, 0) += 16
                        End If
                        If (last5(fy) > 50) Then
                            comp(fy, 0) += 32
                        End If
                        If (last6(fy) > 50) Then
                            comp(fy, 0) += 64
                        End If
                        If (last7(fy) > 50) Then
                            comp(fy, 0) += 128
                        End If


                    Next

                    ' Only plane 0 is shifted here, with the same start index 4096 - width*16 as
                    ' in the checked branch.
                    For lx = 0 To mybmp.Size.Width * 16 - 1
                        comp1(lx + 4096 - mybmp.Size.Width * 16, 0) = comp(lx, 0)
                    Next

                    ' This mode writes one 4096-byte record per frame.
                    For ly = 0 To 4095
                        filr.WriteByte(comp1(ly, 0))
                    Next
                End If

            Else
                ' Reached on the tick after the last frame: playback stops, and the file is
                ' flushed and closed. Timer2 is disabled here, so this closing branch runs only
                ' once.
                AxShockwaveFlash2.StopPlay()
                filr.Flush()
                filr.Close()
                Timer3.Enabled = True
                Timer2.Enabled = False

            End If
        Catch ex As Exception
            ' The timer stops before the message, which would otherwise let more ticks run.
            Timer2.Enabled = False
            filr.Close()
            ' MessageBox.Show waits until the user dismisses it, and Timer3 is enabled only after
            ' that, so the form stays open while the error is on screen.
            MessageBox.Show(ex.Message)
            Timer3.Enabled = True
        End Try


    End Sub

    ''' <summary>
    ''' Closes the form once a conversion has ended. Timer3 is enabled only in the final branch or
    ''' the Catch of a converting tick, with the 500 ms interval set in the designer.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick


        Me.Close()
    End Sub

    ''' <summary>
    ''' Converts one frame per tick for colort 2, with 16x8 modules and 8-row bands. Each pixel
    ''' gives separate entries for red, green and blue, and red a second time. The entries then go
    ''' through the same offset and curve as in Timer2_Tick, without the srgb mean, and the same
    ''' bit-plane or threshold packing; the used part of a plane is width*32 entries.
    ''' </summary>
    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        Try


            ' Same end test as Timer2_Tick: a movie of TotalFrames frames takes TotalFrames + 1
            ' ticks.
            If frameIndex < AxShockwaveFlash2.TotalFrames Then
                ProgressBar1.Value = frameIndex
                AxShockwaveFlash2.GotoFrame(frameIndex)
                AxShockwaveFlash2.Refresh()
                frameIndex = frameIndex + 1
                Me.Text = frameIndex
                ' Here the capture is w*16 by h*8 pixels, so w = 4 and h = 8 give 64 by 64 and all
                ' eight bands are read.
                mybmp = copyFrame(PictureBox3, New RectangleF(0, 0, PictureBox3.Width, PictureBox3.Height))

                Dim last(4096) As Int16
                Dim last1(4096) As Int16
                Dim last2(4096) As Int16
                Dim last3(4096) As Int16
                Dim last4(4096) As Int16
                Dim last5(4096) As Int16
                Dim last6(4096) As Int16
                Dim last7(4096) As Int16
                Dim pair As Byte

                ' Reset for the same reason as in Timer2_Tick: fx and ly still hold 12 and 4096
                ' from the last tick's loops, and GetPixel uses them as offsets.
                fx = 0
                ly = 0
                cc = 0

                ' Entry order within one column: for pair = 0, each row from the band's bottom gives
                ' a red entry then a green entry (16 entries). For pair = 1, each row gives a blue
                ' entry then a red entry again (16 more). So cc = 32*lx + 16*pair + 2*fy + slot, and
                ' column 127 ends at cc 4095.
                For lx = 0 To 127
                    ' Example of the entry order: column 2, pair 1, fy = 3 puts blue at cc = 64 +
                    ' 16 + 6 = 86 and red at 87.
                    For pair = 0 To 1
                        For fy = 0 To 7

                            If pair = 0 Then
                                If lx < mybmp.Size.Width Then
                                    ' Band 0 is rows 7 down to 0, read from row 7 when fy = 0.
                                    ' Band b is rows 8b + 7 down to 8b and is read only when the
                                    ' capture is taller than 8b rows. The height h*8 is a multiple
                                    ' of 8, so every band read lies inside the bitmap.
                                    textcolor = mybmp.GetPixel(lx + fx, 7 - (ly + fy))


                                    ' Only the raw channel value is stored; this scheme has no
                                    ' srgb option.
                                    last(cc) = textcolor.R

                                    If mybmp.Size.Height > 8 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 15 - (ly + fy))
                                        last1(cc) = textcolor.R
                                    End If
                                    If mybmp.Size.Height > 16 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 23 - (ly + fy))
                                        last2(cc) = textcolor.R
                                    End If
                                    If mybmp.Size.Height > 24 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 31 - (ly + fy))
                                        last3(cc) = textcolor.R
                                    End If
                                    If mybmp.Size.Height > 32 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 39 - (ly + fy))

                                        last4(cc) = textcolor.R
                                    End If
                                    If mybmp.Size.Height > 40 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 47 - (ly + fy))

                                        last5(cc) = textcolor.R
                                    End If
                                    If mybmp.Size.Height > 48 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 55 - (ly + fy))

                                        last6(cc) = textcolor.R
                                    End If
                                    If mybmp.Size.Height > 56 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 63 - (ly + fy))

                                        last7(cc) = textcolor.R
                                    End If

                                End If
                                ' cc advances whether or not the column was sampled, so entry
                                ' positions depend only on lx, pair and fy.
                                cc += 1

                                ' Green of the same pixel goes to the next entry. For row fy of
                                ' column lx, red sits at 32*lx + 2*fy and green at 32*lx + 2*fy +
                                ' 1.
                                If lx < mybmp.Size.Width Then
                                    textcolor = mybmp.GetPixel(lx + fx, 7 - (ly + fy))
                                    last(cc) = textcolor.G
                                    If mybmp.Size.Height > 8 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 15 - (ly + fy))
                                        last1(cc) = textcolor.G
                                    End If
                                    If mybmp.Size.Height > 16 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 23 - (ly + fy))
                                        last2(cc) = textcolor.G
                                    End If
                                    If mybmp.Size.Height > 24 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 31 - (ly + fy))
                                        last3(cc) = textcolor.G
                                    End If
                                    If mybmp.Size.Height > 32 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 39 - (ly + fy))

                                        last4(cc) = textcolor.G
                                    End If
                                    If mybmp.Size.Height > 40 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 47 - (ly + fy))

                                        last5(cc) = textcolor.G
                                    End If
                                    If mybmp.Size.Height > 48 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 55 - (ly + fy))

                                        last6(cc) = textcolor.G
                                    End If
                                    If mybmp.Size.Height > 56 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 63 - (ly + fy))

                                        last7(cc) = textcolor.G
                                    End If
                                End If
                                cc += 1


                            Else

                                ' For pair = 1 the same rows are read again, now giving blue at
                                ' 32*lx + 16 + 2*fy.
                                If lx < mybmp.Size.Width Then
                                    textcolor = mybmp.GetPixel(lx + fx, 7 - (ly + fy))
                                    last(cc) = textcolor.B
                                    If mybmp.Size.Height > 8 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 15 - (ly + fy))
                                        last1(cc) = textcolor.B
                                    End If
                                    If mybmp.Size.Height > 16 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 23 - (ly + fy))
                                        last2(cc) = textcolor.B
                                    End If
                                    If mybmp.Size.Height > 24 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 31 - (ly + fy))
                                        last3(cc) = textcolor.B
                                    End If
                                    If mybmp.Size.Height > 32 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 39 - (ly + fy))

                                        last4(cc) = textcolor.B
                                    End If
                                    If mybmp.Size.Height > 40 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 47 - (ly + fy))

                                        last5(cc) = textcolor.B
                                    End If
                                    If mybmp.Size.Height > 48 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 55 - (ly + fy))

                                        last6(cc) = textcolor.B
                                    End If
                                    If mybmp.Size.Height > 56 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 63 - (ly + fy))

                                        last7(cc) = textcolor.B
                                    End If
                                End If
                                cc += 1

                                ' Red is stored a second time at 32*lx + 16 + 2*fy + 1, so each
                                ' pixel row fills four entries across the two pairs.
                                If lx < mybmp.Size.Width Then
                                    textcolor = mybmp.GetPixel(lx + fx, 7 - (ly + fy))
                                    last(cc) = textcolor.R
                                    If mybmp.Size.Height > 8 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 15 - (ly + fy))
                                        last1(cc) = textcolor.R
                                    End If
                                    If mybmp.Size.Height > 16 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 23 - (ly + fy))
                                        last2(cc) = textcolor.R
                                    End If
                                    If mybmp.Size.Height > 24 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 31 - (ly + fy))
                                        last3(cc) = textcolor.R
                                    End If
                                    If mybmp.Size.Height > 32 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 39 - (ly + fy))

                                        last4(cc) = textcolor.R
                                    End If
                                    If mybmp.Size.Height > 40 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 47 - (ly + fy))

                                        last5(cc) = textcolor.R
                                    End If
                                    If mybmp.Size.Height > 48 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 55 - (ly + fy))

                                        last6(cc) = textcolor.R
                                    End If
                                    If mybmp.Size.Height > 56 Then
                                        textcolor = mybmp.GetPixel(lx + fx, 63 - (ly + fy))

                                        last7(cc) = textcolor.R
                                    End If
                                End If
                                cc += 1

                            End If

                        Next
                    Next
                Next

                ' Same offset of 19 and curve as in Timer2_Tick, with 0-236 in and 0-2047 out.
                ' Example: a green of 100 gives 81, which lies in 74-91, so (81 - 73) * 5 + 182 =
                ' 222.
                For ly = 0 To 4095
                    If last(ly) > 20 - 1 Then
                        last(ly) -= 20 - 1
                    Else
                        last(ly) = 0
                    End If
                    If last(ly) = 236 Then last(ly) = 1024 * 2 - 1
                    If 236 > last(ly) And last(ly) > 217 Then last(ly) = (last(ly) - 217) * 24 + 1586
                    If 218 > last(ly) And last(ly) > 199 Then last(ly) = (last(ly) - 199) * 18 + 1262
                    If 200 > last(ly) And last(ly) > 181 Then last(ly) = (last(ly) - 181) * 14 + 1010
                    If 182 > last(ly) And last(ly) > 163 Then last(ly) = (last(ly) - 163) * 11 + 812
                    If 164 > last(ly) And last(ly) > 145 Then last(ly) = (last(ly) - 145) * 9 + 650
                    If 146 > last(ly) And last(ly) > 127 Then last(ly) = (last(ly) - 127) * 8 + 506
                    If 128 > last(ly) And last(ly) > 109 Then last(ly) = (last(ly) - 109) * 7 + 380
                    If 110 > last(ly) And last(ly) > 91 Then last(ly) = (last(ly) - 91) * 6 + 272
                    If 92 > last(ly) And last(ly) > 73 Then last(ly) = (last(ly) - 73) * 5 + 182
                    If 74 > last(ly) And last(ly) > 55 Then last(ly) = (last(ly) - 55) * 4 + 110
                    If 56 > last(ly) And last(ly) > 37 Then last(ly) = (last(ly) - 37) * 3 + 56
                    If 38 > last(ly) And last(ly) > 19 Then last(ly) = (last(ly) - 19) * 2 + 20


                    If last1(ly) > 20 - 1 Then
                        last1(ly) -= 20 - 1
                    Else

                        last1(ly) = 0
                    End If
                    If last1(ly) = 236 Then last1(ly) = 1024 * 2 - 1
                    If 236 > last1(ly) And last1(ly) > 217 Then last1(ly) = (last1(ly) - 217) * 24 + 1586
                    If 218 > last1(ly) And last1(ly) > 199 Then last1(ly) = (last1(ly) - 199) * 18 + 1262
                    If 200 > last1(ly) And last1(ly) > 181 Then last1(ly) = (last1(ly) - 181) * 14 + 1010
                    If 182 > last1(ly) And last1(ly) > 163 Then last1(ly) = (last1(ly) - 163) * 11 + 812
                    If 164 > last1(ly) And last1(ly) > 145 Then last1(ly) = (last1(ly) - 145) * 9 + 650
                    If 146 > last1(ly) And last1(ly) > 127 Then last1(ly) = (last1(ly) - 127) * 8 + 506
                    If 128 > last1(ly) And last1(ly) > 109 Then last1(ly) = (last1(ly) - 109) * 7 + 380
                    If 110 > last1(ly) And last1(ly) > 91 Then last1(ly) = (last1(ly) - 91) * 6 + 272
                    If 92 > last1(ly) And last1(ly) > 73 Then last1(ly) = (last1(ly) - 73) * 5 + 182
                    If 74 > last1(ly) And last1(ly) > 55 Then last1(ly) = (last1(ly) - 55) * 4 + 110
                    If 56 > last1(ly) And last1(ly) > 37 Then last1(ly) = (last1(ly) - 37) * 3 + 56
                    If 38 > last1(ly) And last1(ly) > 19 Then last1(ly) = (last1(ly) - 19) * 2 + 20


                    If last2(ly) > 20 - 1 Then
                        last2(ly) -= 20 - 1
                    Else

                        last2(ly) = 0
                    End If
                    If last2(ly) = 236 Then last2(ly) = 1024 * 2 - 1
                    If 236 > last2(ly) And last2(ly) > 217 Then last2(ly) = (last2(ly) - 217) * 24 + 1586
                    If 218 > last2(ly) And last2(ly) > 199 Then last2(ly) = (last2(ly) - 199) * 18 + 1262
                    If 200 > last2(ly) And last2(ly) > 181 Then last2(ly) = (last2(ly) - 181) * 14 + 1010
                    If 182 > last2(ly) And last2(ly) > 163 Then last2(ly) = (last2(ly) - 163) * 11 + 812
                    If 164 > last2(ly) And last2(ly) > 145 Then last2(ly) = (last2(ly) - 145) * 9 + 650
                    If 146 > last2(ly) And last2(ly) > 127 Then last2(ly) = (last2(ly) - 127) * 8 + 506
                    If 128 > last2(ly) And last2(ly) > 109 Then last2(ly) = (last2(ly) - 109) * 7 + 380
                    If 110 > last2(ly) And last2(ly) > 91 Then last2(ly) = (last2(ly) - 91) * 6 + 272
                    If 92 > last2(ly) And last2(ly) > 73 Then last2(ly) = (last2(ly) - 73) * 5 + 182
                    If 74 > last2(ly) And last2(ly) > 55 Then last2(ly) = (last2(ly) - 55) * 4 + 110
                    If 56 > last2(ly) And last2(ly) > 37 Then last2(ly) = (last2(ly) - 37) * 3 + 56
                    If 38 > last2(ly) And last2(ly) > 19 Then last2(ly) = (last2(ly) - 19) * 2 + 20


                    If last3(ly) > 20 - 1 Then
                        last3(ly) -= 20 - 1
                    Else

                        last3(ly) = 0
                    End If
                    If last3(ly) = 236 Then last3(ly) = 1024 * 2 - 1
                    If 236 > last3(ly) And last3(ly) > 217 Then last3(ly) = (last3(ly) - 217) * 24 + 1586
                    If 218 > last3(ly) And last3(ly) > 199 Then last3(ly) = (last3(ly) - 199) * 18 + 1262
                    If 200 > last3(ly) And last3(ly) > 181 Then last3(ly) = (last3(ly) - 181) * 14 + 1010
                    If 182 > last3(ly) And last3(ly) > 163 Then last3(ly) = (last3(ly) - 163) * 11 + 812
                    If 164 > last3(ly) And last3(ly) > 145 Then last3(ly) = (last3(ly) - 145) * 9 + 650
                    If 146 > last3(ly) And last3(ly) > 127 Then last3(ly) = (last3(ly) - 127) * 8 + 506
                    If 128 > last3(ly) And last3(ly) > 109 Then last3(ly) = (last3(ly) - 109) * 7 + 380
                    If 110 > last3(ly) And last3(ly) > 91 Then last3(ly) = (last3(ly) - 91) * 6 + 272
                    If 92 > last3(ly) And last3(ly) > 73 Then last3(ly) = (last3(ly) - 73) * 5 + 182
                    If 74 > last3(ly) And last3(ly) > 55 Then last3(ly) = (last3(ly) - 55) * 4 + 110
                    If 56 > last3(ly) And last3(ly) > 37 Then last3(ly) = (last3(ly) - 37) * 3 + 56
                    If 38 > last3(ly) And last3(ly) > 19 Then last3(ly) = (last3(ly) - 19) * 2 + 20


                    If last4(ly) > 20 - 1 Then
                        last4(ly) -= 20 - 1
                    Else

                        last4(ly) = 0
                    End If
                    If last4(ly) = 236 Then last4(ly) = 1024 * 2 - 1
                    If 236 > last4(ly) And last4(ly) > 217 Then last4(ly) = (last4(ly) - 217) * 24 + 1586
                    If 218 > last4(ly) And last4(ly) > 199 Then last4(ly) = (last4(ly) - 199) * 18 + 1262
                    If 200 > last4(ly) And last4(ly) > 181 Then last4(ly) = (last4(ly) - 181) * 14 + 1010
                    If 182 > last4(ly) And last4(ly) > 163 Then last4(ly) = (last4(ly) - 163) * 11 + 812
                    If 164 > last4(ly) And last4(ly) > 145 Then last4(ly) = (last4(ly) - 145) * 9 + 650
                    If 146 > last4(ly) And last4(ly) > 127 Then last4(ly) = (last4(ly) - 127) * 8 + 506
                    If 128 > last4(ly) And last4(ly) > 109 Then last4(ly) = (last4(ly) - 109) * 7 + 380
                    If 110 > last4(ly) And last4(ly) > 91 Then last4(ly) = (last4(ly) - 91) * 6 + 272
                    If 92 > last4(ly) And last4(ly) > 73 Then last4(ly) = (last4(ly) - 73) * 5 + 182
                    If 74 > last4(ly) And last4(ly) > 55 Then last4(ly) = (last4(ly) - 55) * 4 + 110
                    If 56 > last4(ly) And last4(ly) > 37 Then last4(ly) = (last4(ly) - 37) * 3 + 56
                    If 38 > last4(ly) And last4(ly) > 19 Then last4(ly) = (last4(ly) - 19) * 2 + 20


                    If last5(ly) > 20 - 1 Then
                        last5(ly) -= 20 - 1
                    Else

                        last5(ly) = 0
                    End If
                    If last5(ly) = 236 Then last5(ly) = 1024 * 2 - 1
                    If 236 > last5(ly) And last5(ly) > 217 Then last5(ly) = (last5(ly) - 217) * 24 + 1586
                    If 218 > last5(ly) And last5(ly) > 199 Then last5(ly) = (last5(ly) - 199) * 18 + 1262
                    If 200 > last5(ly) And last5(ly) > 181 Then last5(ly) = (last5(ly) - 181) * 14 + 1010
                    If 182 > last5(ly) And last5(ly) > 163 Then last5(ly) = (last5(ly) - 163) * 11 + 812
                    If 164 > last5(ly) And last5(ly) > 145 Then last5(ly) = (last5(ly) - 145) * 9 + 650
                    If 146 > last5(ly) And last5(ly) > 127 Then last5(ly) = (last5(ly) - 127) * 8 + 506
                    If 128 > last5(ly) And last5(ly) > 109 Then last5(ly) = (last5(ly) - 109) * 7 + 380
                    If 110 > last5(ly) And last5(ly) > 91 Then last5(ly) = (last5(ly) - 91) * 6 + 272
                    If 92 > last5(ly) And last5(ly) > 73 Then last5(ly) = (last5(ly) - 73) * 5 + 182
                    If 74 > last5(ly) And last5(ly) > 55 Then last5(ly) = (last5(ly) - 55) * 4 + 110
                    If 56 > last5(ly) And last5(ly) > 37 Then last5(ly) = (last5(ly) - 37) * 3 + 56
                    If 38 > last5(ly) And last5(ly) > 19 Then last5(ly) = (last5(ly) - 19) * 2 + 20


                    If last6(ly) > 20 - 1 Then
                        last6(ly) -= 20 - 1
                    Else

                        last6(ly) = 0
                    End If
                    If last6(ly) = 236 Then last6(ly) = 1024 * 2 - 1
                    If 236 > last6(ly) And last6(ly) > 217 Then last6(ly) = (last6(ly) - 217) * 24 + 1586
                    If 218 > last6(ly) And last6(ly) > 199 Then last6(ly) = (last6(ly) - 199) * 18 + 1262
                    If 200 > last6(ly) And last6(ly) > 181 Then last6(ly) = (last6(ly) - 181) * 14 + 1010
                    If 182 > last6(ly) And last6(ly) > 163 Then last6(ly) = (last6(ly) - 163) * 11 + 812
                    If 164 > last6(ly) And last6(ly) > 145 Then last6(ly) = (last6(ly) - 145) * 9 + 650
                    If 146 > last6(ly) And last6(ly) > 127 Then last6(ly) = (last6(ly) - 127) * 8 + 506
                    If 128 > last6(ly) And last6(ly) > 109 Then last6(ly) = (last6(ly) - 109) * 7 + 380
                    If 110 > last6(ly) And last6(ly) > 91 Then last6(ly) = (last6(ly) - 91) * 6 + 272
                    If 92 > last6(ly) And last6(ly) > 73 Then last6(ly) = (last6(ly) - 73) * 5 + 182
                    If 74 > last6(ly) And last6(ly) > 55 Then last6(ly) = (last6(ly) - 55) * 4 + 110
                    If 56 > last6(ly) And last6(ly) > 37 Then last6(ly) = (last6(ly) - 37) * 3 + 56
                    If 38 > last6(ly) And last6(ly) > 19 Then last6(ly) = (last6(ly) - 19) * 2 + 20


                    If last7(ly) > 20 - 1 Then
                        last7(ly) -= 20 - 1
                    Else

                        last7(ly) = 0
                    End If
                    If last7(ly) = 236 Then last7(ly) = 1024 * 2 - 1
                    If 236 > last7(ly) And last7(ly) > 217 Then last7(ly) = (last7(ly) - 217) * 24 + 1586
                    If 218 > last7(ly) And last7(ly) > 199 Then last7(ly) = (last7(ly) - 199) * 18 + 1262
                    If 200 > last7(ly) And last7(ly) > 181 Then last7(ly) = (last7(ly) - 181) * 14 + 1010
                    If 182 > last7(ly) And last7(ly) > 163 Then last7(ly) = (last7(ly) - 163) * 11 + 812
                    If 164 > last7(ly) And last7(ly) > 145 Then last7(ly) = (last7(ly) - 145) * 9 + 650
                    If 146 > last7(ly) And last7(ly) > 127 Then last7(ly) = (last7(ly) - 127) * 8 + 506
                    If 128 > last7(ly) And last7(ly) > 109 Then last7(ly) = (last7(ly) - 109) * 7 + 380
                    If 110 > last7(ly) And last7(ly) > 91 Then last7(ly) = (last7(ly) - 91) * 6 + 272
                    If 92 > last7(ly) And last7(ly) > 73 Then last7(ly) = (last7(ly) - 73) * 5 + 182
                    If 74 > last7(ly) And last7(ly) > 55 Then last7(ly) = (last7(ly) - 55) * 4 + 110
                    If 56 > last7(ly) And last7(ly) > 37 Then last7(ly) = (last7(ly) - 37) * 3 + 56
                    If 38 > last7(ly) And last7(ly) > 19 Then last7(ly) = (last7(ly) - 19) * 2 + 20


                Next

                ' comp is cleared for the same reason as in Timer2_Tick. fx ends this loop at 12,
                ' the value that the next tick resets.
                For fx = 0 To 11

                    For fy = 0 To 4095
                        comp(fy, fx) = 0
                    Next

                Next

                Dim mask As Integer = 0
                Dim jj As Integer = 0

                If CheckBox1.Checked = True Then


                    ' Packing as in Timer2_Tick: for plane jj, entry fy holds bit jj of each of
                    ' the eight bands, with band b at bit b.
                    For fy = 0 To 4095
                        For jj = 0 To 10

                            mask = 0


                            If (jj = 0) Then mask = 1
                            If (jj = 1) Then mask = 2
                            If (jj = 2) Then mask = 4
                            If (jj = 3) Then mask = 8
                            If (jj = 4) Then mask = 16
                            If (jj = 5) Then mask = 32
                            If (jj = 6) Then mask = 64
                            If (jj = 7) Then mask = 128
                            If (jj = 8) Then mask = 256
                            If (jj = 9) Then mask = 512
                            If (jj = 10) Then mask = 1024

                            If (last(fy) And mask) Then
                                comp(fy, jj) += 1
                            End If
                            If (last1(fy) And mask) Then
                                comp(fy, jj) += 2
                            End If
                            If (last2(fy) And mask) Then
                                comp(fy, jj) += 4
                            End If
                            If (last3(fy) And mask) Then
                                comp(fy, jj) += 8
                            End If
                            If (last4(fy) And mask) Then
                                comp(fy, jj) += 16
                            End If
                            If (last5(fy) And mask) Then
                                comp(fy, jj) += 32
                            End If
                            If (last6(fy) And mask) Then
                                comp(fy, jj) += 64
                            End If
                            If (last7(fy) And mask) Then
                                comp(fy, jj) += 128
                            End If

                        Next
                    Next


                    For jj = 0 To 10

                        ' Each column uses 32 entries, so width*32 entries are right-aligned. A
                        ' 64-pixel capture fills 2048-4095. Captures wider than 128 pixels make
                        ' the start index negative, and the conversion ends in the Catch.
                        For lx = 0 To mybmp.Size.Width * 2 * 16 - 1
                            comp1(lx + 4096 - mybmp.Size.Width * 2 * 16, jj) = comp(lx, jj)
                        Next
                    Next

                    ' Eleven planes of 4096 bytes each, lowest bit first.
                    For jj = 0 To 10

                        For ly = 0 To 4095
                            filr.WriteByte(comp1(ly, jj))
                        Next

                    Next

                Else

                    ' A channel whose curve value is above 50, which means a raw value of 54 or
                    ' more, sets its band's bit.
                    For fy = 0 To 4095
                        If (last(fy) > 50) Then
                            comp(fy, 0) += 1
                        End If
                        If (last1(fy) > 50) Then
                            comp(fy, 0) += 2
                        End If
                        If (last2(fy) > 50) Then

                            comp(fy, 0) += 4
                        End If
                        If (last3(fy) > 50) Then
                            comp(fy, 0) += 8
                        End If
                        If (last4(fy) > 50) Then
                            comp(fy, 0) += 16
                        End If
                        If (last5(fy) > 50) Then
                            comp(fy, 0) += 32
                        End If
                        If (last6(fy) > 50) Then
                            comp(fy, 0) += 64
                        End If
                        If (last7(fy) > 50) Then
                            comp(fy, 0) += 128
                        End If


                    Next

                    ' Shifts plane 0 so its width*32 used entries end at 4095; for 64 pixels they
                    ' start at 4096 - 2048 = 2048.
                    For lx = 0 To mybmp.Size.Width * 2 * 16 - 1
                        comp1(lx + 4096 - mybmp.Size.Width * 2 * 16, 0) = comp(lx, 0)
                    Next

                    For ly = 0 To 4095
                        filr.WriteByte(comp1(ly, 0))
                    Next
                End If
            Else
                ' Closing branch, run once on the tick after the last frame, as in Timer2_Tick.
                AxShockwaveFlash2.StopPlay()
                filr.Flush()
                filr.Close()

                Timer3.Enabled = True
                Timer4.Enabled = False
            End If

        Catch ex As Exception
            ' As in Timer2_Tick, a frame that fails ends the conversion with the error shown.
            Timer4.Enabled = False
            filr.Close()
            ' As in Timer2_Tick, Timer3 is enabled only after the message is dismissed.
            MessageBox.Show(ex.Message)
            Timer3.Enabled = True
        End Try

    End Sub


    ''' <summary>
    ''' fx, fy, lx and ly are For loop counters that all three ticks share and that keep their
    ''' values between ticks. Timer2_Tick and Timer4_Tick also use fx and ly as pixel offsets, which
    ''' is why they set both to 0 before sampling. Int16 holds the largest bound, 4095, plus the
    ''' step past it.
    ''' </summary>
    Private fx As Int16
    Private fy As Int16
    Private lx As Int16

    Private ly As Int16
    ''' <summary>
    ''' Bit planes of one frame, indexed by (entry, plane). The bounds 4096 and 12 are inclusive, so
    ''' it is 4097 by 13 bytes. Entries 0-4095 and planes 0-10 carry data, and each tick clears
    ''' planes 0-11 before adding bits.
    ''' </summary>
    Private comp(4096, 12) As Byte
    ''' <summary>
    ''' Right-aligned copy of comp that is written to the file. It is not cleared between ticks, so
    ''' the slots in front of the used entries keep their earlier contents, which stay zero as long
    ''' as the capture width stays the same through a run.
    ''' </summary>
    Private comp1(4096, 12) As Byte
    ''' <summary>
    ''' Index of the next frame to show and convert. Button1_Click sets it to 0, each converting
    ''' tick advances it by one, and it also drives ProgressBar1.Value and the title.
    ''' </summary>
    Private frameIndex As Long




    ''' <summary>
    ''' Converts one frame per tick for colort 1, with 16x8 modules. Instead of the curve it tests
    ''' each pixel's red and green against 100. It packs the eight 8-row bands into bits of one byte
    ''' per entry in tak, right-aligns the used entries into tak1, and writes that 4096-byte record
    ''' speed + 1 times.
    ''' </summary>
    Private Sub Timer16_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer16.Tick
        ' c picks the left half (0) or the right half (1) of an 8-pixel strip.
        Dim c As Int16
        Try


            If frameIndex < AxShockwaveFlash2.TotalFrames Then
                ProgressBar1.Value = frameIndex
                AxShockwaveFlash2.GotoFrame(frameIndex)
                AxShockwaveFlash2.Refresh()
                frameIndex = frameIndex + 1
                Me.Text = frameIndex
                ' A fresh bitmap on each tick, the size of the capture, so its red marks show only
                ' this frame's set pixels.
                litPixels = New Bitmap(Settings1.Default.w * majolx, Settings1.Default.h * majoly, PixelFormat.Format24bppRgb)
                ' The capture has the same w*16 by h*8 size as litPixels, so every coordinate that
                ' is sampled can also be marked.
                mybmp = copyFrame(PictureBox3, New RectangleF(0, 0, PictureBox3.Width, PictureBox3.Height))


                ' tak is cleared because the bands add their bits into it. tak1 is cleared so the
                ' entries in front of the right-aligned data are 0. Slot 4096 of each array is
                ' left alone.
                For ly = 0 To 4095
                    tak(ly) = 0
                    tak1(ly) = 0
                Next
                cc = 0

                ' The loop order sets the entry layout. lx steps by 8 (16 / 2) over 32 strips; ly
                ' takes the lower four rows (1) before the upper four (0); c takes the left and
                ' then the right four columns; then come fy rows and fx columns, and each pixel
                ' gets a red entry and then a green one. So cc = 128*(lx/8) + 64*(1 - ly) + 32*c +
                ' 8*fy + 2*fx, plus 1 for green, ending at 4095.
                For lx = 0 To 255 Step 16 / 2
                    ' Example: the pixel at x = 10, y = 5 lies in strip lx = 8 with c = 0, fx = 2,
                    ' ly = 1 and fy = 1, so its red entry is 128 + 0 + 0 + 8 + 4 = 140 and its
                    ' green entry is 141.
                    For ly = 1 To 0 Step -1
                        For c = 0 To 1
                            For fy = 0 To 3
                                For fx = 0 To 3

                                    ' The width test is made per strip. The capture width w*16 is
                                    ' a multiple of 16, so each 8-column strip lies either wholly
                                    ' inside the capture or wholly outside it.
                                    If lx < mybmp.Size.Width Then

                                        ' Here ly and fx are loop counters, not offsets. The row
                                        ' ly*4 + fy lies within band 0, and each further band adds
                                        ' 8 rows.
                                        textcolor = mybmp.GetPixel(lx + fx + (c * 4), ((ly * 4) + fy))
                                        ' A red above 100 sets bit 0 for band 0 and paints that
                                        ' pixel red in litPixels. Band b adds 2^b, up to 128 for
                                        ' band 7, so the byte never exceeds 255.
                                        If textcolor.R > 100 Then tak(cc) += 1 : litPixels.SetPixel(lx + fx + (c * 4), (ly * 4) + fy, Color.Red)

                                        ' Band 1, rows 8-15, is read only when the capture is
                                        ' taller than 8 rows. A 32-row capture uses bands 0-3 and
                                        ' leaves bits 4-7 at zero.
                                        If mybmp.Size.Height > 8 Then
                                            textcolor = mybmp.GetPixel(lx + fx + (c * 4), 8 + ((ly * 4) + fy))
                                            If textcolor.R > 100 Then tak(cc) += 2 : litPixels.SetPixel(lx + fx + (c * 4), 8 + ((ly * 4) + fy), Color.Red)
                                        End If
                                        If mybmp.Size.Height > 16 Then
                                            textcolor = mybmp.GetPixel(lx + fx + (c * 4), 16 + ((ly * 4) + fy))
                                            If textcolor.R > 100 Then tak(cc) += 4 : litPixels.SetPixel(lx + fx + (c * 4), 16 + ((ly * 4) + fy), Color.Red)
                                        End If
                                        If mybmp.Size.Height > 24 Then
                                            textcolor = mybmp.GetPixel(lx + fx + (c * 4), 24 + ((ly * 4) + fy))
                                            If textcolor.R > 100 Then tak(cc) += 8 : litPixels.SetPixel(lx + fx + (c * 4), 24 + ((ly * 4) + fy), Color.Red)
                                        End If
                                        If mybmp.Size.Height > 32 Then
                                            textcolor = mybmp.GetPixel(lx + fx + (c * 4), 32 + ((ly * 4) + fy))
                                            If textcolor.R > 100 Then tak(cc) += 16 : litPixels.SetPixel(lx + fx + (c * 4), 32 + ((ly * 4) + fy), Color.Red)
                                        End If
                                        If mybmp.Size.Height > 40 Then
                                            textcolor = mybmp.GetPixel(lx + fx + (c * 4), 40 + ((ly * 4) + fy))
                                            If textcolor.R > 100 Then tak(cc) += 32 : litPixels.SetPixel(lx + fx + (c * 4), 40 + ((ly * 4) + fy), Color.Red)
                                        End If
                                        If mybmp.Size.Height > 48 Then
                                            textcolor = mybmp.GetPixel(lx + fx + (c * 4), 48 + ((ly * 4) + fy))
                                            If textcolor.R > 100 Then tak(cc) += 64 : litPixels.SetPixel(lx + fx + (c * 4), 48 + ((ly * 4) + fy), Color.Red)
                                        End If
                                        If mybmp.Size.Height > 56 Then
                                            textcolor = mybmp.GetPixel(lx + fx + (c * 4), 56 + ((ly * 4) + fy))
                                            If textcolor.R > 100 Then tak(cc) += 128 : litPixels.SetPixel(lx + fx + (c * 4), 56 + ((ly * 4) + fy), Color.Red)
                                        End If


                                    End If
                                    ' The red entry is finished and cc moves to the pixel's green
                                    ' entry. Both increments happen whether or not the strip was
                                    ' sampled.
                                    cc += 1
                                    If lx < mybmp.Size.Width Then
                                        textcolor = mybmp.GetPixel(lx + fx + (c * 4), ((ly * 4) + fy))
                                        ' Green uses the same threshold and the same band bits.
                                        ' Both channels paint Color.Red into litPixels, so a pixel
                                        ' set only through green is also marked red there.
                                        If textcolor.G > 100 Then tak(cc) += 1 : litPixels.SetPixel(lx + fx + (c * 4), (ly * 4) + fy, Color.Red)

                                        If mybmp.Size.Height > 8 Then
                                            textcolor = mybmp.GetPixel(lx + fx + (c * 4), 8 + ((ly * 4) + fy))
                                            If textcolor.G > 100 Then tak(cc) += 2 : litPixels.SetPixel(lx + fx + (c * 4), 8 + ((ly * 4) + fy), Color.Red)
                                        End If
                                        If mybmp.Size.Height > 16 Then
                                            textcolor = mybmp.GetPixel(lx + fx + (c * 4), 16 + ((ly * 4) + fy))
                                            If textcolor.G > 100 Then tak(cc) += 4 : litPixels.SetPixel(lx + fx + (c * 4), 16 + ((ly * 4) + fy), Color.Red)
                                        End If
                                        If mybmp.Size.Height > 24 Then
                                            textcolor = mybmp.GetPixel(lx + fx + (c * 4), 24 + ((ly * 4) + fy))
                                            If textcolor.G > 100 Then tak(cc) += 8 : litPixels.SetPixel(lx + fx + (c * 4), 24 + ((ly * 4) + fy), Color.Red)
                                        End If
                                        If mybmp.Size.Height > 32 Then
                                            textcolor = mybmp.GetPixel(lx + fx + (c * 4), 32 + ((ly * 4) + fy))
                                            If textcolor.G > 100 Then tak(cc) += 16 : litPixels.SetPixel(lx + fx + (c * 4), 32 + ((ly * 4) + fy), Color.Red)
                                        End If
                                        If mybmp.Size.Height > 40 Then
                                            textcolor = mybmp.GetPixel(lx + fx + (c * 4), 40 + ((ly * 4) + fy))
                                            If textcolor.G > 100 Then tak(cc) += 32 : litPixels.SetPixel(lx + fx + (c * 4), 40 + ((ly * 4) + fy), Color.Red)
                                        End If
                                        If mybmp.Size.Height > 48 Then
                                            textcolor = mybmp.GetPixel(lx + fx + (c * 4), 48 + ((ly * 4) + fy))
                                            If textcolor.G > 100 Then tak(cc) += 64 : litPixels.SetPixel(lx + fx + (c * 4), 48 + ((ly * 4) + fy), Color.Red)
                                        End If
                                        If mybmp.Size.Height > 56 Then
                                            textcolor = mybmp.GetPixel(lx + fx + (c * 4), 56 + ((ly * 4) + fy))
                                            If textcolor.G > 100 Then tak(cc) += 128 : litPixels.SetPixel(lx + fx + (c * 4), 56 + ((ly * 4) + fy), Color.Red)
                                        End If


                                    End If
                                    cc += 1

                                Next

                            Next
                        Next

                    Next

                Next


                ' Right-aligns width*16 entries at the end of the 4096-byte frame. A 128-pixel
                ' capture fills 2048-4095. A capture wider than 256 pixels makes the index
                ' negative, and the conversion ends in the Catch.
                For lx = 0 To mybmp.Size.Width * 16 - 1
                    tak1(lx + 4096 - mybmp.Size.Width * 16) = tak(lx)
                Next


                ' Writes the same 4096 bytes speed + 1 times: speed 0 writes one copy, and speed 2
                ' writes three copies, 12288 bytes per movie frame.
                For lx = 0 To Settings1.Default.speed
                    For ly = 0 To 4095
                        filr.WriteByte(tak1(ly))

                    Next
                Next

            Else
                ' Closing branch, run once on the tick after the last frame, as in Timer2_Tick.
                AxShockwaveFlash2.StopPlay()
                filr.Flush()
                filr.Close()

                Timer3.Enabled = True
                Timer16.Enabled = False
            End If

        Catch ex As Exception
            ' As in Timer2_Tick, a frame that fails ends the conversion with the error shown.
            Timer16.Enabled = False
            filr.Close()
            ' As in Timer2_Tick, Timer3 is enabled only after the message is dismissed, so the
            ' form closes after the user has seen the error.
            MessageBox.Show(ex.Message)
            Timer3.Enabled = True
        End Try
    End Sub

End Class
