' Captures a user-placed rectangle of a playing Windows Media Player clip as numbered BMP frames
' sized to the aniw by anih board from Settings1. The capture frame is PictureBox3 plus four
' border panels, placed at offsets tx, ty inside the player. Dragging Panel4 moves the frame or
' changes widthPercent, and dragging Panel2 changes heightPercent; after each change layoutFrame
' places everything again. Each capture copies the screen pixels under PictureBox3 through
' copyFrame, scales them to board size in mybmp3 and shows the result in PictureBox1. While
' recording, each capture is also saved as i.bmp. Button3 starts recording, and Timer3 turns on
' the capture timer for the current colort while the clip plays, then writes folderNumber.txt and
' closes the form once playback stops.
Imports System.IO.Stream
Partial Public Class Form21

#Region "declaration"
    ''' <summary>
    ''' played becomes True only once Timer3 has seen the clip playing, so Timer3 cannot finish a
    ''' recording before playback has started; recording separates the first Button3 click from the
    ''' stop click.
    ''' </summary>
    Private played, recording As Boolean
    Private nfil As Short = 1
    Private textbox3 As String
    Private filr As System.IO.FileStream
    Private cc As Integer
    ''' <summary>
    ''' These 128x32 bitmaps are only initial values; the capture and preview code replaces mybmp,
    ''' mybmp1 and mybmp3 with bitmaps sized from Settings1 on every tick.
    ''' </summary>
    Private mybmp As Bitmap = New Bitmap(128, 32, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
    Private mybmp3 As Bitmap = New Bitmap(128, 32, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
    Private test As Bitmap = New Bitmap(128, 32, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
    Private mybmp1 As Bitmap = New Bitmap(128, 32, System.Drawing.Imaging.PixelFormat.Format24bppRgb)

    Private textcolor As Color
    Private mybmp10 As Bitmap = New Bitmap(128, 32, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
    Private tak(8192), tak1(8192) As Byte
    Private buf As Bitmap = New Bitmap(64, 24, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
    Private fx, fy, lx, lmo, ly As Short

    Private comp(8192, 12), comp1(8192, 12) As Byte
    ''' <summary>
    ''' i is the number of the last saved frame and the frame count written to the summary. copw and
    ''' coph give the size of the bitmap copyFrame allocates, so callers set them before each call.
    ''' </summary>
    Private folderNumber, i, copw, coph As Short
    Private dragging As Boolean
    ''' <summary>
    ''' xp, yp and widthDragX are mouse anchors in Panel4's own coordinates, and heightDragY is the
    ''' anchor in Panel2's.
    ''' </summary>
    Private xp, yp, widthDragX, heightDragY As Short
    ''' <summary>
    ''' tx and ty are the frame's offset inside the player; txm and tym are the largest offsets that
    ''' still keep the frame inside it.
    ''' </summary>
    Private tx, ty, txm, tym As Short
    ''' <summary>
    ''' widthPercent and heightPercent are the frame's width and height as a percentage of the board size. 100 means
    ''' one screen pixel per board pixel.
    ''' </summary>
    Private widthPercent As Short = 100
    Private heightPercent As Short = 100
    ''' <summary>
    ''' These defaults are replaced in Form21_Load by limits computed from the board size.
    ''' </summary>
    Private maxWidthPercent As Short = 200
    Private maxHeightPercent As Short = 200


#End Region

    Public Sub New()
        InitializeComponent()
        ' Button3_Click has no Handles clause, so this AddHandler is what connects it to the
        ' button.
        AddHandler Button3.Click, AddressOf Button3_Click
    End Sub

    ''' <summary>
    ''' Returns a copy of the screen pixels covering rect, measured from src's top-left corner. The
    ''' copy comes from the screen, not from the control's own image, so whatever is visible there
    ''' at that moment is captured. The result is copw by coph, and callers make rect the same size.
    ''' </summary>
    Public Function copyFrame(ByVal src As PictureBox, ByVal rect As RectangleF) As Bitmap

        Dim g As Graphics = src.CreateGraphics()
        Dim bm As New Bitmap(copw, coph, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
        Dim gSave As Graphics = Graphics.FromImage(bm)


        ' PointToScreen turns the control-relative rectangle into the screen coordinates that
        ' CopyFromScreen needs; the pixels land at the bitmap's origin.
        gSave.CopyFromScreen(src.PointToScreen(Point.Round(rect.Location)), Point.Empty, Size.Round(rect.Size))

        ' The clone is returned so that bm and both Graphics objects can be released here.
        Dim Cloned As Bitmap = bm.Clone
        bm.Dispose()
        g.Dispose()
        gSave.Dispose()
        Return Cloned

    End Function
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Dim xpic, ypic As Short

        ypic = 20

        ' Centres PictureBox1 on x = 388. For aniw 128 the box starts at 388 - 64 = 324 and is
        ' exactly board size, so each preview pixel is one board pixel.
        xpic = 388 - Settings1.Default.aniw / 2
        Me.PictureBox1.Location = New Point(xpic, ypic)
        Me.PictureBox1.Height = Settings1.Default.anih
        Me.PictureBox1.Width = Settings1.Default.aniw

        ' The frame is laid out here rather than in Load, after the one-shot timer fires, and the
        ' timer then switches itself off.
        layoutFrame()

        Me.Timer1.Enabled = False
    End Sub

    Private Sub Form21_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Timer5.Enabled = False
    End Sub

    Private Sub Form21_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' While a capture timer is running, the close is refused, so Button3 has to stop the
        ' recording first. Timer3 then closes the form once playback is no longer playing.
        If Me.Timer13.Enabled Or Me.Timer4.Enabled Then
            e.Cancel = True
            Exit Sub
        End If
        AxWindowsMediaPlayer1.close()


    End Sub

    Private Sub Form21_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToScreen()

        coph = Settings1.Default.anih
        copw = Settings1.Default.aniw

        ' These are upper limits for widthPercent and heightPercent so the frame fits inside the player. For aniw
        ' 128, 637 / 128 * 100 = 497.66 rounds to 498 in a Short, giving a 637-pixel frame. aniw
        ' and anih must be nonzero, since the quotient would not fit in a Short.
        maxWidthPercent = 637 / Settings1.Default.aniw * 100

        ' Limits the frame height to 330 pixels of the player, the same way maxWidthPercent limits
        ' the width. For anih 32, 330 / 32 * 100 = 1031.25, which is stored as 1031.
        maxHeightPercent = 330 / Settings1.Default.anih * 100

        ' txm and tym start as the largest offsets that keep an unscaled frame inside the 640 by
        ' 335 area. tx and ty start at the centre of that area: for aniw 128 this gives tx = 320 -
        ' 64 = 256.
        txm = 640 - Settings1.Default.aniw
        tx = 320 - Settings1.Default.aniw / 2
        tym = 335 - Settings1.Default.anih
        ty = 167 - Settings1.Default.anih / 2

        Me.AxWindowsMediaPlayer1.URL = Settings1.Default.fil

        ' The checkbox only matters for colort 0, since only Timer13 reads it to choose between
        ' the weighted grey value and the plain red channel; it starts from the srgb setting.
        If Settings1.Default.colort = 0 Then
            Me.CheckBox1.Visible = True
            Me.CheckBox1.Checked = Settings1.Default.srgb

        Else
            Me.CheckBox1.Visible = False

        End If
        Me.Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' The first click (recording False) makes a new numbered folder, one whose folder does not exist
    ''' yet, and plays the clip again from its start. Timer3 then starts the capture timer of the
    ''' colort while the clip plays, and writes the summary and closes the form when it ends. The
    ''' next click stops the frame timer and closes the player, which ends the recording the same
    ''' way.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If recording = False Then
            folderNumber = 1
            ' Finds the first unused number: if folders 1 and 2 exist, folderNumber ends at 3.
            While IO.Directory.Exists(Settings1.Default.work & "animation\" & Settings1.Default.prog & "\" & Settings1.Default.naheye & "\" & folderNumber)
                folderNumber = folderNumber + 1
            End While
            ' Save throws unless the frame folder exists.
            IO.Directory.CreateDirectory(Settings1.Default.work & "animation\" & Settings1.Default.prog & "\" & Settings1.Default.naheye & "\" & folderNumber)
            ' Frame numbering restarts at 1 for the new folder, because each capture tick
            ' increments i before saving.
            i = 0
            played = False
            recording = True
            ' Closing the player and setting the URL again starts the clip from its beginning, so
            ' capture lines up with the start of the clip.
            Me.AxWindowsMediaPlayer1.close()
            Me.AxWindowsMediaPlayer1.URL = Settings1.Default.fil
            Me.AxWindowsMediaPlayer1.Enabled = False
            Me.Timer3.Enabled = True
        Else
            ' The frame timer stops at once, so the closed player is not recorded.
            Me.Timer13.Enabled = False
            Me.Timer4.Enabled = False
            Me.AxWindowsMediaPlayer1.close()
        End If
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        If Me.AxWindowsMediaPlayer1.playState = WMPLib.WMPPlayState.wmppsPlaying Then
            Beep()
        End If
    End Sub


    Private Sub Timer13_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer13.Tick
        Try

            ' i is advanced before anything can throw. A frame lost to the swallowed exception
            ' is taken back in the Catch, so it leaves no gap in the file numbers and no count in
            ' the total written to the summary.
            i = i + 1
            Me.Text = CStr(i)
            Dim widthr, heightr As Short
            Dim temp2, tempy2 As Single
            temp2 = widthPercent / 100
            tempy2 = heightPercent / 100
            widthr = temp2 * Settings1.Default.aniw
            heightr = tempy2 * Settings1.Default.anih

            If widthr < 1 Then widthr = 1
            If heightr < 1 Then heightr = 1

            Me.mybmp.Dispose()
            Me.mybmp = New Bitmap(widthr, heightr, System.Drawing.Imaging.PixelFormat.Format24bppRgb)

            Me.mybmp3 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
            Me.mybmp1.Dispose()
            Me.mybmp1 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
            ' copyFrame sizes its bitmap from copw and coph, so these must match the capture
            ' rectangle before the call.
            copw = widthr
            coph = heightr

            Me.mybmp.Dispose()
            Me.mybmp = Me.copyFrame(Me.PictureBox3, New RectangleF(0, 0, widthr, heightr))
            Dim g As Graphics

            g = Graphics.FromImage(mybmp3)

            Dim scx, scy As Single
            ' Scales the captured region to board size. For aniw 128 and widthPercent 200, widthr
            ' is 256 and scx is 0.5, so 256 screen pixels become 128 board pixels.
            scx = mybmp3.Width / widthr
            scy = mybmp3.Height / heightr

            g.ResetTransform()
            g.ScaleTransform(scx, scy)
            g.TranslateTransform(0, 0, Drawing2D.MatrixOrder.Append)

            g.DrawImage(mybmp, 0, 0)
            g.Dispose()


            Dim rect As System.Drawing.Rectangle
            Dim bmpData As System.Drawing.Imaging.BitmapData
            Dim ptr As System.IntPtr
            Dim p As Integer

            rect = New System.Drawing.Rectangle(0, 0, mybmp3.Width, mybmp3.Height)
            bmpData = mybmp3.LockBits(rect, System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
            ptr = bmpData.Scan0
            ' Each 24bpp row is padded up to a multiple of 4 bytes, and Width Mod 4 equals that
            ' padding. For width 130, 390 bytes plus 2 give a 392-byte stride; 32 rows need 12544
            ' bytes.
            p = mybmp3.Width * mybmp3.Height * 3 + (mybmp3.Width Mod 4) * mybmp3.Height

            ' ans2 starts as all zeros, and only the third byte of each pixel is written, so saved
            ' colort 0 frames carry data only in the red byte while blue and green stay 0.
            Dim ans1(p - 1), ans2(p - 1) As Byte

            Dim rowStart, lastRow, rnk, stride, pos As Integer


            Runtime.InteropServices.Marshal.Copy(ptr, ans1, 0, p)

            If CheckBox1.Checked Then
                stride = mybmp3.Width Mod 4 + mybmp3.Width * 3
                lastRow = mybmp3.Height - 1
                For y As Integer = 0 To lastRow
                    rowStart = stride * (y)
                    For x As Integer = 0 To stride - 3 Step 3
                        pos = x + rowStart
                        ' Pixels are stored as blue, green, red. The weights 0.1, 0.6 and 0.3 sum
                        ' to 1, so the result fits in a Byte: B 100, G 200, R 50 gives 10 + 120 +
                        ' 15 = 145 in the red byte.
                        ans2(pos + 2) = (ans1(pos + 0) * 0.1 + ans1(pos + 1) * 0.6 + ans1(pos + 2) * 0.3)
                    Next
                Next

            Else

                Dim rnk2 As Integer
                rnk = 0
                rnk2 = 0
                stride = mybmp3.Width Mod 4 + mybmp3.Width * 3
                lastRow = mybmp3.Height - 1

                For rnk2 = 0 To lastRow
                    rowStart = stride * (rnk2)

                    For rnk = 0 To stride - 3 Step 3
                        pos = rnk + rowStart

                        ' Without the checkbox the red byte is kept unchanged, and the zero blue
                        ' and green from ans2 replace the others.
                        ans2(pos + 2) = ans1(pos + 2)

                    Next

                Next

            End If

            Runtime.InteropServices.Marshal.Copy(ans2, 0, ptr, p)

            ' The bits are unlocked before the bitmap is displayed or saved, because GDI+ cannot
            ' draw or encode a bitmap that is still locked.
            mybmp3.UnlockBits(bmpData)
            PictureBox1.Image = mybmp3

            ' The file name is the frame number, so a recording becomes 1.bmp to i.bmp in the
            ' folder made by Button3.
            mybmp3.Save(Settings1.Default.work & "animation\" & Settings1.Default.prog & "\" & Settings1.Default.naheye & "\" & folderNumber & "\" & i & ".bmp", System.Drawing.Imaging.ImageFormat.Bmp)

        Catch er As Exception
            ' The lost frame is not counted. At the Short's limit the increment itself failed, and
            ' i stays.
            If i < Short.MaxValue Then i = i - 1

        End Try
    End Sub

    ''' <summary>
    ''' Full-colour capture for colort 2: the same capture and scaling as Timer13, without the
    ''' per-pixel channel step.
    ''' </summary>
    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        Try
            ' The preview timer is stopped on every capture tick, so only this tick writes mybmp
            ' and PictureBox1 during recording.
            Me.Timer5.Enabled = False
            i = i + 1
            Me.Text = CStr(i)
            Dim widthr, heightr As Short
            Dim temp2, tempy2 As Single
            temp2 = widthPercent / 100
            tempy2 = heightPercent / 100
            widthr = temp2 * Settings1.Default.aniw
            heightr = tempy2 * Settings1.Default.anih

            If widthr < 1 Then widthr = 1
            If heightr < 1 Then heightr = 1

            Me.mybmp.Dispose()
            Me.mybmp = New Bitmap(widthr, heightr, System.Drawing.Imaging.PixelFormat.Format24bppRgb)


            Me.mybmp3 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
            Me.mybmp1.Dispose()
            Me.mybmp1 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
            copw = widthr
            coph = heightr

            Me.mybmp.Dispose()
            Me.mybmp = Me.copyFrame(Me.PictureBox3, New RectangleF(0, 0, widthr, heightr))
            Dim g As Graphics

            g = Graphics.FromImage(mybmp3)

            Dim scx, scy As Single
            scx = mybmp3.Width / widthr
            scy = mybmp3.Height / heightr

            g.ResetTransform()
            g.ScaleTransform(scx, scy)
            g.TranslateTransform(0, 0, Drawing2D.MatrixOrder.Append)
            g.DrawImage(mybmp, 0, 0)
            g.Dispose()

            PictureBox1.Image = mybmp3

            mybmp3.Save(Settings1.Default.work & "animation\" & Settings1.Default.prog & "\" & Settings1.Default.naheye & "\" & folderNumber & "\" & i & ".bmp", System.Drawing.Imaging.ImageFormat.Bmp)

        Catch es As Exception
            ' As in Timer13, a failed frame is taken back so the numbering stays continuous.
            If i < Short.MaxValue Then i = i - 1
        End Try
    End Sub

    ''' <summary>
    ''' While the video plays, the capture timer for the current colort is kept on and played records
    ''' that capture has begun. Once playback is no longer playing with recording set, the summary is
    ''' written and the form closes.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        If Me.AxWindowsMediaPlayer1.playState = WMPLib.WMPPlayState.wmppsPlaying Then
            played = True
            ' Button3 is relabelled while capture runs, since its next click stops the recording.
            Button3.Text = "توقف"
            If Settings1.Default.colort = 0 Then
                Timer13.Enabled = True
            End If
            If Settings1.Default.colort = 2 Then
                Timer4.Enabled = True
            End If
        ElseIf recording Then
            If played Then
                Timer3.Enabled = False
                Dim rnk As Byte
                Dim g As Graphics

                ' For colort 3, no capture timer is enabled and no summary is written. The loop
                ' runs 11 times (rnk 1 to 11), each time replacing mybmp and buf with a fresh
                ' board-sized bitmap and clearing buf to black.
                If Settings1.Default.colort = 3 Then 'asli
                    rnk = 0
                    Do
                        Me.mybmp = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
                        Me.buf = mybmp.Clone(New Rectangle(0, 0, Settings1.Default.aniw, Settings1.Default.anih), System.Drawing.Imaging.PixelFormat.Format24bppRgb)
                        g = Graphics.FromImage(buf)
                        g.Clear(Color.Black)
                        rnk = rnk + 1
                    Loop Until rnk > 10

                End If
                If Settings1.Default.colort = 0 Then


                    Timer13.Enabled = False
                    Dim TW As IO.StreamWriter
                    ' The summary sits beside the frame folder as folderNumber.txt and holds board
                    ' width, board height and frame count, one per line. For example, 120 frames
                    ' at 128x32 give 128, 32, 120. FileMode.Create overwrites an existing file.
                    TW = New IO.StreamWriter(System.IO.File.Open(Settings1.Default.work & "animation\" & Settings1.Default.prog & "\" & Settings1.Default.naheye & "\" & folderNumber & ".txt", IO.FileMode.Create))
                    TW.WriteLine(Settings1.Default.aniw)
                    TW.WriteLine(Settings1.Default.anih)
                    TW.WriteLine(i)
                    TW.Flush()
                    TW.Close()
                ElseIf Settings1.Default.colort = 2 Then
                    Timer4.Enabled = False
                    Dim TW As IO.StreamWriter
                    TW = New IO.StreamWriter(System.IO.File.Open(Settings1.Default.work & "animation\" & Settings1.Default.prog & "\" & Settings1.Default.naheye & "\" & folderNumber & ".txt", IO.FileMode.Create))
                    TW.WriteLine(Settings1.Default.aniw)
                    TW.WriteLine(Settings1.Default.anih)
                    TW.WriteLine(i)
                    TW.Flush()
                    TW.Close()
                End If
                AxWindowsMediaPlayer1.close()
                Me.Close()
            End If
        End If
    End Sub


    Private Sub Timer5_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer5.Tick

        showPreview()
    End Sub
    ''' <summary>
    ''' Fills the preview with the same capture and scaling used for recording, but saves nothing.
    ''' Any exception is swallowed, leaving PictureBox1 showing its previous image.
    ''' </summary>
    Sub showPreview()
        Try
            Dim widthr, heightr As Short
            Dim temp2, tempy2 As Single
            temp2 = widthPercent / 100
            tempy2 = heightPercent / 100
            widthr = temp2 * Settings1.Default.aniw
            heightr = tempy2 * Settings1.Default.anih

            If widthr < 1 Then widthr = 1
            If heightr < 1 Then heightr = 1

            Me.mybmp3 = New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, System.Drawing.Imaging.PixelFormat.Format24bppRgb)

            Me.mybmp.Dispose()
            Me.mybmp = New Bitmap(widthr, heightr, System.Drawing.Imaging.PixelFormat.Format24bppRgb)

            copw = widthr
            coph = heightr

            Me.mybmp.Dispose()
            Me.mybmp = Me.copyFrame(Me.PictureBox3, New RectangleF(0, 0, widthr, heightr))
            Dim g As Graphics

            g = Graphics.FromImage(mybmp3)

            Dim scx, scy As Single
            scx = mybmp3.Width / widthr
            scy = mybmp3.Height / heightr

            g.ResetTransform()
            g.ScaleTransform(scx, scy)
            g.TranslateTransform(0, 0, Drawing2D.MatrixOrder.Append)
            g.DrawImage(mybmp, 0, 0)
            g.Dispose()

            PictureBox1.Image = mybmp3
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Panel4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel4.MouseDown
        ' Panel4 moves with the frame's right edge, so after each layoutFrame the anchor again
        ' lies under the cursor. e.X - xp then measures only the motion since the previous move
        ' event.
        xp = e.X
        yp = e.Y
        widthDragX = e.X
        dragging = True
    End Sub
    ''' <summary>
    ''' Lays out the capture frame and its four border panels from tx, ty, widthPercent and heightPercent. 52 and 228
    ''' are the player's position on the form, so tx and ty are offsets inside the player.
    ''' </summary>
    Sub layoutFrame()
        Dim x3, y4, ypic2, xpic2 As Short

        Dim sw As Single
        Dim sy As Single
        sw = widthPercent / 100
        sy = heightPercent / 100
        ' x3 and y4 are the frame size in screen pixels: aniw 128 at widthPercent 200 gives x3 =
        ' 256.
        x3 = sw * Settings1.Default.aniw
        y4 = sy * Settings1.Default.anih
        ' When the frame is narrower than 640, tx is pulled back and txm is updated so the frame
        ' stays inside. For x3 256, txm becomes 384, and a tx of 400 becomes 384. If the frame is
        ' 640 or wider, tx and txm are left unchanged.
        If (640 - x3) > 0 Then
            If (Me.tx > (640 - x3)) Then
                Me.tx = 640 - x3
            End If
            Me.txm = 640 - x3
        End If
        If (335 - y4) > 0 Then
            If (Me.ty > (335 - y4)) Then
                Me.ty = 335 - y4
            End If

            Me.tym = 335 - y4
        End If
        ypic2 = 228 + (Me.ty)
        xpic2 = 52 + (Me.tx)
        Me.PictureBox3.Location = (New Point(xpic2, ypic2))
        Me.PictureBox3.Height = y4
        Me.PictureBox3.Width = x3

        Me.Panel1.Location = (New Point(xpic2 - 1, ypic2 - 1))
        ' Panel1 is a 1-pixel line above the frame. It is 32 pixels wider than the frame so it
        ' also covers the left border and the 30-pixel Panel4 handle; Panel2 is a 5-pixel bar
        ' under the frame.
        Me.Panel1.Width = 3 + 29 + x3
        Me.Panel1.Height = 1
        Me.Panel2.Location = (New Point(xpic2 - 1, ypic2 + y4 + 1))
        Me.Panel2.Width = 3 + 29 + x3
        Me.Panel2.Height = 5
        Me.Panel3.Location = (New Point(xpic2 - 1, ypic2))
        Me.Panel3.Width = 1
        Me.Panel3.Height = y4 + 1
        ' Panel4 is the 30-pixel handle to the right of the frame that is used for moving and
        ' width resizing.
        Me.Panel4.Location = (New Point(xpic2 + x3 + 1, ypic2))
        Me.Panel4.Width = 30
        Me.Panel4.Height = y4 + 1

    End Sub
    Private Sub Panel4_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel4.MouseMove
        If dragging Then
            ' The mode comes from the cursor set while hovering and cannot change mid-drag,
            ' because the cursor is only switched while dragging is False.
            If Panel4.Cursor = Cursors.SizeAll Then
                If e.X > xp Then

                    ' Moving right is capped at txm, so the frame cannot pass the player's right
                    ' edge; the checks below cap the other directions at 0 and tym.
                    If (tx + (e.X - xp)) < txm Then tx = tx + (e.X - xp) Else tx = txm


                End If
                If e.X < xp Then
                    If tx > (0 + xp - e.X) Then tx = tx - (xp - e.X) Else tx = 0
                End If
                If e.Y > yp Then
                    If (Me.ty + (e.Y - yp)) < tym Then Me.ty = Me.ty + (e.Y - yp) Else ty = tym
                End If
                If e.Y < yp Then
                    If (Me.ty > 0 + yp - e.Y) Then Me.ty = ty - (yp - e.Y) Else ty = 0
                End If
                layoutFrame()
            End If
            If Panel4.Cursor = Cursors.SizeWE Then
                ' Narrow boards change widthPercent by the mouse distance, wider ones by one step per move
                ' event. Either way widthPercent stays within 8..maxWidthPercent.
                If Settings1.Default.aniw < 100 Then
                    If e.X > widthDragX Then
                        If (e.X - widthDragX) > 0 Then
                            ' For aniw 64, moving the mouse 10 pixels right raises widthPercent
                            ' from 100 to 110, so the frame becomes 0.11 * 64 * 10 = 70 pixels
                            ' wide after rounding.
                            widthPercent = widthPercent + (e.X - widthDragX)
                        Else
                            widthPercent = widthPercent + (0 - (e.X - widthDragX))
                        End If
                        If widthPercent > maxWidthPercent Then widthPercent = maxWidthPercent
                    End If
                    If e.X < widthDragX Then
                        If (widthDragX - e.X) > 0 Then
                            widthPercent = widthPercent - (widthDragX - e.X)
                        Else
                            widthPercent = widthPercent - (0 - (widthDragX - e.X))
                        End If
                        If widthPercent < 8 Then widthPercent = 8
                    End If
                Else
                    If e.X > widthDragX Then

                        widthPercent = widthPercent + 1
                        If widthPercent > maxWidthPercent Then widthPercent = maxWidthPercent
                    End If
                    If e.X < widthDragX Then

                        widthPercent = widthPercent - 1
                        If widthPercent < 8 Then widthPercent = 8
                    End If

                End If
                layoutFrame()
            End If
        Else

            ' While no button is held, the cursor chooses the drag mode: the leftmost 5 pixels of
            ' Panel4 resize the width, and the rest of it moves the frame.
            If e.X < 5 Then
                Panel4.Cursor = Cursors.SizeWE
            Else
                Panel4.Cursor = Cursors.SizeAll
            End If
        End If

    End Sub

    Private Sub Panel4_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel4.MouseUp
        dragging = False
    End Sub

    Private Sub Panel4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint

    End Sub

    Private Sub Panel2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel2.MouseDown
        heightDragY = e.Y
        dragging = True
    End Sub

    Private Sub Panel2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel2.MouseMove
        If dragging Then
            If e.Y > heightDragY Then
                ' heightPercent stays within 8..maxHeightPercent. heightDragY needs no re-anchoring, since Panel2 follows the
                ' bottom edge as the height grows.
                If (heightPercent + (e.Y - heightDragY)) < maxHeightPercent Then heightPercent = heightPercent + (e.Y - heightDragY) Else heightPercent = maxHeightPercent
            End If
            If e.Y < heightDragY Then
                ' Shrinking is limited at 8 percent: from 20 percent, a 15-pixel upward drag would
                ' reach 5, so heightPercent is set to 8.
                If (8 < heightPercent - (heightDragY - e.Y)) Then heightPercent = heightPercent - (heightDragY - e.Y) Else heightPercent = 8
            End If
            layoutFrame()
        End If
    End Sub

    Private Sub Panel2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel2.MouseUp
        dragging = False
    End Sub

    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint

    End Sub

    Private Sub Timer14_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer14.Tick

    End Sub

    Private Sub Timer16_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer16.Tick

    End Sub

    Private Sub AxWindowsMediaPlayer1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxWindowsMediaPlayer1.Enter

    End Sub
End Class
