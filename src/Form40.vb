''' <summary>
''' Records a Flash movie frame by frame as numbered BMP files. Timer1 lays out the Flash player and
''' PictureBox3 at the size set by the two track bars. Button1 creates a fresh output folder and
''' starts Timer2 or Timer4. Each tick of those timers shows a frame, copies the screen pixels over
''' PictureBox3 through copyFrame, and saves them under the shared index i. After the last frame,
''' Timer3 closes the form.
''' </summary>
Public Class Form40

    Dim nfil As Int16 = 1
    Dim textbox3 As String
    Dim filr As System.IO.FileStream
    Dim cc As Integer
    ''' <summary>
    ''' Each of these starts as a 128x32 bitmap, but the capture ticks dispose and replace them on
    ''' every frame.
    ''' </summary>
    Dim mybmp As New Bitmap(128, 32, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
    Dim mybmp1 As New Bitmap(128, 32, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
    Dim mybmp3 As New Bitmap(128, 32, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
    Dim test As New Bitmap(128, 32, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
    Dim textcolor As Color
    Dim tak(8192), tak1(8192) As Byte
    Dim buf As New Bitmap(64, 24, Imaging.PixelFormat.Format24bppRgb)
    Dim fx, fy, lx, lmo, ly As Short
    Dim comp(8192, 12), comp1(8192, 12) As Byte
    ''' <summary>
    ''' Set by Button1_Click and read by every save, so all frames of one recording land in the same
    ''' numbered folder.
    ''' </summary>
    Dim folderNumber As Short
    ''' <summary>
    ''' Frame counter shared by Button1_Click and the capture ticks. It holds the next frame to
    ''' show, and after the increment it also names the file being saved.
    ''' </summary>
    Dim i As Long


    Public Sub New()
        InitializeComponent()
        ' Button1_Click has no Handles clause, so this AddHandler is its only connection to the
        ' button.
        AddHandler Button1.Click, AddressOf Button1_Click
    End Sub

    ''' <summary>
    ''' Copies rect from src's on-screen pixels into a new aniw x anih bitmap at (0,0). Anything
    ''' beyond that size is clipped. The Single rect values are rounded to Integer for the copy, e.g.
    ''' 63.5 becomes 64.
    ''' </summary>
    Public Function copyFrame(ByVal src As PictureBox, ByVal rect As RectangleF) As Bitmap
        ' CopyFromScreen reads whatever is visible on screen at that spot. The frame therefore
        ' holds the Flash player that Timer1 places over PictureBox3, and the window must stay
        ' visible and uncovered while recording.
        Dim gsrc As Graphics = src.CreateGraphics()
        Dim b As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
        Dim g As Graphics = Graphics.FromImage(b)
        ' A straight copy of the screen pixels over src.
        g.CopyFromScreen(src.PointToScreen(Point.Round(rect.Location)), Point.Empty, Size.Round(rect.Size))
        ' The clone is what the caller gets and must dispose; the capture ticks do this when they
        ' replace mybmp or mybmp3 on the next frame.
        Dim ret As Bitmap = b.Clone
        b.Dispose()
        gsrc.Dispose()
        g.Dispose()

        Return ret
    End Function

    Private Sub Form40_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Stopping playback and Timer2 here keeps a Timer2 tick from capturing or saving while the
        ' form is torn down.
        AxShockwaveFlash2.StopPlay()
        Timer2.Enabled = False
    End Sub

    Private Sub Form40_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        AxShockwaveFlash2.StopPlay()
        Timer2.Enabled = False
    End Sub

    ''' <summary>
    ''' TrackBar1 spans 1..aniw and starts at full width. TrackBar2 spans 1..anih-1 and starts at
    ''' 1, so the default capture height is anih-1 and the least is 1.
    ''' </summary>
    Private Sub Form40_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
        TrackBar1.Maximum = Settings1.Default.aniw
        TrackBar1.Value = Settings1.Default.aniw
        TrackBar2.Maximum = Settings1.Default.anih - 1
        TrackBar2.Value = 1
        ' CheckBox1 only matters for colort 0, because only that branch of Timer2_Tick reads it.
        If Settings1.Default.colort = 0 Then
            CheckBox1.Visible = True
            CheckBox1.Checked = Settings1.Default.srgb
        Else
            CheckBox1.Visible = False
        End If

        ' Timer1 acts as a one-shot layout pass: it sizes and places the controls once the form is
        ' shown, then turns itself off.
        Timer1.Enabled = True
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim c As Color
        Dim r, g, b As Byte
        ' The dialog result is not checked, so cancelling still applies whatever
        ' ColorDialog1.Color currently holds.
        ColorDialog1.ShowDialog()
        c = ColorDialog1.Color
        r = c.R
        g = c.G
        b = c.B
        ' The colour is packed as 0xRRGGBB. For example, r=255, g=128, b=0 gives 255*65536 +
        ' 128*256 + 0 = 16744448.
        AxShockwaveFlash2.BackgroundColor = r * 65536 + g * 256 + b
    End Sub

    ''' <summary>
    ''' Starts a recording into a new numbered folder, one whose folder does not exist yet. colort 2
    ''' records with Timer4, as Form4 does; every other colour type records with Timer2. The buttons
    ''' stay off, and Timer3 closes the form after the last frame.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        folderNumber = 1
        ' Looks for the first free number: if folders 1 and 2 already exist, this recording uses
        ' 3.
        While System.IO.Directory.Exists(Settings1.Default.work & "animation\" & Settings1.Default.prog & "\" & Settings1.Default.naheye & "\" & folderNumber)
            folderNumber += 1
        End While
        ' Save throws unless the frame folder exists.
        System.IO.Directory.CreateDirectory(Settings1.Default.work & "animation\" & Settings1.Default.prog & "\" & Settings1.Default.naheye & "\" & folderNumber)
        ToolStripStatusLabel1.Text = "لطفا صبر کنید"
        ' Reloads the movie so TotalFrames is current and playback starts from a known state
        ' before the first tick.
        AxShockwaveFlash2.LoadMovie(0, Settings1.Default.fil)
        ' Frame indexes run 0 to TotalFrames - 1, matching the Value the ticks set before they
        ' advance i.
        ProgressBar1.Maximum = AxShockwaveFlash2.TotalFrames - 1
        ' Resetting i makes the automatic mode start at frame 0, so a single run writes files
        ' 1.bmp through TotalFrames.bmp.
        i = 0
        ProgressBar1.Visible = True
        If Settings1.Default.colort = 2 Then
            Timer4.Enabled = True
        Else
            Timer2.Enabled = True
        End If
        Button1.Enabled = False
        Button2.Enabled = False
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim y, x As Short
        ' The capture area is centred on (320, 148). With aniw=128 and anih=32 this gives x=256
        ' and y=132, and the track bars sit just above and to the left of that point.
        y = 148 - (Settings1.Default.anih / 2)
        x = 320 - (Settings1.Default.aniw / 2)
        TrackBar1.Width = Settings1.Default.aniw + 20
        TrackBar2.Height = Settings1.Default.anih + 20
        TrackBar1.Location = New Point(x - 10, y - TrackBar1.Height)
        TrackBar2.Location = New Point(x - TrackBar2.Width, y - 10)
        AxShockwaveFlash2.Location = New Point(x, y)
        PictureBox3.Location = New Point(x, y)
        ' The capture area is TrackBar1.Value wide and anih - TrackBar2.Value high. TrackBar2 stops
        ' at anih - 1, so the height is at least 1.
        PictureBox3.Height = Settings1.Default.anih - TrackBar2.Value
        PictureBox3.Width = TrackBar1.Value
        AxShockwaveFlash2.Height = Settings1.Default.anih - TrackBar2.Value
        AxShockwaveFlash2.Width = TrackBar1.Value
        ' The movie is reloaded after every resize, so moving a track bar restarts it in the
        ' resized player.
        AxShockwaveFlash2.LoadMovie(0, Settings1.Default.fil)
        Timer1.Enabled = False

    End Sub

    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' In the first branch every tick seeks to frame i and stops after the last frame. Any
        ' other ComboBox1 text takes the second branch, which just captures whatever the player
        ' shows and keeps going until the form closes.
        If (ComboBox1.Text = "خودکار") Then
            If (i < AxShockwaveFlash2.TotalFrames) Then
                ProgressBar1.Value = i
                AxShockwaveFlash2.GotoFrame(i)
                AxShockwaveFlash2.Refresh()
                i += 1
                ' i is already advanced here, so the title shows the number of the file this tick
                ' saves.
                Me.Text = i
                mybmp.Dispose()
                ' The bitmaps are rebuilt every tick from the current track bar values, so a
                ' slider change during recording takes effect on the next frame.
                mybmp = New Bitmap(TrackBar1.Value, Settings1.Default.anih - TrackBar2.Value, Imaging.PixelFormat.Format24bppRgb)
                mybmp3.Dispose()
                mybmp3 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                mybmp1.Dispose()
                mybmp1 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
                mybmp.Dispose()
                ' mybmp is the raw crop, TrackBar1.Value wide and anih - TrackBar2.Value high,
                ' taken from the top-left of PictureBox3.
                mybmp = copyFrame(PictureBox3, New RectangleF(0, 0, TrackBar1.Value, Settings1.Default.anih - TrackBar2.Value))
                Dim g As Graphics
                g = System.Drawing.Graphics.FromImage(mybmp3)
                Dim ratioy, offsetx, ratiox As Single
                ' The scale factors stretch the crop to aniw x anih. For example, aniw=128 with a
                ' 64-pixel-wide crop gives ratiox=2.
                ratiox = mybmp3.Width / TrackBar1.Value
                ratioy = mybmp3.Height / (Settings1.Default.anih - TrackBar2.Value)
                g.ResetTransform()
                g.ScaleTransform(ratiox, ratioy)
                offsetx = ((mybmp3.Width / TrackBar1.Value) * (mybmp3.Width / TrackBar1.Value))
                Dim offsety As Single
                offsety = ((mybmp3.Height / (Settings1.Default.anih - TrackBar2.Value)) * (mybmp3.Height / (Settings1.Default.anih - TrackBar2.Value)))
                ' offsetx and offsety are ratiox squared and ratioy squared, applied after the scale in device
                ' pixels. That puts the image drawn at (ratiox, ratioy) at the origin: with ratiox=2,
                ' x=2 scales to 4 and the -4 shift brings it to 0.
                g.TranslateTransform(-offsetx, -offsety, Drawing2D.MatrixOrder.Append)
                g.DrawImage(mybmp, ratiox, ratioy)
                g.Dispose()
                ' Only colort 0 edits the pixel bytes; every other colour type saves the scaled
                ' frame unchanged.
                If (Settings1.Default.colort = 0) Then

                    Dim bb As Rectangle
                    bb = New Rectangle(0, 0, mybmp3.Width, mybmp3.Height)
                    Dim bmData As System.Drawing.Imaging.BitmapData = mybmp3.LockBits(bb, System.Drawing.Imaging.ImageLockMode.ReadWrite, Imaging.PixelFormat.Format24bppRgb)
                    Dim ptr As IntPtr = bmData.Scan0

                    ' For 24bpp rows padded to 4 bytes, the padding per row equals Width Mod 4.
                    ' With Width 126: 378 + 2 = 380 bytes per row, times Height, which covers the
                    ' whole locked buffer.
                    Dim bytes As Integer = mybmp3.Width * mybmp3.Height * 3 + (mybmp3.Width Mod 4) * mybmp3.Height
                    Dim rgbValues(bytes - 1) As Byte
                    Dim rgbValues2(bytes - 1) As Byte

                    System.Runtime.InteropServices.Marshal.Copy(ptr, rgbValues, 0, bytes)
                    If (CheckBox1.Checked) Then
                        Dim stride, rowc, rowStart As Integer 'stride for geting the width of bmp row bye row
                        ' This matches the padded row length used in the byte count, so rowStart
                        ' lands on the first pixel of each row.
                        stride = (mybmp3.Width Mod 4 + mybmp3.Width * 3)
                        For rowc = 0 To mybmp3.Height - 1 Step 1 'the loop that for gettin the value of each row 
                            rowStart = stride * rowc
                            For x = 0 To stride - 3 Step 3 'the loop thet make grayscale colors from rgb
                                Dim pos = x + rowStart
                                ' Bytes are in blue, green, red order. The weighted sum (for
                                ' example B=100, G=200, R=50 gives 10+120+15=145) goes into the
                                ' red byte only, and blue and green stay 0 in the new array.
                                rgbValues2(pos + 2) = rgbValues(pos + 0) * 0.1 + rgbValues(pos + 1) * 0.6 + rgbValues(pos + 2) * 0.3
                            Next
                        Next

                        ' The whole rgbValues2 buffer is written back. Unlocking comes before the
                        ' save so the bitmap is saved with the edited bytes.
                        System.Runtime.InteropServices.Marshal.Copy(rgbValues2, 0, ptr, bytes)
                        mybmp3.UnlockBits(bmData)
                        ' Because i was advanced earlier in this tick, frame 0 is saved as 1.bmp.
                        mybmp3.Save(Settings1.Default.work & "animation\" & Settings1.Default.prog & "\" & Settings1.Default.naheye & "\" & folderNumber & "\" & i & ".bmp", Imaging.ImageFormat.Bmp)
                    Else
                        Dim stride, rowc, rowStart As Integer
                        Dim pos As Integer
                        stride = (mybmp3.Width Mod 4 + mybmp3.Width * 3)
                        For rowc = 0 To mybmp3.Height - 1 Step 1
                            rowStart = stride * rowc
                            For x = 0 To stride - 3 Step 3
                                pos = x + rowStart
                                ' With CheckBox1 off, the red byte of each pixel is copied
                                ' unchanged, and blue and green are left at 0.
                                rgbValues2(pos + 2) = rgbValues(pos + 2)
                            Next
                        Next

                        System.Runtime.InteropServices.Marshal.Copy(rgbValues2, 0, ptr, bytes)
                        mybmp3.UnlockBits(bmData)
                        mybmp3.Save(Settings1.Default.work & "animation\" & Settings1.Default.prog & "\" & Settings1.Default.naheye & "\" & folderNumber & "\" & i & ".bmp", Imaging.ImageFormat.Bmp)
                    End If
                Else
                    ' Other colour types keep the full-colour stretched frame.
                    mybmp3.Save(Settings1.Default.work & "animation\" & Settings1.Default.prog & "\" & Settings1.Default.naheye & "\" & folderNumber & "\" & i & ".bmp", Imaging.ImageFormat.Bmp)
                End If


            Else
                ' Once i reaches TotalFrames the recording ends. Timer3 closes the form on a later
                ' tick, outside this handler.
                AxShockwaveFlash2.StopPlay()
                Timer3.Enabled = True
                Timer2.Enabled = False
            End If

        Else
            ' This branch has no GotoFrame and no TotalFrames check, so it records the player as
            ' it runs and never enables Timer3.
            AxShockwaveFlash2.Refresh()

            ' Here i only names the files; it keeps counting for as long as Timer2 runs.
            i += 1
            Me.Text = i

            mybmp.Dispose()
            mybmp = New Bitmap(TrackBar1.Value, Settings1.Default.anih - TrackBar2.Value, Imaging.PixelFormat.Format24bppRgb)
            mybmp3.Dispose()
            mybmp3 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
            mybmp1.Dispose()
            mybmp1 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
            mybmp.Dispose()
            mybmp = copyFrame(PictureBox3, New RectangleF(0, 0, TrackBar1.Value, Settings1.Default.anih - TrackBar2.Value))
            Dim g As Graphics

            g = System.Drawing.Graphics.FromImage(mybmp3)
            Dim ratioy, offsetx, ratiox As Single
            ratiox = mybmp3.Width / TrackBar1.Value
            ratioy = mybmp3.Height / (Settings1.Default.anih - TrackBar2.Value)
            g.ResetTransform()
            g.ScaleTransform(ratiox, ratioy)
            offsetx = ((mybmp3.Width / TrackBar1.Value) * (mybmp3.Width / TrackBar1.Value))
            Dim offsety As Single
            offsety = ((mybmp3.Height / (Settings1.Default.anih - TrackBar2.Value)) * (mybmp3.Height / (Settings1.Default.anih - TrackBar2.Value)))
            g.TranslateTransform(-offsetx, -offsety, Drawing2D.MatrixOrder.Append)
            g.DrawImage(mybmp, ratiox, ratioy)
            g.Dispose()
            ' Same colour handling as the first branch: grayscale or red-only for colort 0, full
            ' colour otherwise.
            If (Settings1.Default.colort = 0) Then

                Dim bb As Rectangle
                bb = New Rectangle(0, 0, mybmp3.Width, mybmp3.Height)
                Dim bmData As System.Drawing.Imaging.BitmapData = mybmp3.LockBits(bb, System.Drawing.Imaging.ImageLockMode.ReadWrite, Imaging.PixelFormat.Format24bppRgb)
                Dim ptr As IntPtr = bmData.Scan0

                Dim bytes As Integer = mybmp3.Width * mybmp3.Height * 3 + (mybmp3.Width Mod 4) * mybmp3.Height
                Dim rgbValues(bytes - 1) As Byte
                Dim rgbValues2(bytes - 1) As Byte

                System.Runtime.InteropServices.Marshal.Copy(ptr, rgbValues, 0, bytes)
                If (CheckBox1.Checked) Then
                    Dim stride, rowc, rowStart As Integer 'stride for geting the width of bmp row bye row
                    stride = (mybmp3.Width Mod 4 + mybmp3.Width * 3)
                    For rowc = 0 To mybmp3.Height - 1 Step 1 'the loop that for gettin the value of each row 
                        rowStart = stride * rowc
                        For x = 0 To stride - 3 Step 3 'the loop thet make grayscale colors from rgb
                            Dim pos = x + rowStart
                            rgbValues2(pos + 2) = rgbValues(pos + 0) * 0.1 + rgbValues(pos + 1) * 0.6 + rgbValues(pos + 2) * 0.3
                        Next
                    Next

                    System.Runtime.InteropServices.Marshal.Copy(rgbValues2, 0, ptr, bytes)
                    mybmp3.UnlockBits(bmData)
                    mybmp3.Save(Settings1.Default.work & "animation\" & Settings1.Default.prog & "\" & Settings1.Default.naheye & "\" & folderNumber & "\" & i & ".bmp", Imaging.ImageFormat.Bmp)
                Else
                    Dim stride, rowc, rowStart As Integer
                    Dim pos As Integer
                    stride = (mybmp3.Width Mod 4 + mybmp3.Width * 3)
                    For rowc = 0 To mybmp3.Height - 1 Step 1
                        rowStart = stride * rowc
                        For x = 0 To stride - 3 Step 3
                            pos = x + rowStart
                            rgbValues2(pos + 2) = rgbValues(pos + 2)
                        Next
                    Next

                    System.Runtime.InteropServices.Marshal.Copy(rgbValues2, 0, ptr, bytes)
                    mybmp3.UnlockBits(bmData)
                    mybmp3.Save(Settings1.Default.work & "animation\" & Settings1.Default.prog & "\" & Settings1.Default.naheye & "\" & folderNumber & "\" & i & ".bmp", Imaging.ImageFormat.Bmp)
                End If
            Else
                mybmp3.Save(Settings1.Default.work & "animation\" & Settings1.Default.prog & "\" & Settings1.Default.naheye & "\" & folderNumber & "\" & i & ".bmp", Imaging.ImageFormat.Bmp)
            End If


        End If


    End Sub

    ''' <summary>
    ''' Closing from a separate timer runs Me.Close after the capture tick has returned.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Me.Close()
    End Sub

    Private Sub Timer4_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        ' Any exception in a tick is ignored. If it comes after i += 1 that frame is skipped; if
        ' it comes before, the same frame is tried again on the next tick.
        Try


            If (i < AxShockwaveFlash2.TotalFrames) Then
                ProgressBar1.Value = i
                AxShockwaveFlash2.GotoFrame(i)
                AxShockwaveFlash2.Refresh()
                i += 1
                Me.Text = i

                mybmp3.Dispose()
                ' This mode does not stretch the crop. copyFrame places PictureBox3's pixels at
                ' the top-left of an aniw x anih bitmap, and the rest keeps its initial contents.
                mybmp3 = copyFrame(PictureBox3, New RectangleF(0, 0, PictureBox3.Width, PictureBox3.Height))
                mybmp3.Save(Settings1.Default.work & "animation\" & Settings1.Default.prog & "\" & Settings1.Default.naheye & "\" & folderNumber & "\" & i & ".bmp", Imaging.ImageFormat.Bmp)
            Else
                AxShockwaveFlash2.StopPlay()
                Timer3.Enabled = True
                Timer4.Enabled = False
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    Private Sub AxShockwaveFlash2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxShockwaveFlash2.Enter

    End Sub

    Private Sub TrackBar2_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar2.Scroll
        ' Each scroll re-arms the one-shot Timer1, which resizes PictureBox3 and the player to the
        ' new capture area and reloads the movie.
        Timer1.Enabled = True
    End Sub

    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        Timer1.Enabled = True
    End Sub
End Class
