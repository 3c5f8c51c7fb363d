''' <summary>
''' Shows the contents of a .led file in PictureBox1, one 90112-byte block per timer tick. From
''' Load, Timer1 keeps the preview sized and centred from saved settings. Opening a file reads its
''' 1024-byte header into bufpi0, sizes the preview from that header, stops Timer1 and starts
''' Timer2. Each Timer2 tick reads the next block from the still-open ledFile into bufpi0, spreads
''' its channel bytes into per-band buffers, copies its rows into frame and shows a copy of frame.
''' The stream position carries over from tick to tick, and frame, scratch, mybmp and cc are rebuilt
''' or reset on every tick.
''' </summary>
Public Class Form22
    Dim clos As Boolean
    Dim bott As Boolean
    Dim nfil As Short = 1
    Dim textbox3 As String
    Dim filr As System.IO.FileStream
    ''' <summary>
    ''' Write index into the band buffers of Timer2_Tick. It is reset to 0 on every tick and rises
    ''' by two for each pixel column visited.
    ''' </summary>
    Dim cc As Integer
    ''' <summary>
    ''' Replaced on every tick: first by a bitmap of settings w * majox by h * majoy, then by frame
    ''' itself.
    ''' </summary>
    Dim mybmp As New System.Drawing.Bitmap(128, 32, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
    Dim scratch As New System.Drawing.Bitmap(128, 32, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
    ''' <summary>
    ''' Target bitmap for the decoded block. Each tick recreates it at the PictureBox1 size and
    ''' shows a copy of it.
    ''' </summary>
    Dim frame As New System.Drawing.Bitmap(128, 32, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
    Dim mybmp1 As New System.Drawing.Bitmap(128, 32, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
    Dim textcolor As System.Drawing.Color
    Dim mybmp10 As New System.Drawing.Bitmap(128, 32, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
    Dim tak(8192) As Byte
    Dim tak1(8192) As Byte
    Dim buf As New System.Drawing.Bitmap(64, 24, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
    Dim fx As Short
    Dim fy As Short
    Dim lx As Short
    Dim lmo As Short
    Dim ly As Short
    Dim comp(8192, 12) As Byte
    Dim comp1(8192, 12) As Byte

    Private Sub Form22_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Timer1 starts here, so the preview follows the saved size until a file is opened.
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Left open after Button1_Click, so each Timer2 tick continues reading where the last one
    ''' stopped.
    ''' </summary>
    Dim ledFile As System.IO.FileStream
    ''' <summary>
    ''' Holds the 1024-byte header after a file is opened, then each frame block. The upper bound
    ''' 90112 gives room for one full block.
    ''' </summary>
    Dim bufpi0(90112) As Byte
    ''' <summary>
    ''' Read only when upnand is True, as the source of the second set of band buffers.
    ''' </summary>
    Dim bufpi1(90112) As Byte
    ''' <summary>
    ''' When True, bufr1 to bufbb1 are taken from bands 0 to 3 of bufpi1 instead of bands 4 to 7 of
    ''' bufpi0.
    ''' </summary>
    Dim upnand As Boolean

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        OpenFileDialog1.Filter = "led files|*.led"


        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ledFile = New System.IO.FileStream(OpenFileDialog1.FileName, IO.FileMode.Open, IO.FileAccess.Read)
            ' Leaves the stream at byte 1024, so the first Timer2 tick reads the first block after
            ' the header.
            ledFile.Read(bufpi0, 0, 1024)

            ' Timer ticks run on the UI thread, so the first Timer2 tick only comes after this
            ' handler returns and the size below is already set. Timer1 stops, so the header size
            ' stays.
            Timer1.Enabled = False
            Timer2.Enabled = True
            ' The preview is centred on x = 388 using the header width. For example, width 512
            ' gives x = 132; an odd width yields a half value that is rounded when converted.
            PictureBox1.Location = New Point(388 - (bufpi0(8) + (bufpi0(9) * 256)) / 2, 20)
            ' The height comes from the single byte at offset 4, so it is limited to 0 to 255.
            PictureBox1.Height = bufpi0(4)
            ' The width is a little-endian 16-bit value in bytes 8 and 9. For example, bytes 0 and
            ' 2 give 512.
            PictureBox1.Width = bufpi0(8) + (bufpi0(9) * 256)
        End If
    End Sub

    ''' <summary>
    ''' Timer1 runs from Load until a file is opened and sets the preview to the saved aniw/anih,
    ''' centred on x = 388; e.g. aniw 128 gives x = 324. Timer2 sizes its bitmaps from PictureBox1,
    ''' so an opened file's frames take the size from its header.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        PictureBox1.Location = New Point(388 - (Settings1.Default.aniw / 2), 20)

        PictureBox1.Height = Settings1.Default.anih
        PictureBox1.Width = Settings1.Default.aniw

    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim ymul As Integer
        Dim pass As Integer

        ' Each tick reads the next 90112-byte block from the current stream position; at the end of
        ' the file the last frame stays shown.
        If ledFile.Read(bufpi0, 0, 90112) = 0 Then Timer2.Enabled = False : Return

        ' The bitmaps of the last tick are let go as they are replaced; the one shown is a copy.
        frame.Dispose()
        ' Sized from PictureBox1, so it follows the header size rather than the settings size.
        frame = New System.Drawing.Bitmap(PictureBox1.Width, PictureBox1.Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb)

        scratch.Dispose()
        scratch = New System.Drawing.Bitmap(PictureBox1.Width, PictureBox1.Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
        Dim scratchData = scratch.LockBits(New Rectangle(0, 0, scratch.Width, scratch.Height), System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
        ' The lock uses scratch's dimensions, which equal frame's because both were just made from
        ' the PictureBox1 size.
        Dim frameData = frame.LockBits(New Rectangle(0, 0, scratch.Width, scratch.Height), System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format24bppRgb)

        Dim byteCount As Integer = scratch.Width * scratch.Height * 3
        Dim momarmeh(byteCount - 1) As Byte

        ' Copies width * height * 3 bytes from the start of scratch into momarmeh, which is sized
        ' to exactly that count.
        System.Runtime.InteropServices.Marshal.Copy(scratchData.Scan0, momarmeh, 0, byteCount)
        scratch.UnlockBits(scratchData)
        scratch.Dispose()


        mybmp = New Bitmap(Settings1.Default.w * Settings1.Default.majox, Settings1.Default.h * Settings1.Default.majoy, System.Drawing.Imaging.PixelFormat.Format24bppRgb)

        ' This scratch bitmap stays in the field until the next tick disposes it.
        scratch = New Bitmap(Settings1.Default.w * Settings1.Default.majox, Settings1.Default.h * Settings1.Default.majoy, System.Drawing.Imaging.PixelFormat.Format24bppRgb)

        ' From here mybmp refers to frame, so the height checks below use the preview height.
        mybmp.Dispose()
        mybmp = frame

        Dim bufr(8192) As Short
        Dim bufrb(8192) As Short
        Dim bufb(8192) As Short
        Dim bufbb(8192) As Short
        Dim bufr1(8192) As Short
        Dim bufrb1(8192) As Short
        Dim bufb1(8192) As Short
        Dim bufbb1(8192) As Short
        fx = 0
        ly = 0

        cc = 0

        ly = 0

        ' Walks 2 ly values, 2 passes, 64 lx groups, 4 fy values and 4 fx values, storing two
        ' entries each time. That gives 8192 entries, so the last write is at cc = 8191, within
        ' the buffers' upper bound of 8192.
        While ly <= 1
            pass = 0

            While pass <= 1
                lx = 0

                While lx <= 255

                    fy = 0

                    While fy <= 7
                        ' ly + fy runs from 0 to 7, so each band's rows are visited from bottom to
                        ' top. ly = 0 covers rows 7, 5, 3 and 1 of the band, and ly = 1 covers
                        ' rows 6, 4, 2 and 0.
                        Dim y0 As Integer = (7 - (ly + fy)) * ymul
                        Dim y1 As Integer = (15 - (ly + fy)) * ymul
                        Dim y2 As Integer = (23 - (ly + fy)) * ymul
                        Dim y3 As Integer = (31 - (ly + fy)) * ymul
                        Dim y4 As Integer = (39 - (ly + fy)) * ymul
                        Dim y5 As Integer = (47 - (ly + fy)) * ymul
                        Dim y6 As Integer = (55 - (ly + fy)) * ymul
                        Dim y7 As Integer = (63 - (ly + fy)) * ymul
                        fx = 0

                        While fx <= 3
                            ' The byte offset of column lx + fx, with 3 bytes per pixel. For
                            ' example, lx 8 and fx 2 give column 10 and byte 30.
                            Dim cfx = (lx + fx) * 3

                            ' Pass 0 stores byte 2 and then byte 0 of each pixel, and pass 1
                            ' stores byte 1 and then byte 2. In the 24-bit layout these are red,
                            ' blue, green and red.
                            If pass = 0 Then
                                bufr(cc) = bufpi0(cfx + y0 + 2)
                                ' Band k is read only when the preview is taller than 8 * k rows.
                                ' For example, height 16 fills only bufr and bufrb, and the other
                                ' buffers keep the zeros of their fresh allocation.
                                If mybmp.Size.Height > 8 Then bufrb(cc) = bufpi0(cfx + y1 + 2)
                                If mybmp.Size.Height > 16 Then bufb(cc) = bufpi0(cfx + y2 + 2)
                                If mybmp.Size.Height > 24 Then bufbb(cc) = bufpi0(cfx + y3 + 2)

                                ' Chooses where the second set of four buffers comes from: bands 4
                                ' to 7 of this block, or bands 0 to 3 of bufpi1.
                                If upnand = False Then
                                    If mybmp.Size.Height > 32 Then bufr1(cc) = bufpi0(cfx + y4 + 2)
                                    If mybmp.Size.Height > 40 Then bufrb1(cc) = bufpi0(cfx + y5 + 2)
                                    If mybmp.Size.Height > 48 Then bufb1(cc) = bufpi0(cfx + y6 + 2)
                                    If mybmp.Size.Height > 56 Then bufbb1(cc) = bufpi0(cfx + y7 + 2)
                                Else
                                    bufr1(cc) = bufpi1(cfx + y0 + 2)
                                    If mybmp.Size.Height > 8 Then bufrb1(cc) = bufpi1(cfx + y1 + 2)
                                    If mybmp.Size.Height > 16 Then bufb1(cc) = bufpi1(cfx + y2 + 2)
                                    If mybmp.Size.Height > 24 Then bufbb1(cc) = bufpi1(cfx + y3 + 2)
                                End If

                                ' The second byte of the same column goes to the next slot, so
                                ' each column takes two adjacent entries.
                                cc += 1
                                bufr(cc) = bufpi0(cfx + y0 + 0)
                                If mybmp.Size.Height > 8 Then bufrb(cc) = bufpi0(cfx + y1 + 0)
                                If mybmp.Size.Height > 16 Then bufb(cc) = bufpi0(cfx + y2 + 0)
                                If mybmp.Size.Height > 24 Then bufbb(cc) = bufpi0(cfx + y3 + 0)

                                If upnand = False Then
                                    If mybmp.Size.Height > 32 Then bufr1(cc) = bufpi0(cfx + y4 + 0)
                                    If mybmp.Size.Height > 40 Then bufrb1(cc) = bufpi0(cfx + y5 + 0)
                                    If mybmp.Size.Height > 48 Then bufb1(cc) = bufpi0(cfx + y6 + 0)
                                    If mybmp.Size.Height > 56 Then bufbb1(cc) = bufpi0(cfx + y7 + 0)
                                Else
                                    bufr1(cc) = bufpi1(cfx + y0 + 0)
                                    If mybmp.Size.Height > 8 Then bufrb1(cc) = bufpi1(cfx + y1 + 0)
                                    If mybmp.Size.Height > 16 Then bufb1(cc) = bufpi1(cfx + y2 + 0)
                                    If mybmp.Size.Height > 24 Then bufbb1(cc) = bufpi1(cfx + y3 + 0)
                                End If

                                cc += 1

                            Else

                                bufr(cc) = bufpi0(cfx + y0 + 1)
                                If mybmp.Size.Height > 8 Then bufrb(cc) = bufpi0(cfx + y1 + 1)
                                If mybmp.Size.Height > 16 Then bufb(cc) = bufpi0(cfx + y2 + 1)
                                If mybmp.Size.Height > 24 Then bufbb(cc) = bufpi0(cfx + y3 + 1)

                                If upnand = False Then
                                    If mybmp.Size.Height > 32 Then bufr1(cc) = bufpi0(cfx + y4 + 1)
                                    If mybmp.Size.Height > 40 Then bufrb1(cc) = bufpi0(cfx + y5 + 1)
                                    If mybmp.Size.Height > 48 Then bufb1(cc) = bufpi0(cfx + y6 + 1)
                                    If mybmp.Size.Height > 56 Then bufbb1(cc) = bufpi0(cfx + y7 + 1)
                                Else
                                    bufr1(cc) = bufpi1(cfx + y0 + 1)
                                    If mybmp.Size.Height > 8 Then bufrb1(cc) = bufpi1(cfx + y1 + 1)
                                    If mybmp.Size.Height > 16 Then bufb1(cc) = bufpi1(cfx + y2 + 1)
                                    If mybmp.Size.Height > 24 Then bufbb1(cc) = bufpi1(cfx + y3 + 1)
                                End If

                                cc += 1
                                bufr(cc) = bufpi0(cfx + y0 + 2)
                                If mybmp.Size.Height > 8 Then bufrb(cc) = bufpi0(cfx + y1 + 2)
                                If mybmp.Size.Height > 16 Then bufb(cc) = bufpi0(cfx + y2 + 2)
                                If mybmp.Size.Height > 24 Then bufbb(cc) = bufpi0(cfx + y3 + 2)

                                If upnand = False Then
                                    If mybmp.Size.Height > 32 Then bufr1(cc) = bufpi0(cfx + y4 + 2)
                                    If mybmp.Size.Height > 40 Then bufrb1(cc) = bufpi0(cfx + y5 + 2)
                                    If mybmp.Size.Height > 48 Then bufb1(cc) = bufpi0(cfx + y6 + 2)
                                    If mybmp.Size.Height > 56 Then bufbb1(cc) = bufpi0(cfx + y7 + 2)
                                Else
                                    bufr1(cc) = bufpi1(cfx + y0 + 2)
                                    If mybmp.Size.Height > 8 Then bufrb1(cc) = bufpi1(cfx + y1 + 2)
                                    If mybmp.Size.Height > 16 Then bufb1(cc) = bufpi1(cfx + y2 + 2)
                                    If mybmp.Size.Height > 24 Then bufbb1(cc) = bufpi1(cfx + y3 + 2)
                                End If

                                cc += 1
                            End If
                            fx += 1
                        End While
                        fy += 2
                    End While
                    lx += 4
                End While
                pass += 1
            End While
            ly += 1
        End While


        Dim cols As Integer
        For cols = 0 To (momarmeh.Length - 1) Step 3
        Next

        ' Each row of width * 3 bytes from the start of bufpi0 goes to its own line of frame, whose
        ' lines are Stride bytes apart. Rows past the 90112 bytes of a block stay black; e.g.
        ' 512 * 64 needs 98304 bytes, so rows 58 to 63 stay black.
        For row As Integer = 0 To Math.Min(frame.Height, 90112 \ (frame.Width * 3)) - 1
            ' File bytes go to the bitmap unchanged, so each pixel in the file is stored in the
            ' bitmap's own blue, green, red order.
            System.Runtime.InteropServices.Marshal.Copy(bufpi0, row * frame.Width * 3, frameData.Scan0 + row * frameData.Stride, frame.Width * 3)
        Next

        ' frame must be unlocked before New Bitmap(frame) reads it.
        frame.UnlockBits(frameData)
        ' A copy is shown: Mono's libgdiplus draws a 24-bit bitmap written through LockBits blank.
        Dim shown As Image = PictureBox1.Image
        PictureBox1.Image = New Bitmap(frame)
        ' The old image is disposed only after the new one is assigned, so PictureBox1 never holds
        ' a disposed image.
        If shown IsNot Nothing Then shown.Dispose()

    End Sub

End Class
