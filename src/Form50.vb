Public Class Form50
    Dim played As Boolean
    Dim recording As Boolean
    Dim nfil As Int16 = 1
    Dim textbox3 As String
    Dim filr As System.IO.FileStream
    Dim cc As Integer
    Dim mybmp As Bitmap = New Bitmap(128, 32, Imaging.PixelFormat.Format24bppRgb)
    Dim mybmp3 As Bitmap = New Bitmap(128, 32, Imaging.PixelFormat.Format24bppRgb)
    Dim test As Bitmap = New Bitmap(128, 32, Imaging.PixelFormat.Format24bppRgb)
    Dim mybmp1 As Bitmap = New Bitmap(128, 32, Imaging.PixelFormat.Format24bppRgb)
    Dim textcolor As Color
    Dim tak(8192) As Byte
    Dim tak1(8192) As Byte
    Dim buf As Bitmap = New Bitmap(64, 24, Imaging.PixelFormat.Format24bppRgb)
    Dim fx As Int16
    Dim fy As Int16
    Dim lx As Int16
    Dim lmo As Int16
    Dim ly As Int16
    Dim comp(8192, 12) As Byte
    Dim comp1(8192, 12) As Byte
    Dim folderNumber As Int16
    Dim i As Short

    Public Sub New()
        InitializeComponent()
        AddHandler Button3.Click, AddressOf Button3_Click
    End Sub

    ''' <summary>
    ''' Layout pass that runs once per change. It turns itself off at the end, and each track bar
    ''' scroll turns it on again. The clip is loaded by the first pass only, so a scroll does not
    ''' restart it.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If Settings1.Default.colort = 0 Then
            CheckBox1.Visible = True
            CheckBox1.Checked = Settings1.Default.srgb
        Else
            CheckBox1.Visible = False
        End If
        If AxWindowsMediaPlayer1.URL <> Settings1.Default.fil Then AxWindowsMediaPlayer1.URL = Settings1.Default.fil

        Dim linel As Int16
        Dim leftl As Int16
        Dim topl As Int16
        Dim linet As Int16
        ' Centres the layout on x 266. Example: a 128 x 32 sign gives left 202, preview top 84 and
        ' capture top 304.
        topl = 220 - (Settings1.Default.anih / 2)
        leftl = 266 - (Settings1.Default.aniw / 2)
        PictureBox1.Location = New Point(leftl, topl - 120)
        PictureBox1.Height = Settings1.Default.anih
        PictureBox1.Width = Settings1.Default.aniw
        linet = 320 - (Settings1.Default.anih / 2)
        linel = 266 - (Settings1.Default.aniw / 2)
        TrackBar1.Width = Settings1.Default.aniw + 20
        TrackBar2.Height = Settings1.Default.anih + 20
        TrackBar1.Location = New Point(linel - 10, linet - TrackBar1.Height)
        TrackBar2.Location = New Point(linel - TrackBar2.Width, linet - 10)
        AxWindowsMediaPlayer1.Location = New Point(linel, linet)
        PictureBox3.Location = New Point(linel, linet)
        ' TrackBar2 has a minimum of 1, so the capture area is at most anih - 1 rows tall. Its
        ' maximum is anih - 1, so the area is at least 1 row tall.
        PictureBox3.Height = Settings1.Default.anih - TrackBar2.Value
        PictureBox3.Width = TrackBar1.Value
        ' The player is 64 rows taller than the capture area. Panel1 sits directly below that area
        ' and is 65 rows high, so it covers those extra rows.
        AxWindowsMediaPlayer1.Height = Settings1.Default.anih - TrackBar2.Value + 64
        AxWindowsMediaPlayer1.Width = TrackBar1.Value
        Panel1.Location = New Point(linel, linet + (Settings1.Default.anih - TrackBar2.Value))
        Panel1.Width = TrackBar1.Value
        Panel1.Height = 65
        Timer1.Enabled = False
    End Sub
    Private Sub Form50_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub Form50_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is refused while either recording timer runs. The player is closed only when the
        ' form really closes.
        If Timer13.Enabled = True Or Timer4.Enabled = True Then
            e.Cancel = True
        Else
            AxWindowsMediaPlayer1.close()
        End If
    End Sub

    Private Sub Form50_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
        ' The width bar starts at the full sign width, and the height trim starts at its minimum
        ' of 1.
        TrackBar1.Maximum = Settings1.Default.aniw
        TrackBar1.Value = Settings1.Default.aniw
        TrackBar2.Maximum = Settings1.Default.anih - 1
        TrackBar2.Value = 1
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' The first click (recording False) makes a new numbered folder, one whose folder does not exist
    ''' yet, and plays the clip again from its start. Timer3 then starts the frame timer of the
    ''' colour type while the clip plays, and writes the summary and closes the form when it ends.
    ''' The next click stops the frame timer and closes the player, which ends the recording the
    ''' same way.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If recording = False Then
            folderNumber = 1
            While IO.Directory.Exists(Settings1.Default.work & "animation\" & Settings1.Default.prog & "\" & Settings1.Default.naheye & "\" & folderNumber)
                folderNumber += 1
            End While
            ' Save throws unless the frame folder exists.
            IO.Directory.CreateDirectory(Settings1.Default.work & "animation\" & Settings1.Default.prog & "\" & Settings1.Default.naheye & "\" & folderNumber)
            i = 0
            played = False
            recording = True
            AxWindowsMediaPlayer1.close()
            AxWindowsMediaPlayer1.URL = Settings1.Default.fil
            AxWindowsMediaPlayer1.Enabled = False
            Timer3.Enabled = True
        Else
            ' The frame timer stops at once, so the closed player is not recorded.
            Timer13.Enabled = False
            Timer4.Enabled = False
            AxWindowsMediaPlayer1.close()
        End If
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Beeps once per Timer2 tick, every second, for as long as playback runs.
        If AxWindowsMediaPlayer1.playState = WMPLib.WMPPlayState.wmppsPlaying Then
            Beep()
        End If

    End Sub
    ''' <summary>
    ''' Reads pixels from the on-screen area of src, so the copy holds
    ''' whatever is drawn there at that moment and not the control's Image.
    ''' </summary>
    Public Function copyFrame(ByVal src As PictureBox, ByVal rect As RectangleF) As Bitmap
        Dim srcGr As Graphics = src.CreateGraphics()
        Dim destBmp As Bitmap = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
        Dim destGr As Graphics = Graphics.FromImage(destBmp)
        ' A copy of the screen pixels over src. Only the selected width and height are copied, into the top-left
        ' corner of the aniw x anih bitmap.
        destGr.CopyFromScreen(src.PointToScreen(Point.Round(rect.Location)), Point.Empty, Size.Round(rect.Size))
        Dim output As Bitmap = CType(destBmp.Clone, Bitmap)
        destBmp.Dispose()
        srcGr.Dispose()
        destGr.Dispose()
        Return output
    End Function
    Private Sub Timer13_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer13.Tick
        Try
            ' The number is raised before the capture, so the first file is 1.bmp and, after
            ' stopping, i equals the frame count written to the text file. i is a Short, so past
            ' 32767 the increment throws and every later frame is dropped. Any other failure in
            ' this tick is also swallowed after i has been raised, and the Catch lowers i again,
            ' so the lost frame leaves no gap in the numbering and is not counted.
            i = i + 1
            Me.Text = i
            mybmp.Dispose()
            mybmp = New Bitmap(TrackBar1.Value, Settings1.Default.anih - TrackBar2.Value, Imaging.PixelFormat.Format24bppRgb)

            mybmp3 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
            mybmp1.Dispose()
            mybmp1 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)

            mybmp.Dispose()
            mybmp = copyFrame(PictureBox3, New RectangleF(0, 0, TrackBar1.Value, Settings1.Default.anih - TrackBar2.Value))

            Dim gr As Graphics = Graphics.FromImage(mybmp3)

            Dim ratiox As Single = mybmp3.Width / TrackBar1.Value
            Dim ratioy As Single = mybmp3.Height / (Settings1.Default.anih - TrackBar2.Value)

            gr.ResetTransform() 'remove any previous tfxs.
            gr.ScaleTransform(ratiox, ratioy)
            ' The draw point (ratiox, ratioy) is scaled again by the transform and lands at ratiox
            ' squared, so this shift brings it back to 0. Example: 64 captured columns stretched
            ' to 128 give ratio 2, so the draw point 2 scales to 4 and then shifts by -4 to 0.
            Dim offsetx As Single = ((mybmp3.Width / TrackBar1.Value * (mybmp3.Width / TrackBar1.Value)))
            Dim offsety As Single = ((mybmp3.Height / (Settings1.Default.anih - TrackBar2.Value) * (mybmp3.Height / (Settings1.Default.anih - TrackBar2.Value))))
            gr.TranslateTransform(-offsetx, -offsety, System.Drawing.Drawing2D.MatrixOrder.Append)
            gr.DrawImage(mybmp, ratiox, ratioy)
            gr.Dispose()

            Dim myrect As New Rectangle(0, 0, mybmp3.Width, mybmp3.Height)
            Dim bmpData As Imaging.BitmapData
            bmpData = mybmp3.LockBits(myrect, Imaging.ImageLockMode.ReadWrite, Imaging.PixelFormat.Format24bppRgb)
            Dim scan0 As IntPtr = bmpData.Scan0
            Dim nump As Integer
            ' Rows of a 24bpp bitmap are padded to a multiple of 4 bytes, and Width Mod 4 is
            ' exactly that padding. Example: width 30 gives 90 bytes plus 2, so each row takes 92
            ' bytes.
            nump = mybmp3.Width * mybmp3.Height * 3 + (mybmp3.Width Mod 4) * mybmp3.Height
            Dim rgbValues(nump - 1) As Byte
            Dim rgbValues1(nump - 1) As Byte
            System.Runtime.InteropServices.Marshal.Copy(scan0, rgbValues, 0, nump)


            If CheckBox1.Checked = True Then
                Dim y As Integer
                Dim x As Integer
                Dim newpos As Integer
                Dim pos As Integer
                Dim length As Integer
                Dim lastRow As Integer
                length = mybmp3.Width Mod 4 + (mybmp3.Width * 3)
                lastRow = mybmp3.Height - 1
                For y = 0 To lastRow
                    newpos = length * y
                    ' Memory order is blue, green, red, so pos + 2 is the red byte. rgbValues1
                    ' starts all zero, so blue and green are written back as 0 and only red
                    ' carries the picture.
                    For x = 0 To length - 3 Step 3
                        pos = x + newpos
                        ' The weights add up to 1.0, so the result never exceeds 255. Example: B
                        ' 100, G 200 and R 50 give 10 + 120 + 15 = 145.
                        rgbValues1(pos + 2) = CByte(rgbValues(pos + 0) * 0.1 + rgbValues(pos + 1) * 0.6 + rgbValues(pos + 2) * 0.3)
                    Next
                Next

                System.Runtime.InteropServices.Marshal.Copy(rgbValues1, 0, scan0, nump)
                mybmp3.UnlockBits(bmpData)
                PictureBox1.Image = mybmp3

                mybmp3.Save(Settings1.Default.work & "animation\" & Settings1.Default.prog & "\" & Settings1.Default.naheye & "\" & folderNumber & "\" & i & ".bmp", Imaging.ImageFormat.Bmp)
            Else
                Dim y As Integer = 0
                Dim x As Integer = 0
                Dim newpos As Integer
                Dim pos As Integer
                Dim length As Integer
                Dim lastRow As Integer
                length = mybmp3.Width Mod 4 + (mybmp3.Width * 3)
                lastRow = mybmp3.Height - 1
                For y = 0 To lastRow
                    newpos = length * y
                    For x = 0 To length - 3 Step 3
                        pos = x + newpos
                        ' Plain mode keeps the source red value unchanged, and blue and green are
                        ' still cleared.
                        rgbValues1(pos + 2) = rgbValues(pos + 2)
                    Next
                Next
                System.Runtime.InteropServices.Marshal.Copy(rgbValues1, 0, scan0, nump)
                mybmp3.UnlockBits(bmpData)
                PictureBox1.Image = mybmp3

                mybmp3.Save(Settings1.Default.work & "animation\" & Settings1.Default.prog & "\" & Settings1.Default.naheye & "\" & folderNumber & "\" & i & ".bmp", Imaging.ImageFormat.Bmp)
            End If
        Catch ex As Exception
            ' At the Short's limit the increment itself failed, and i stays.
            If i < Short.MaxValue Then i = i - 1
        End Try
    End Sub
    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        Try
            ' The 30 ms preview is switched off here. In this mode each recorded frame is shown in
            ' PictureBox1 instead.
            Timer5.Enabled = False
            i = i + 1
            Me.Text = i
            mybmp.Dispose()
            mybmp = New Bitmap(TrackBar1.Value, Settings1.Default.anih - TrackBar2.Value, Imaging.PixelFormat.Format24bppRgb)
            mybmp3 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
            mybmp.Dispose()
            mybmp = copyFrame(PictureBox3, New RectangleF(0, 0, TrackBar1.Value, Settings1.Default.anih - TrackBar2.Value))
            Dim gr As Graphics = Graphics.FromImage(mybmp3)

            Dim ratiox As Single = mybmp3.Width / TrackBar1.Value
            Dim ratioy As Single = mybmp3.Height / (Settings1.Default.anih - TrackBar2.Value)

            gr.ResetTransform() 'remove any previous tfxs.
            gr.ScaleTransform(ratiox, ratioy)
            Dim offsetx As Single = ((mybmp3.Width / TrackBar1.Value * (mybmp3.Width / TrackBar1.Value)))
            Dim offsety As Single = ((mybmp3.Height / (Settings1.Default.anih - TrackBar2.Value) * (mybmp3.Height / (Settings1.Default.anih - TrackBar2.Value))))
            gr.TranslateTransform(-offsetx, -offsety, System.Drawing.Drawing2D.MatrixOrder.Append)
            gr.DrawImage(mybmp, ratiox, ratioy)
            gr.Dispose()
            PictureBox1.Image = mybmp3
            ' Full colour mode saves the scaled frame with all three channels kept.
            mybmp3.Save(Settings1.Default.work & "animation\" & Settings1.Default.prog & "\" & Settings1.Default.naheye & "\" & folderNumber & "\" & i & ".bmp", Imaging.ImageFormat.Bmp)
        Catch ex As Exception
            If i < Short.MaxValue Then i = i - 1
        End Try
    End Sub
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        ' Recording starts only once the player reports Playing. colort 0 uses the
        ' channel-reducing timer, colort 2 uses the full colour one, and other values record
        ' nothing.
        If AxWindowsMediaPlayer1.playState = WMPLib.WMPPlayState.wmppsPlaying Then
            played = True
            Button3.Text = "توقف"
            If Settings1.Default.colort = 0 Then
                Timer13.Enabled = True
            End If
            If Settings1.Default.colort = 2 Then
                Timer4.Enabled = True
            End If
        ElseIf recording Then
            ' played is set only after playback has been seen, so the count file is written only for
            ' a run that actually played.
            If played Then
                Timer3.Enabled = False
                Dim b As Byte
                If Settings1.Default.colort = 3 Then
                    For b = 0 To 10
                        mybmp = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)

                        buf = mybmp.Clone(New Rectangle(0, 0, Settings1.Default.aniw, Settings1.Default.anih), Imaging.PixelFormat.Format24bppRgb)
                        Dim gr As Graphics = Graphics.FromImage(buf)
                        gr.Clear(Color.Black)

                    Next

                End If
                If Settings1.Default.colort = 0 Then
                    Timer13.Enabled = False
                    ' FileMode.Create overwrites an earlier file of the same name. The lines are
                    ' width, height and then the frame count.
                    Dim sw2 As New IO.StreamWriter(IO.File.Open(Settings1.Default.work & "animation\" & Settings1.Default.prog & "\" & Settings1.Default.naheye & "\" & folderNumber & ".txt", IO.FileMode.Create))
                    sw2.WriteLine(Settings1.Default.aniw)
                    sw2.WriteLine(Settings1.Default.anih)

                    sw2.WriteLine(i)
                    sw2.Flush()
                    sw2.Close()
                End If

                If Settings1.Default.colort = 2 Then

                    Timer4.Enabled = False
                    Dim sw2 As New IO.StreamWriter(IO.File.Open(Settings1.Default.work & "animation\" & Settings1.Default.prog & "\" & Settings1.Default.naheye & "\" & folderNumber & ".txt", IO.FileMode.Create))
                    sw2.WriteLine(Settings1.Default.aniw)
                    sw2.WriteLine(Settings1.Default.anih)

                    sw2.WriteLine(i)
                    sw2.Flush()
                    sw2.Close()
                End If
                AxWindowsMediaPlayer1.close()
                Me.Close()
            End If

        End If
    End Sub

    Private Sub Timer5_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer5.Tick
        Try
            mybmp.Dispose()
            mybmp = New Bitmap(TrackBar1.Value, Settings1.Default.anih - TrackBar2.Value, Imaging.PixelFormat.Format24bppRgb)
            mybmp3 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
            mybmp.Dispose()
            mybmp = copyFrame(PictureBox3, New RectangleF(0, 0, TrackBar1.Value, Settings1.Default.anih - TrackBar2.Value))
            Dim gr As Graphics = Graphics.FromImage(mybmp3)

            Dim ratiox As Single = mybmp3.Width / TrackBar1.Value
            Dim ratioy As Single = mybmp3.Height / (Settings1.Default.anih - TrackBar2.Value)

            gr.ResetTransform() 'remove any previous tfxs.
            gr.ScaleTransform(ratiox, ratioy)
            Dim offsetx As Single = ((mybmp3.Width / TrackBar1.Value * (mybmp3.Width / TrackBar1.Value)))
            Dim offsety As Single = ((mybmp3.Height / (Settings1.Default.anih - TrackBar2.Value) * (mybmp3.Height / (Settings1.Default.anih - TrackBar2.Value))))
            gr.TranslateTransform(-offsetx, -offsety, System.Drawing.Drawing2D.MatrixOrder.Append)
            gr.DrawImage(mybmp, ratiox, ratioy)
            gr.Dispose()
            PictureBox1.Image = mybmp3
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        Timer1.Enabled = True
    End Sub

    Private Sub TrackBar2_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar2.Scroll
        Timer1.Enabled = True
    End Sub

End Class
