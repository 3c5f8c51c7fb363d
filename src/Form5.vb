Imports System.IO
''' <summary>
''' The form captures the screen area over a media player and writes it to a file, frame by frame.
''' Form5_Load starts Timer1, which sizes the player and the capture area once. The first Button3
''' click writes a header and enables one frame timer (Timer13, Timer16 or Timer14, chosen by
''' colort). Each tick of that timer appends one encoded frame to filr. Timer3 or a second click
''' then closes the stream and the form. All handlers run on the UI thread and share the scratch
''' fields below.
''' </summary>
Public Class Form5
    ''' <summary>
    ''' Set once the player has been seen playing. Timer3 ends the recording only after this is
    ''' True, so the time before playback starts is not taken as the end of the clip.
    ''' </summary>
    Private playbackSeen As Boolean
    ''' <summary>
    ''' True while a recording is in progress. Button3 then takes its stop branch, and Timer3 may
    ''' close the form when playback ends.
    ''' </summary>
    Private recording As Boolean
    ''' <summary>
    ''' Number for the default file name offered by the save dialog. It goes up by one after each
    ''' confirmed save.
    ''' </summary>
    Private nfil As Int16 = 1
    ''' <summary>
    ''' Full path chosen in the save dialog. Button3_Click deletes any file at this path and then
    ''' opens filr on it.
    ''' </summary>
    Private ledPath As String
    ''' <summary>
    ''' Output stream for the current recording. It is opened in Button3_Click and closed either
    ''' there or in Timer3_Tick.
    ''' </summary>
    Private filr As FileStream
    ''' <summary>
    ''' Running output index of the frame walks. It ends at 4096 in Timer13_Tick (256 columns of 16
    ''' entries) and in Timer14_Tick (128 columns of 32 entries). It ends at 2048 in Timer16_Tick
    ''' (16 blocks of 128 bytes).
    ''' </summary>
    Private cc As Integer

    ''' <summary>
    ''' Holds the latest capture. Timer12_Tick and every frame handler replace it with a new bitmap
    ''' from copyFrame before they read it, so the 128 x 32 allocation here lasts only until the
    ''' first such tick.
    ''' </summary>
    Dim mybmp As New Bitmap(128, 32, Imaging.PixelFormat.Format24bppRgb)
    ''' <summary>
    ''' Preview of lit pixels for colort 1. Timer16_Tick replaces it with a new capture-sized bitmap
    ''' on every tick, so only the pixels painted during that tick appear when it is handed to
    ''' PictureBox1.
    ''' </summary>
    Dim litPixels As New Bitmap(128, 32, Imaging.PixelFormat.Format24bppRgb)
    ''' <summary>
    ''' The last color read by GetPixel. Each read overwrites it, and its channels are used only in
    ''' the statements right after that read.
    ''' </summary>
    Dim textcolor As Color
    ''' <summary>
    ''' VB array bounds are upper bounds, so tak and tak1 hold 4097 entries. The frame code uses
    ''' indices 0 to 4095 only.
    ''' </summary>
    Private tak(4096) As Byte
    ''' <summary>
    ''' Frame buffer that Timer16_Tick writes to the file. tak is copied into its tail so the used
    ''' bytes end at index 4095. It is zeroed on every tick, so the head before the copied region
    ''' reads 0.
    ''' </summary>
    Private tak1(4096) As Byte
    ''' <summary>
    ''' Timer12_Tick replaces it with a 24-bit copy of the whole capture area, so from then on its
    ''' size is w * majox by h * majoy rather than 64 x 24.
    ''' </summary>
    Private buf As New Bitmap(64, 24, Imaging.PixelFormat.Format24bppRgb)
    ''' <summary>
    ''' fx, fy, lx, ly and cc are scratch counters shared by all tick handlers. Each handler resets
    ''' them before use. That is enough because Windows Forms timers tick on the UI thread one at a
    ''' time.
    ''' </summary>
    Private fx As Int16
    ''' <summary>
    ''' Row within a band in the pixel walks: 0 to 15 in Timer13_Tick, 0 to 7 in Timer14_Tick and 0
    ''' to 3 in Timer16_Tick. In the clearing and bit-packing loops it is the entry index, 0 to
    ''' 4095.
    ''' </summary>
    Private fy As Int16
    ''' <summary>
    ''' Column of the pixel walks: 0 to 255 in Timer13_Tick, 0 to 127 in Timer14_Tick, and block
    ''' starts 0, 8, ... 120 in Timer16_Tick. The tail copies and the repeat loop in Timer16_Tick
    ''' reuse it as an index or count.
    ''' </summary>
    Private lx As Int16

    ''' <summary>
    ''' Band offset in Timer13_Tick and Timer14_Tick, where it stays 0 during the walk. It is the
    ''' half-block selector in Timer16_Tick (1, then 0) and the entry index in the curve and write
    ''' loops.
    ''' </summary>
    Private ly As Int16
    ''' <summary>
    ''' comp(index, plane) holds 4097 x 13 bytes, and planes 0 to 10 carry the 11 bits of a curved
    ''' value. comp1 receives the same data moved to the end of each 4096-byte plane. The bytes
    ''' before the copied region are never written, so they stay zero only as long as the frame
    ''' width never shrinks while this form exists.
    ''' </summary>
    Private comp(4096, 12) As Byte
    Private comp1(4096, 12) As Byte


    ''' <summary>
    ''' Runs once after Load, since it disables itself at the end, and sizes the capture area from
    ''' the settings. The width in pixels is w * majox and the height h * majoy: 32 x 16 for colort
    ''' 0, 16 x 12 for colort 3 and 16 x 8 otherwise.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Top-left corner shared by the player and PictureBox3. The settings expressions are
        ' evaluated as Double and converted to Short when assigned.
        Dim x As Short
        Dim y As Short
        ' w and h count units, and majox and majoy give the pixel size of one unit. The values are
        ' written back into Settings1.Default, so copyFrame, the header code and the frame
        ' handlers later read the same numbers.
        If Settings1.Default.colort = 0 Then
            Settings1.Default.majox = 32
            Settings1.Default.majoy = 16
        Else
            Settings1.Default.majox = 16
            Settings1.Default.majoy = 8
        End If
        ' This test must follow the If/Else above. colort 3 first gets 16 x 8 from the Else branch
        ' and is then set to 16 x 12 here.
        If Settings1.Default.colort = 3 Then
            Settings1.Default.majox = 16
            Settings1.Default.majoy = 12
        End If
        ' Centres the capture area on the point (266, 220), where the designer placed the player.
        ' majox and majoy are even, so h * majoy / 2 is a whole number and the conversion to Short
        ' does not round. Example: colort 0, w = 4, h = 2 gives a 128 x 32 area, with x = 266 - 64
        ' = 202 and y = 220 - 16 = 204.
        y = 220 - Settings1.Default.h * Settings1.Default.majoy / 2
        x = 266 - Settings1.Default.w * Settings1.Default.majox / 2

        ' PictureBox3 takes the player's position and width, so the screen area copied from it in
        ' copyFrame is the video area.
        AxWindowsMediaPlayer1.Location = New Point(x, y)
        PictureBox3.Location = New Point(x, y)
        ' The preview box has the capture size and the same x, but it is centred vertically on y =
        ' 70 instead of 220. Example: a capture height of 32 puts its top at 70 - 16 = 54.
        PictureBox1.Location = New Point(x, 70 - Settings1.Default.h * Settings1.Default.majoy / 2)
        ' Assigning URL loads the clip for preview. Button3_Click loads it again when recording
        ' starts.
        AxWindowsMediaPlayer1.URL = Settings1.Default.fil
        ' Both boxes get exactly the capture size, which is the size copyFrame allocates from the
        ' same settings. A rectangle the size of PictureBox3 therefore fills the destination
        ' bitmap without clipping.
        PictureBox3.Height = Settings1.Default.h * Settings1.Default.majoy
        PictureBox3.Width = Settings1.Default.w * Settings1.Default.majox
        PictureBox1.Height = Settings1.Default.h * Settings1.Default.majoy
        PictureBox1.Width = Settings1.Default.w * Settings1.Default.majox

        ' The player is 64 pixels taller than the capture area. Panel1 sits directly below the
        ' capture area with height 65, over that extra strip. copyFrame copies only PictureBox3's
        ' size, so the strip never reaches the file.
        AxWindowsMediaPlayer1.Height = Settings1.Default.h * Settings1.Default.majoy + 64
        ' The player's width equals the capture width, so its left and right edges line up with
        ' PictureBox3 and the copied area spans the full player width.
        AxWindowsMediaPlayer1.Width = Settings1.Default.w * Settings1.Default.majox


        Panel1.Location = New Point(x, y + Settings1.Default.h * Settings1.Default.majoy)
        Panel1.Width = Settings1.Default.w * Settings1.Default.majox
        Panel1.Height = 65
        Timer1.Enabled = False
    End Sub
    ''' <summary>
    ''' When Form5_FormClosing let the close go ahead it already called close, so on a normal exit
    ''' the player is closed a second time here.
    ''' </summary>
    Private Sub Form5_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        AxWindowsMediaPlayer1.close()
    End Sub
    Private Sub Form5_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is refused while Timer12, Timer13, Timer14 or Timer16 is enabled. Every path that
        ' closes the form has to disable its frame timer before calling Me.Close.
        If Timer12.Enabled = True Or Timer13.Enabled = True Or Timer14.Enabled = True Or Timer16.Enabled = True Then
            ' This also refuses the user's close box during a recording. One frame timer stays
            ' enabled until Button3_Click or Timer3_Tick disables it.
            e.Cancel = True
        Else
            ' Playback is stopped as soon as the close is allowed, before the form goes away.
            AxWindowsMediaPlayer1.close()
        End If
    End Sub
    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CenterToScreen()
        ' Sizing is left to Timer1, so it runs on the first timer tick after Load returns and not
        ' inside Load itself.
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Beeps on each tick while the player reports wmppsPlaying, and does nothing in any other play
    ''' state.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        If AxWindowsMediaPlayer1.playState = WMPLib.WMPPlayState.wmppsPlaying Then
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Copies rect from the screen area of src into a new 24-bit bitmap of the capture size, w *
    ''' majox by h * majoy. The Single width, height and position are converted to Integer for the
    ''' copy. Any part of rect beyond the destination bitmap is clipped.
    ''' </summary>
    Public Function copyFrame(ByVal src As PictureBox, ByVal rect As RectangleF) As Bitmap
        Dim sourceGraphics As Graphics = src.CreateGraphics()
        Dim dest As New Bitmap(Settings1.Default.w * Settings1.Default.majox, Settings1.Default.h * Settings1.Default.majoy, Imaging.PixelFormat.Format24bppRgb)
        Dim destGraphics As Graphics = Graphics.FromImage(dest)
        destGraphics.CopyFromScreen(src.PointToScreen(Point.Round(rect.Location)), Point.Empty, Size.Round(rect.Size))
        copyFrame = dest.Clone()
        sourceGraphics.Dispose()
        destGraphics.Dispose()
        dest.Dispose()
    End Function

    ''' <summary>
    ''' Watches for the end of playback. playbackSeen is set while the player is playing. Once the clip has
    ''' played and then stopped while a recording runs (recording), the frame timer is stopped, the
    ''' stream flushed and closed, and the form closed.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        ' The state is sampled once per tick. Any state other than wmppsPlaying takes the Else
        ' branch, so a pause or a buffering state after playback has begun also ends the
        ' recording.
        If AxWindowsMediaPlayer1.playState = WMPLib.WMPPlayState.wmppsPlaying Then
            playbackSeen = True
        Else
            If recording = True Then
                If playbackSeen = True Then
                    ' Timer3 is disabled first so that no later tick can repeat the flush, close
                    ' and Me.Close sequence on a stream that is already closed.
                    Timer3.Enabled = False
                    ' Only the running mode's frame timer and stream are handled. Button3_Click
                    ' sets recording only in its colort 0, 1 and 2 branches.
                    If Settings1.Default.colort = 0 Then
                        ' The frame timer must be off before Me.Close, or Form5_FormClosing
                        ' cancels the close.
                        Timer13.Enabled = False
                        filr.Flush()
                        filr.Close()
                    End If
                    If Settings1.Default.colort = 1 Then
                        Timer16.Enabled = False
                        filr.Flush()
                        filr.Close()
                    End If
                    If Settings1.Default.colort = 2 Then
                        Timer14.Enabled = False
                        filr.Flush()
                        filr.Close()
                    End If
                    ' Me.Close goes through Form5_FormClosing, which also refuses the close if
                    ' Timer12 is still enabled.
                    Me.Close()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The first click (recording False) asks for a file, writes the header for the current colort and
    ''' starts that mode's frame timer. The next click stops and closes. All modes share the same
    ''' first 32 header bytes, and the rest of the header differs in length from mode to mode.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' A recording False value selects the start branch. The three colort tests inside are
        ' separate Ifs, and any given colort matches at most one of them.
        If recording = False Then
            ' Loop counter for the 808 trailing header bytes.
            Dim a As Short
            If Settings1.Default.colort = 0 Then
                ' Only the .led filter is offered, and the suggested name is the counter followed
                ' by the extension, for example "3.led" when nfil is 3.
                SaveFileDialog1.Filter = "led file (*.led)|*.led"
                SaveFileDialog1.FileName = nfil & ".led"
                ' On Cancel nothing is opened, recording stays False and no frame timer starts.
                ' The player reload and Timer3 after the three mode blocks still run.
                If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' The counter goes up only on OK, so a cancelled dialog offers the same name
                    ' the next time.
                    nfil += 1
                    ToolStripStatusLabel1.Text = "لطفا صبر کنید"
                    ' The chosen path is kept in the field before the old file is removed and the
                    ' stream opened on it.
                    ledPath = SaveFileDialog1.FileName
                    ' OpenOrCreate does not truncate, so the old file is deleted first. Otherwise
                    ' a longer earlier file would keep its tail after the new data. File.Delete
                    ' does not throw when the file does not exist.
                    File.Delete(ledPath)
                    ' Because the file was just deleted, OpenOrCreate creates a new empty file
                    ' here, and writing starts at offset 0.
                    filr = New FileStream(ledPath, FileMode.OpenOrCreate, FileAccess.ReadWrite)
                    ' Header offsets 0 to 15 are fixed bytes, with Settings cod at offset 12. The
                    ' whole header is 1175 bytes in this mode, so frame data starts at offset
                    ' 1175.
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
                    ' cod is written as one byte and has to lie within 0 to 255.
                    filr.WriteByte(Settings1.Default.cod)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    ' Offset 16 is 0 when CheckBox1 is checked, which is when each frame holds 11
                    ' planes of 4096 bytes. It is 1 when each frame is a single 4096-byte plane.
                    ' This must match the branch Timer13_Tick takes.
                    If CheckBox1.Checked = True Then
                        filr.WriteByte(0)
                    Else
                        filr.WriteByte(1)
                    End If
                    ' Offsets 17 to 31 are fifteen zero bytes, which complete the 32-byte block
                    ' that all three modes share.
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)

                    ' Offsets 32 and 33 hold the capture width in pixels, low byte first. Example:
                    ' w = 4, majox = 32 gives 128, written as 128 and 0. A width of 65536 or more
                    ' does not fit these two bytes.
                    filr.WriteByte((Settings1.Default.w * Settings1.Default.majox) Mod 256)
                    filr.WriteByte((Settings1.Default.w * Settings1.Default.majox) \ 256)

                    ' Offsets 34 to 362 are zero in this mode. Offset 363 holds 1, followed by
                    ' three zeros.
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)

                    ' Continues the same zero run up to offset 362.
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    ' 34 + 329 = 363, so this is the first nonzero byte after the width field.
                    filr.WriteByte(1)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)




                    ' Offsets 367 to 1174 hold 808 bytes of 1, because a runs from 0 to 807
                    ' inclusive.
                    For a = 0 To 807
                        filr.WriteByte(1)
                    Next

                    ' Frames for colort 0 come from Timer13_Tick. Setting recording makes the next
                    ' click take the stop branch.
                    Timer13.Enabled = True
                    ' recording is set only after the header is complete. From here a second click
                    ' takes the stop branch, and Timer3 may close the form when playback ends.
                    recording = True
                    ' The button caption switches to the stop label.
                    Button3.Text = "توقف"
                Else
                End If
            End If
            ' Same steps as colort 0, except that the zero run is shorter and the width field
            ' counts two bytes per pixel.
            If Settings1.Default.colort = 1 Then
                SaveFileDialog1.Filter = "led file (*.led)|*.led"
                SaveFileDialog1.FileName = nfil & ".led"
                If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    nfil += 1
                    ToolStripStatusLabel1.Text = "لطفا صبر کنید"
                    ledPath = SaveFileDialog1.FileName
                    ' Same delete-then-open as the colort 0 branch, so no tail of an older file
                    ' survives.
                    File.Delete(ledPath)
                    filr = New FileStream(ledPath, FileMode.OpenOrCreate, FileAccess.ReadWrite)
                    ' The first 32 bytes match colort 0. The header is 1058 bytes in this mode.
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
                    ' Offsets 17 to 31 are fifteen zero bytes, as in the other modes.
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)

                    ' Offsets 32 and 33 hold twice the capture width, low byte first. Timer16_Tick
                    ' writes two bytes for each pixel. Example: w = 8, majox = 16 gives 256,
                    ' written as 0 and 1.
                    filr.WriteByte((Settings1.Default.w * Settings1.Default.majox * 2) Mod 256)
                    filr.WriteByte((Settings1.Default.w * Settings1.Default.majox * 2) \ 256)

                    ' Offsets 34 to 245 are zero. Offset 246 holds 1, then three zeros.
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    ' 34 + 212 = 246, so this 1 lands at offset 246.
                    filr.WriteByte(1)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)


                    ' Offsets 250 to 1057 hold 808 bytes of 1.
                    For a = 0 To 807
                        filr.WriteByte(1)
                    Next
                    ' Frames for colort 1 come from Timer16_Tick.
                    Timer16.Enabled = True
                    ' As in colort 0, recording is set only after the whole header is written.
                    recording = True
                    Button3.Text = "توقف"
                Else
                End If
            End If
            ' Same steps again. Here the zero run is 244 bytes long and the width field counts two
            ' bytes per pixel.
            If Settings1.Default.colort = 2 Then
                SaveFileDialog1.Filter = "led file (*.led)|*.led"
                SaveFileDialog1.FileName = nfil & ".led"
                If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    nfil += 1
                    ToolStripStatusLabel1.Text = "لطفا صبر کنید"
                    ledPath = SaveFileDialog1.FileName
                    ' Same delete-then-open as the other modes.
                    File.Delete(ledPath)
                    filr = New FileStream(ledPath, FileMode.OpenOrCreate, FileAccess.ReadWrite)
                    ' The first 32 bytes match the other modes. The header is 1090 bytes in this
                    ' mode.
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
                    ' Offsets 17 to 31 are fifteen zero bytes.
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)

                    ' Offsets 32 and 33 hold twice the capture width, low byte first. Example: w =
                    ' 8, majox = 16 gives 256, written as 0 and 1.
                    filr.WriteByte((Settings1.Default.w * Settings1.Default.majox * 2) Mod 256)
                    filr.WriteByte((Settings1.Default.w * Settings1.Default.majox * 2) \ 256)

                    ' Offsets 34 to 277 are zero. Offset 278 holds 1, then three zeros.
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)

                    ' Continues the same zero run up to offset 277.
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    ' 34 + 244 = 278, so this 1 lands at offset 278.
                    filr.WriteByte(1)
                    filr.WriteByte(0)
                    filr.WriteByte(0)
                    filr.WriteByte(0)

                    ' Offsets 282 to 1089 hold 808 bytes of 1.
                    For a = 0 To 807
                        filr.WriteByte(1)
                    Next


                    ' Frames for colort 2 come from Timer14_Tick.
                    Timer14.Enabled = True
                    ' From here the next click stops the recording.
                    recording = True
                    Button3.Text = "توقف"
                Else
                End If
            End If
            ' This runs whether or not a file was chosen. Closing the player and assigning URL
            ' again reloads the clip for the capture run. Disabling the control keeps mouse input
            ' from reaching the player while frames are taken. Timer3 then watches for the end of
            ' playback.
            AxWindowsMediaPlayer1.close()
            AxWindowsMediaPlayer1.URL = Settings1.Default.fil
            AxWindowsMediaPlayer1.Enabled = False
            Timer3.Enabled = True
        Else
            ' Stop branch: the stream is flushed and closed, the frame timer disabled and the form
            ' closed. Everything runs on the UI thread, so no frame tick can write between Close
            ' and disabling the timer. The timer still has to be off before Me.Close, or
            ' Form5_FormClosing cancels the close.
            Timer3.Enabled = False
            If Settings1.Default.colort = 0 Then

                ' The form is about to close. This reset matters only if Me.Close is refused and
                ' the form stays open.
                playbackSeen = False
                filr.Flush()
                filr.Close()
                Timer3.Enabled = False
                Timer13.Enabled = False
                Me.Close()

            End If
            ' Timer3 was already disabled at the top of this branch. Only the colort 1 frame timer
            ' is turned off here.
            If Settings1.Default.colort = 1 Then

                playbackSeen = False
                filr.Flush()
                filr.Close()
                Timer16.Enabled = False
                Me.Close()

            End If
            ' colort 2 stops Timer14, the timer its start branch enabled.
            If Settings1.Default.colort = 2 Then

                playbackSeen = False
                filr.Flush()
                filr.Close()
                Timer3.Enabled = False
                Timer14.Enabled = False
                Me.Close()

            End If
        End If
    End Sub
    ''' <summary>
    ''' Preview only: it copies the capture area into PictureBox1 and into buf and writes nothing to
    ''' the stream. Timer12 is still one of the timers that block closing the form.
    ''' </summary>
    Private Sub Timer12_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer12.Tick
        ' The rectangle is PictureBox3's full client area, so the copy covers exactly the capture
        ' area.
        mybmp = copyFrame(PictureBox3, New RectangleF(0, 0, PictureBox3.Width, PictureBox3.Height))

        ' The preview box shows the raw capture. This tick writes nothing to filr.
        PictureBox1.Image = mybmp

        ' The clone rectangle equals the bitmap's own size, so buf becomes a full 24-bit copy of
        ' the capture.
        buf = mybmp.Clone(New Rectangle(0, 0, Settings1.Default.w * Settings1.Default.majox, Settings1.Default.h * Settings1.Default.majoy), Imaging.PixelFormat.Format24bppRgb)
    End Sub

    ''' <summary>
    ''' Encodes one frame for colort 0, with a capture area of w*32 by h*16. The image is read as up
    ''' to eight bands of 16 rows. Each band fills its own array of 4096 brightness entries, one per
    ''' pixel and 16 per column. The entries go through a brightness curve to 0..2047 and are then
    ''' written either as 11 bit planes or as one on/off plane.
    ''' </summary>
    Private Sub Timer13_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer13.Tick
        ' A new screen copy is taken on each tick, and whatever is drawn over the player at that
        ' moment is what gets encoded.
        mybmp = copyFrame(PictureBox3, New RectangleF(0, 0, PictureBox3.Width, PictureBox3.Height))
        ' One array per 16-row band, indexed by entry. They are locals, so nothing carries over
        ' from one tick to the next.
        Dim dir() As Int16
        Dim dir1() As Int16
        Dim dir2() As Int16
        Dim dir3() As Int16
        Dim dir4() As Int16
        Dim dir5() As Int16
        Dim dir6() As Int16
        Dim dir7() As Int16
        ' ReDim without Preserve gives zeroed arrays on every tick. The srgb branch adds into
        ' them, and columns or bands outside the image must stay 0.
        ReDim dir(4096)
        ReDim dir1(4096)
        ReDim dir2(4096)
        ReDim dir3(4096)
        ReDim dir4(4096)
        ReDim dir5(4096)
        ReDim dir6(4096)
        ReDim dir7(4096)
        fx = 0 : ly = 0 : cc = 0 : lx = 0
        ' Entry index cc = lx * 16 + fy, while fx and ly stay 0 here. Rows are read bottom-up
        ' within a band: fy = 0 is row 15 and fy = 15 is row 0. Example: column 3, row 0 of the
        ' first band is cc = 3 * 16 + 15 = 63. Columns 256 and above are never read.
        While lx <= 255
            ' fy restarts for every column while cc keeps counting, so each column occupies 16
            ' consecutive entries.
            fy = 0
            While fy <= 15
                ' Columns at or past the image width leave their 16 entries at 0. The curve keeps
                ' them at 0, and the copy to comp1 drops them.
                If lx < mybmp.Size.Width Then
                    ' The first band is read without a height test. With colort 0 the height is h
                    ' * 16, so rows 0 to 15 exist whenever h is at least 1.
                    textcolor = mybmp.GetPixel(lx + fx, 15 - (ly + fy))
                    ' With srgb the three channels are summed, at most 765, which fits Int16, and
                    ' divided by 3 further down. Otherwise only red is used.
                    If Settings1.Default.srgb Then
                        dir(cc) += textcolor.R
                        dir(cc) += textcolor.G
                        dir(cc) += textcolor.B
                    Else
                        dir(cc) = textcolor.R
                    End If
                    ' Band k (dir1 to dir7) is read only when the image has more than 16 * k rows,
                    ' so an image of height h*16 fills h bands. Rows past 128 are never read.
                    If mybmp.Size.Height > 16 Then
                        ' Rows 31 down to 16. Each further band adds 16 to the base row, up to 127
                        ' for dir7, and uses the same cc as the first band.
                        textcolor = mybmp.GetPixel(lx + fx, 31 - (ly + fy))
                        If Settings1.Default.srgb Then
                            dir1(cc) += textcolor.R
                            dir1(cc) += textcolor.G
                            dir1(cc) += textcolor.B
                        Else
                            dir1(cc) = textcolor.R
                        End If
                    End If
                    If mybmp.Size.Height > 32 Then
                        textcolor = mybmp.GetPixel(lx + fx, 47 - (ly + fy))
                        If Settings1.Default.srgb Then
                            dir2(cc) += textcolor.R
                            dir2(cc) += textcolor.G
                            dir2(cc) += textcolor.B
                        Else
                            dir2(cc) = textcolor.R
                        End If
                    End If
                    If mybmp.Size.Height > 48 Then
                        textcolor = mybmp.GetPixel(lx + fx, 63 - (ly + fy))
                        If Settings1.Default.srgb Then
                            dir3(cc) += textcolor.R
                            dir3(cc) += textcolor.G
                            dir3(cc) += textcolor.B
                        Else
                            dir3(cc) = textcolor.R
                        End If
                    End If
                    If mybmp.Size.Height > 64 Then
                        textcolor = mybmp.GetPixel(lx + fx, 79 - (ly + fy))
                        If Settings1.Default.srgb Then
                            dir4(cc) += textcolor.R
                            dir4(cc) += textcolor.G
                            dir4(cc) += textcolor.B
                        Else
                            dir4(cc) = textcolor.R
                        End If
                    End If
                    If mybmp.Size.Height > 80 Then
                        textcolor = mybmp.GetPixel(lx + fx, 95 - (ly + fy))
                        If Settings1.Default.srgb Then
                            dir5(cc) += textcolor.R
                            dir5(cc) += textcolor.G
                            dir5(cc) += textcolor.B
                        Else
                            dir5(cc) = textcolor.R
                        End If
                    End If
                    If mybmp.Size.Height > 96 Then
                        textcolor = mybmp.GetPixel(lx + fx, 111 - (ly + fy))
                        If Settings1.Default.srgb Then
                            dir6(cc) += textcolor.R
                            dir6(cc) += textcolor.G
                            dir6(cc) += textcolor.B
                        Else
                            dir6(cc) = textcolor.R
                        End If
                    End If
                    If mybmp.Size.Height > 112 Then
                        textcolor = mybmp.GetPixel(lx + fx, 127 - (ly + fy))
                        If Settings1.Default.srgb Then
                            dir7(cc) += textcolor.R
                            dir7(cc) += textcolor.G
                            dir7(cc) += textcolor.B
                        Else
                            dir7(cc) = textcolor.R
                        End If
                    End If

                End If
                ' cc advances for every column and row pair, including columns past the width, so
                ' an entry's index never depends on the image width.
                cc += 1
                fy += 1
            End While
            lx += 1
        End While
        ' Entries are processed one index at a time, for all eight bands together. Index 4096
        ' exists in each array but is never touched.
        ly = 0
        While ly <= 4095
            If Settings1.Default.srgb Then
                ' Integer division turns the srgb sum back into an average of 0..255. Example: R
                ' 200, G 100, B 0 sum to 300 and give 100.
                dir(ly) \= 3
            End If
            ' Values of 19 or less become 0 and the rest are shifted down by 19, giving 0..236
            ' before the curve. A source of 255 therefore becomes 236 and ends at 2047.
            If dir(ly) > 19 Then
                ' Example: a source value of 200 becomes 181 here, and the band for 164 to 181
                ' turns it into 1010.
                dir(ly) -= 19
            Else
                dir(ly) = 0
            End If
            ' Piecewise curve from 0..236 to 0..2047, an 11-bit range. The value 236 is set to
            ' 2047 directly. Each 18-step band above 19 is scaled by a slope that rises from 2 to
            ' 24, and its offset is chosen so the bands join. Examples: 109 -> (109 - 91) * 6 +
            ' 272 = 380, 217 -> (217 - 199) * 18 + 1262 = 1586, and 1..19 stay as they are. The
            ' bands are tested from the top down. Every result is above the upper bound of all the
            ' tests that follow, so a value is mapped only once. In rising order a value would be
            ' mapped again: 30 -> 42, which lies in the next band and would be remapped.
            If dir(ly) = 236 Then dir(ly) = 2047
            ' Band 218 to 235, slope 24: 218 -> 1610 and 235 -> 2018. The 2047 set on the line
            ' above fails the 236 bound, so it is not mapped again.
            If 236 > dir(ly) And dir(ly) > 217 Then
                dir(ly) = ((dir(ly) - 217) * 24) + 1586
            End If
            ' Band 200 to 217, slope 18: 200 -> 1280 and 217 -> 1586, the same point from which
            ' the band above continues.
            If 218 > dir(ly) And dir(ly) > 199 Then
                dir(ly) = ((dir(ly) - 199) * 18) + 1262
            End If
            ' Band 182 to 199, slope 14: 182 -> 1024 and 199 -> 1262.
            If 200 > dir(ly) And dir(ly) > 181 Then
                dir(ly) = ((dir(ly) - 181) * 14) + 1010
            End If
            ' Band 164 to 181, slope 11: 164 -> 823 and 181 -> 1010.
            If 182 > dir(ly) And dir(ly) > 163 Then
                dir(ly) = ((dir(ly) - 163) * 11) + 812
            End If
            ' Band 146 to 163, slope 9: 146 -> 659 and 163 -> 812.
            If 164 > dir(ly) And dir(ly) > 145 Then
                dir(ly) = ((dir(ly) - 145) * 9) + 650
            End If
            ' Band 128 to 145, slope 8: 128 -> 514 and 145 -> 650.
            If 146 > dir(ly) And dir(ly) > 127 Then
                dir(ly) = ((dir(ly) - 127) * 8) + 506
            End If
            ' Band 110 to 127, slope 7: 110 -> 387 and 127 -> 506.
            If 128 > dir(ly) And dir(ly) > 109 Then
                dir(ly) = ((dir(ly) - 109) * 7) + 380
            End If
            ' Band 92 to 109, slope 6: 92 -> 278 and 100 -> 326.
            If 110 > dir(ly) And dir(ly) > 91 Then
                dir(ly) = ((dir(ly) - 91) * 6) + 272
            End If
            ' Band 74 to 91, slope 5: 74 -> 187 and 91 -> 272.
            If 92 > dir(ly) And dir(ly) > 73 Then
                dir(ly) = ((dir(ly) - 73) * 5) + 182
            End If
            ' Band 56 to 73, slope 4: 56 -> 114 and 73 -> 182.
            If 74 > dir(ly) And dir(ly) > 55 Then
                dir(ly) = ((dir(ly) - 55) * 4) + 110
            End If
            ' Band 38 to 55, slope 3: 38 -> 59 and 55 -> 110.
            If 56 > dir(ly) And dir(ly) > 37 Then
                dir(ly) = ((dir(ly) - 37) * 3) + 56
            End If
            ' Band 20 to 37, slope 2: 20 -> 22 and 37 -> 56. The curve therefore jumps from 19
            ' straight to 22.
            If 38 > dir(ly) And dir(ly) > 19 Then
                dir(ly) = ((dir(ly) - 19) * 2) + 20
            End If
            ' The same average, floor and curve are applied to the second band, and in the same
            ' way to dir2 through dir7 below.
            If Settings1.Default.srgb Then
                dir1(ly) \= 3
            End If
            If dir1(ly) > 19 Then
                dir1(ly) -= 19
            Else
                dir1(ly) = 0
            End If
            If dir1(ly) = 236 Then dir1(ly) = 2047
            If 236 > dir1(ly) And dir1(ly) > 217 Then
                dir1(ly) = ((dir1(ly) - 217) * 24) + 1586
            End If
            If 218 > dir1(ly) And dir1(ly) > 199 Then
                dir1(ly) = ((dir1(ly) - 199) * 18) + 1262
            End If
            If 200 > dir1(ly) And dir1(ly) > 181 Then
                dir1(ly) = ((dir1(ly) - 181) * 14) + 1010
            End If
            If 182 > dir1(ly) And dir1(ly) > 163 Then
                dir1(ly) = ((dir1(ly) - 163) * 11) + 812
            End If
            If 164 > dir1(ly) And dir1(ly) > 145 Then
                dir1(ly) = ((dir1(ly) - 145) * 9) + 650
            End If
            If 146 > dir1(ly) And dir1(ly) > 127 Then
                dir1(ly) = ((dir1(ly) - 127) * 8) + 506
            End If
            If 128 > dir1(ly) And dir1(ly) > 109 Then
                dir1(ly) = ((dir1(ly) - 109) * 7) + 380
            End If
            If 110 > dir1(ly) And dir1(ly) > 91 Then
                dir1(ly) = ((dir1(ly) - 91) * 6) + 272
            End If
            If 92 > dir1(ly) And dir1(ly) > 73 Then
                dir1(ly) = ((dir1(ly) - 73) * 5) + 182
            End If
            If 74 > dir1(ly) And dir1(ly) > 55 Then
                dir1(ly) = ((dir1(ly) - 55) * 4) + 110
            End If
            If 56 > dir1(ly) And dir1(ly) > 37 Then
                dir1(ly) = ((dir1(ly) - 37) * 3) + 56
            End If
            If 38 > dir1(ly) And dir1(ly) > 19 Then
                dir1(ly) = ((dir1(ly) - 19) * 2) + 20
            End If
            ' dir2 holds rows 32 to 47. When the image is 32 rows or shorter its entries are 0,
            ' and the floor and curve keep them at 0.
            If Settings1.Default.srgb Then
                dir2(ly) \= 3
            End If
            If dir2(ly) > 19 Then
                dir2(ly) -= 19
            Else
                dir2(ly) = 0
            End If
            If dir2(ly) = 236 Then dir2(ly) = 2047
            If 236 > dir2(ly) And dir2(ly) > 217 Then
                dir2(ly) = ((dir2(ly) - 217) * 24) + 1586
            End If
            If 218 > dir2(ly) And dir2(ly) > 199 Then
                dir2(ly) = ((dir2(ly) - 199) * 18) + 1262
            End If
            If 200 > dir2(ly) And dir2(ly) > 181 Then
                dir2(ly) = ((dir2(ly) - 181) * 14) + 1010
            End If
            If 182 > dir2(ly) And dir2(ly) > 163 Then
                dir2(ly) = ((dir2(ly) - 163) * 11) + 812
            End If
            If 164 > dir2(ly) And dir2(ly) > 145 Then
                dir2(ly) = ((dir2(ly) - 145) * 9) + 650
            End If
            If 146 > dir2(ly) And dir2(ly) > 127 Then
                dir2(ly) = ((dir2(ly) - 127) * 8) + 506
            End If
            If 128 > dir2(ly) And dir2(ly) > 109 Then
                dir2(ly) = ((dir2(ly) - 109) * 7) + 380
            End If
            If 110 > dir2(ly) And dir2(ly) > 91 Then
                dir2(ly) = ((dir2(ly) - 91) * 6) + 272
            End If
            If 92 > dir2(ly) And dir2(ly) > 73 Then
                dir2(ly) = ((dir2(ly) - 73) * 5) + 182
            End If
            If 74 > dir2(ly) And dir2(ly) > 55 Then
                dir2(ly) = ((dir2(ly) - 55) * 4) + 110
            End If
            If 56 > dir2(ly) And dir2(ly) > 37 Then
                dir2(ly) = ((dir2(ly) - 37) * 3) + 56
            End If
            If 38 > dir2(ly) And dir2(ly) > 19 Then
                dir2(ly) = ((dir2(ly) - 19) * 2) + 20
            End If
            ' dir3 holds rows 48 to 63.
            If Settings1.Default.srgb Then
                dir3(ly) \= 3
            End If
            If dir3(ly) > 19 Then
                dir3(ly) -= 19
            Else
                dir3(ly) = 0
            End If
            If dir3(ly) = 236 Then dir3(ly) = 2047
            If 236 > dir3(ly) And dir3(ly) > 217 Then
                dir3(ly) = ((dir3(ly) - 217) * 24) + 1586
            End If
            If 218 > dir3(ly) And dir3(ly) > 199 Then
                dir3(ly) = ((dir3(ly) - 199) * 18) + 1262
            End If
            If 200 > dir3(ly) And dir3(ly) > 181 Then
                dir3(ly) = ((dir3(ly) - 181) * 14) + 1010
            End If
            If 182 > dir3(ly) And dir3(ly) > 163 Then
                dir3(ly) = ((dir3(ly) - 163) * 11) + 812
            End If
            If 164 > dir3(ly) And dir3(ly) > 145 Then
                dir3(ly) = ((dir3(ly) - 145) * 9) + 650
            End If
            If 146 > dir3(ly) And dir3(ly) > 127 Then
                dir3(ly) = ((dir3(ly) - 127) * 8) + 506
            End If
            If 128 > dir3(ly) And dir3(ly) > 109 Then
                dir3(ly) = ((dir3(ly) - 109) * 7) + 380
            End If
            If 110 > dir3(ly) And dir3(ly) > 91 Then
                dir3(ly) = ((dir3(ly) - 91) * 6) + 272
            End If
            If 92 > dir3(ly) And dir3(ly) > 73 Then
                dir3(ly) = ((dir3(ly) - 73) * 5) + 182
            End If
            If 74 > dir3(ly) And dir3(ly) > 55 Then
                dir3(ly) = ((dir3(ly) - 55) * 4) + 110
            End If
            If 56 > dir3(ly) And dir3(ly) > 37 Then
                dir3(ly) = ((dir3(ly) - 37) * 3) + 56
            End If
            If 38 > dir3(ly) And dir3(ly) > 19 Then
                dir3(ly) = ((dir3(ly) - 19) * 2) + 20
            End If
            ' dir4 holds rows 64 to 79.
            If Settings1.Default.srgb Then
                dir4(ly) \= 3
            End If
            If dir4(ly) > 19 Then
                dir4(ly) -= 19
            Else
                dir4(ly) = 0
            End If
            If dir4(ly) = 236 Then dir4(ly) = 2047
            If 236 > dir4(ly) And dir4(ly) > 217 Then
                dir4(ly) = ((dir4(ly) - 217) * 24) + 1586
            End If
            If 218 > dir4(ly) And dir4(ly) > 199 Then
                dir4(ly) = ((dir4(ly) - 199) * 18) + 1262
            End If
            If 200 > dir4(ly) And dir4(ly) > 181 Then
                dir4(ly) = ((dir4(ly) - 181) * 14) + 1010
            End If
            If 182 > dir4(ly) And dir4(ly) > 163 Then
                dir4(ly) = ((dir4(ly) - 163) * 11) + 812
            End If
            If 164 > dir4(ly) And dir4(ly) > 145 Then
                dir4(ly) = ((dir4(ly) - 145) * 9) + 650
            End If
            If 146 > dir4(ly) And dir4(ly) > 127 Then
                dir4(ly) = ((dir4(ly) - 127) * 8) + 506
            End If
            If 128 > dir4(ly) And dir4(ly) > 109 Then
                dir4(ly) = ((dir4(ly) - 109) * 7) + 380
            End If
            If 110 > dir4(ly) And dir4(ly) > 91 Then
                dir4(ly) = ((dir4(ly) - 91) * 6) + 272
            End If
            If 92 > dir4(ly) And dir4(ly) > 73 Then
                dir4(ly) = ((dir4(ly) - 73) * 5) + 182
            End If
            If 74 > dir4(ly) And dir4(ly) > 55 Then
                dir4(ly) = ((dir4(ly) - 55) * 4) + 110
            End If
            If 56 > dir4(ly) And dir4(ly) > 37 Then
                dir4(ly) = ((dir4(ly) - 37) * 3) + 56
            End If
            If 38 > dir4(ly) And dir4(ly) > 19 Then
                dir4(ly) = ((dir4(ly) - 19) * 2) + 20
            End If
            ' dir5 holds rows 80 to 95.
            If Settings1.Default.srgb Then
                dir5(ly) \= 3
            End If
            If dir5(ly) > 19 Then
                dir5(ly) -= 19
            Else
                dir5(ly) = 0
            End If
            If dir5(ly) = 236 Then dir5(ly) = 2047
            If 236 > dir5(ly) And dir5(ly) > 217 Then
                dir5(ly) = ((dir5(ly) - 217) * 24) + 1586
            End If
            If 218 > dir5(ly) And dir5(ly) > 199 Then
                dir5(ly) = ((dir5(ly) - 199) * 18) + 1262
            End If
            If 200 > dir5(ly) And dir5(ly) > 181 Then
                dir5(ly) = ((dir5(ly) - 181) * 14) + 1010
            End If
            If 182 > dir5(ly) And dir5(ly) > 163 Then
                dir5(ly) = ((dir5(ly) - 163) * 11) + 812
            End If
            If 164 > dir5(ly) And dir5(ly) > 145 Then
                dir5(ly) = ((dir5(ly) - 145) * 9) + 650
            End If
            If 146 > dir5(ly) And dir5(ly) > 127 Then
                dir5(ly) = ((dir5(ly) - 127) * 8) + 506
            End If
            If 128 > dir5(ly) And dir5(ly) > 109 Then
                dir5(ly) = ((dir5(ly) - 109) * 7) + 380
            End If
            If 110 > dir5(ly) And dir5(ly) > 91 Then
                dir5(ly) = ((dir5(ly) - 91) * 6) + 272
            End If
            If 92 > dir5(ly) And dir5(ly) > 73 Then
                dir5(ly) = ((dir5(ly) - 73) * 5) + 182
            End If
            If 74 > dir5(ly) And dir5(ly) > 55 Then
                dir5(ly) = ((dir5(ly) - 55) * 4) + 110
            End If
            If 56 > dir5(ly) And dir5(ly) > 37 Then
                dir5(ly) = ((dir5(ly) - 37) * 3) + 56
            End If
            If 38 > dir5(ly) And dir5(ly) > 19 Then
                dir5(ly) = ((dir5(ly) - 19) * 2) + 20
            End If
            ' dir6 holds rows 96 to 111.
            If Settings1.Default.srgb Then
                dir6(ly) \= 3
            End If
            If dir6(ly) > 19 Then
                dir6(ly) -= 19
            Else
                dir6(ly) = 0
            End If
            If dir6(ly) = 236 Then dir6(ly) = 2047
            If 236 > dir6(ly) And dir6(ly) > 217 Then
                dir6(ly) = ((dir6(ly) - 217) * 24) + 1586
            End If
            If 218 > dir6(ly) And dir6(ly) > 199 Then
                dir6(ly) = ((dir6(ly) - 199) * 18) + 1262
            End If
            If 200 > dir6(ly) And dir6(ly) > 181 Then
                dir6(ly) = ((dir6(ly) - 181) * 14) + 1010
            End If
            If 182 > dir6(ly) And dir6(ly) > 163 Then
                dir6(ly) = ((dir6(ly) - 163) * 11) + 812
            End If
            If 164 > dir6(ly) And dir6(ly) > 145 Then
                dir6(ly) = ((dir6(ly) - 145) * 9) + 650
            End If
            If 146 > dir6(ly) And dir6(ly) > 127 Then
                dir6(ly) = ((dir6(ly) - 127) * 8) + 506
            End If
            If 128 > dir6(ly) And dir6(ly) > 109 Then
                dir6(ly) = ((dir6(ly) - 109) * 7) + 380
            End If
            If 110 > dir6(ly) And dir6(ly) > 91 Then
                dir6(ly) = ((dir6(ly) - 91) * 6) + 272
            End If
            If 92 > dir6(ly) And dir6(ly) > 73 Then
                dir6(ly) = ((dir6(ly) - 73) * 5) + 182
            End If
            If 74 > dir6(ly) And dir6(ly) > 55 Then
                dir6(ly) = ((dir6(ly) - 55) * 4) + 110
            End If
            If 56 > dir6(ly) And dir6(ly) > 37 Then
                dir6(ly) = ((dir6(ly) - 37) * 3) + 56
            End If
            If 38 > dir6(ly) And dir6(ly) > 19 Then
                dir6(ly) = ((dir6(ly) - 19) * 2) + 20
            End If
            ' dir7 holds rows 112 to 127.
            If Settings1.Default.srgb Then
                dir7(ly) \= 3
            End If
            If dir7(ly) > 19 Then
                dir7(ly) -= 19
            Else
                dir7(ly) = 0
            End If
            If dir7(ly) = 236 Then dir7(ly) = 2047
            If 236 > dir7(ly) And dir7(ly) > 217 Then
                dir7(ly) = ((dir7(ly) - 217) * 24) + 1586
            End If
            If 218 > dir7(ly) And dir7(ly) > 199 Then
                dir7(ly) = ((dir7(ly) - 199) * 18) + 1262
            End If
            If 200 > dir7(ly) And dir7(ly) > 181 Then
                dir7(ly) = ((dir7(ly) - 181) * 14) + 1010
            End If
            If 182 > dir7(ly) And dir7(ly) > 163 Then
                dir7(ly) = ((dir7(ly) - 163) * 11) + 812
            End If
            If 164 > dir7(ly) And dir7(ly) > 145 Then
                dir7(ly) = ((dir7(ly) - 145) * 9) + 650
            End If
            If 146 > dir7(ly) And dir7(ly) > 127 Then
                dir7(ly) = ((dir7(ly) - 127) * 8) + 506
            End If
            If 128 > dir7(ly) And dir7(ly) > 109 Then
                dir7(ly) = ((dir7(ly) - 109) * 7) + 380
            End If
            If 110 > dir7(ly) And dir7(ly) > 91 Then
                dir7(ly) = ((dir7(ly) - 91) * 6) + 272
            End If
            If 92 > dir7(ly) And dir7(ly) > 73 Then
                dir7(ly) = ((dir7(ly) - 73) * 5) + 182
            End If
            If 74 > dir7(ly) And dir7(ly) > 55 Then
                dir7(ly) = ((dir7(ly) - 55) * 4) + 110
            End If
            If 56 > dir7(ly) And dir7(ly) > 37 Then
                dir7(ly) = ((dir7(ly) - 37) * 3) + 56
            End If
            If 38 > dir7(ly) And dir7(ly) > 19 Then
                dir7(ly) = ((dir7(ly) - 19) * 2) + 20
            End If
            ' Moves to the next entry index, for all eight bands at once.
            ly = ly + 1
        End While
        ' comp is a field and the bits below are added with +=, so it is cleared every frame.
        ' Without this, bytes from earlier frames would be added into and overflow the Byte type.
        For fx = 0 To 11
            For fy = 0 To 4095
                comp(fy, fx) = 0
            Next
        Next
        ' mask is an Integer, so it can hold 1024 for plane 10.
        Dim mask As Integer
        Dim j As Integer
        ' CheckBox1 selects the output. Checked writes 11 planes of 4096 bytes, 45056 bytes per
        ' frame. Unchecked writes one plane of 4096 bytes. Header offset 16 records which one, so
        ' the box has to keep the state it had when the header was written.
        If CheckBox1.Checked = True Then
            ' Entries form the outer loop and planes the inner one. The order does not matter,
            ' because each comp(fy, j) depends only on entry fy.
            fy = 0
            While fy <= 4095
                j = 0
                While j <= 10
                    ' mask is reset before each plane, then set to the single bit for j by the
                    ' tests below.
                    mask = 0
                    ' mask is 2 ^ j, the bit tested in each curved value. Eleven bits are enough
                    ' because the curve never exceeds 2047.
                    If j = 0 Then mask = 1
                    If j = 1 Then mask = 2
                    If j = 2 Then mask = 4
                    If j = 3 Then mask = 8
                    If j = 4 Then mask = 16
                    If j = 5 Then mask = 32
                    If j = 6 Then mask = 64
                    If j = 7 Then mask = 128
                    If j = 8 Then mask = 256
                    If j = 9 Then mask = 512
                    If j = 10 Then mask = 1024

                    ' comp(fy, j) packs bit j of the same entry from all eight bands. Bit 0 comes
                    ' from dir (rows 0-15) and bit 7 from dir7 (rows 112-127). Example: dir(5) =
                    ' 380 is binary 101111100, so bit 0 of comp(5, j) is set for j = 2, 3, 4, 5, 6
                    ' and 8.
                    If (dir(fy) And mask) <> 0 Then comp(fy, j) += &H1
                    If (dir1(fy) And mask) <> 0 Then comp(fy, j) += &H2
                    If (dir2(fy) And mask) <> 0 Then comp(fy, j) += &H4
                    If (dir3(fy) And mask) <> 0 Then comp(fy, j) += &H8
                    If (dir4(fy) And mask) <> 0 Then comp(fy, j) += &H10
                    If (dir5(fy) And mask) <> 0 Then comp(fy, j) += &H20
                    If (dir6(fy) And mask) <> 0 Then comp(fy, j) += &H40
                    If (dir7(fy) And mask) <> 0 Then comp(fy, j) += &H80
                    ' Each band bit is added at most once per comp byte and the byte starts at 0,
                    ' so the sum never exceeds 255 and equals a bitwise OR of the band bits.
                    j = j + 1
                End While
                fy = fy + 1
            End While
            For j = 0 To 10
                For lx = 0 To mybmp.Size.Width * 16 - 1
                    ' Moves the W * 16 used entries (W is the image width) to the end of each
                    ' 4096-byte plane. Example: W = 128 puts entries 0..2047 at 2048..4095. W must
                    ' not exceed 256, or the target index goes negative.
                    comp1(lx + 4096 - mybmp.Size.Width * 16, j) = comp(lx, j)
                Next
            Next


            ' Planes are written in order 0 to 10, least significant bit first, 4096 bytes each.
            For j = 0 To 10
                For ly = 0 To 4095
                    ' All 11 planes are written in full, including the zero head before the copied
                    ' region.
                    filr.WriteByte((comp1(ly, j)))
                Next
            Next
        Else
            ' Single-plane path: only plane 0 of comp is filled, one bit per band.
            fy = 0
            While fy <= 4095
                ' Single-plane mode: an entry is on when its curved value is above 50. That holds
                ' from a shifted value of 35 up (35 -> 52, 34 -> 50), which is a source value of
                ' 54 or more. A source of 53 stays off.
                If dir(fy) > 50 Then
                    comp(fy, 0) += &H1
                End If
                If dir1(fy) > 50 Then
                    comp(fy, 0) += &H2
                End If
                If dir2(fy) > 50 Then
                    comp(fy, 0) += &H4
                End If
                If dir3(fy) > 50 Then
                    comp(fy, 0) += &H8
                End If
                If dir4(fy) > 50 Then
                    comp(fy, 0) += &H10
                End If
                If dir5(fy) > 50 Then
                    comp(fy, 0) += &H20
                End If
                If dir6(fy) > 50 Then
                    comp(fy, 0) += &H40
                End If
                If dir7(fy) > 50 Then
                    comp(fy, 0) += &H80
                End If

                fy = fy + 1
            End While
            ' Only plane 0 is moved, with the same W * 16 offset as in the 11-plane case.
            For lx = 0 To mybmp.Size.Width * 16 - 1
                comp1(lx + 4096 - mybmp.Size.Width * 16, 0) = comp(lx, 0)
            Next

            ' One plane of 4096 bytes per frame in this mode.
            For ly = 0 To 4095
                filr.WriteByte((comp1(ly, 0)))
            Next

        End If

    End Sub
    ''' <summary>
    ''' Encodes one frame for colort 1, with a capture area of w*16 by h*8. Each pixel gives two
    ''' bytes. The first has bit k set when red is lit in band k, the second the same for green. Lit
    ''' pixels are painted red in litPixels, which is shown in PictureBox1 as a preview.
    ''' </summary>
    Private Sub Timer16_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer16.Tick
        ' A new bitmap of the capture size is created on every tick, so no red pixels are left
        ' over from earlier frames.
        litPixels = New Bitmap(Settings1.Default.w * Settings1.Default.majox, Settings1.Default.h * Settings1.Default.majoy, Imaging.PixelFormat.Format24bppRgb)
        ' The frame is read from the screen copy of PictureBox3's area, as in the other frame
        ' handlers.
        mybmp = copyFrame(PictureBox3, New RectangleF(0, 0, PictureBox3.Width, PictureBox3.Height))
        ' i selects the left four (0) or right four (1) columns of an 8-column block.
        Dim i As Int16
        ly = 0
        ' Bits are added into tak with +=, so both buffers are cleared every frame. The leading
        ' part of tak1 that the copy below does not reach must also read as zero.
        While ly <= 4095
            tak(ly) = 0
            tak1(ly) = 0
            ly += 1
        End While
        ' fx and fy are set by the For loops below, so only cc and lx need a reset here.
        cc = 0 : lx = 0
        ' The image is walked in 8-column blocks, with lx stepping by 8 up to column 127. Inside a
        ' block, rows 4-7 come first (ly = 1), then rows 0-3. Within each, columns lx..lx+3 come
        ' before lx+4..lx+7 (i), then rows fy and columns fx. Each block yields 128 bytes, 16 per
        ' column. Example: pixel (4, 4) is bytes 32 and 33 of the first block, and pixel (0, 0) is
        ' bytes 64 and 65.
        While lx <= 127
            ' ly = 1 covers rows 4 to 7 first. The loop then repeats with ly = 0 for rows 0 to 3.
            ly = 1
            While ly >= 0
                For i = 0 To 1
                    For fy = 0 To 3
                        For fx = 0 To 3
                            ' Only the block start is compared with the width. W = w*16 is a
                            ' multiple of 8, so a block that starts inside the image lies wholly
                            ' inside it.
                            If lx < mybmp.Size.Width Then
                                ' x = i * 4 + fx + lx and y = ly * 4 + fy. Example: lx = 8, i = 1,
                                ' fx = 2, ly = 0 and fy = 3 read pixel (14, 3).
                                textcolor = mybmp.GetPixel((i * 4) + fx + lx, ly * 4 + fy)
                                ' A channel counts as lit when it is 20 or more. No curve is
                                ' applied in this mode.
                                If textcolor.R > 19 Then
                                    tak(cc) += &H1 : litPixels.SetPixel((i * 4) + fx + lx, ly * 4 + fy, Color.Red)
                                End If
                                ' Each further band adds 8 rows at the same position within the
                                ' band, and band k is read only when the height is above 8 * k.
                                ' With colort 1 the height is h * 8, so h bands are read, up to
                                ' eight.
                                If mybmp.Size.Height > 8 Then
                                    textcolor = mybmp.GetPixel((i * 4) + fx + lx, 8 + (ly * 4 + fy))
                                    If textcolor.R > 19 Then
                                        tak(cc) += &H2 : litPixels.SetPixel((i * 4) + fx + lx, 8 + (ly * 4 + fy), Color.Red)
                                    End If
                                End If
                                If mybmp.Size.Height > 16 Then
                                    textcolor = mybmp.GetPixel((i * 4) + fx + lx, 16 + (ly * 4 + fy))
                                    If textcolor.R > 19 Then
                                        tak(cc) += &H4 : litPixels.SetPixel((i * 4) + fx + lx, 16 + (ly * 4 + fy), Color.Red)
                                    End If
                                End If
                                If mybmp.Size.Height > 24 Then
                                    textcolor = mybmp.GetPixel((i * 4) + fx + lx, 24 + (ly * 4 + fy))

                                    If textcolor.R > 19 Then
                                        tak(cc) += &H8 : litPixels.SetPixel((i * 4) + fx + lx, 24 + (ly * 4 + fy), Color.Red)
                                    End If
                                End If
                                If mybmp.Size.Height > 32 Then
                                    textcolor = mybmp.GetPixel((i * 4) + fx + lx, 32 + (ly * 4 + fy))
                                    If textcolor.R > 19 Then
                                        tak(cc) += &H10 : litPixels.SetPixel((i * 4) + fx + lx, 32 + (ly * 4 + fy), Color.Red)
                                    End If
                                End If
                                If mybmp.Size.Height > 40 Then
                                    textcolor = mybmp.GetPixel((i * 4) + fx + lx, 40 + (ly * 4 + fy))

                                    If textcolor.R > 19 Then
                                        tak(cc) += &H20 : litPixels.SetPixel((i * 4) + fx + lx, 40 + (ly * 4 + fy), Color.Red)
                                    End If
                                End If
                                If mybmp.Size.Height > 48 Then
                                    textcolor = mybmp.GetPixel((i * 4) + fx + lx, 48 + (ly * 4 + fy))
                                    If textcolor.R > 19 Then
                                        tak(cc) += &H40 : litPixels.SetPixel((i * 4) + fx + lx, 48 + (ly * 4 + fy), Color.Red)
                                    End If
                                End If
                                If mybmp.Size.Height > 56 Then
                                    textcolor = mybmp.GetPixel((i * 4) + fx + lx, 56 + (ly * 4 + fy))
                                    If textcolor.R > 19 Then
                                        tak(cc) += &H80 : litPixels.SetPixel((i * 4) + fx + lx, 56 + (ly * 4 + fy), Color.Red)
                                    End If
                                End If


                            End If
                            ' The red byte of this pixel is complete. cc now points at its green
                            ' byte, and it advances even for blocks outside the image.
                            cc += 1
                            ' The same pixel is read again for its green channel, and its band
                            ' bits go into the byte right after the red one.
                            If lx < mybmp.Size.Width Then
                                textcolor = mybmp.GetPixel((i * 4) + fx + lx, ly * 4 + fy)
                                If textcolor.G > 19 Then
                                    ' Green hits are painted red in the preview as well, so the
                                    ' preview shows any lit pixel in one color.
                                    tak(cc) += &H1 : litPixels.SetPixel((i * 4) + fx + lx, ly * 4 + fy, Color.Red)
                                End If
                                If mybmp.Size.Height > 8 Then
                                    textcolor = mybmp.GetPixel((i * 4) + fx + lx, 8 + (ly * 4 + fy))
                                    If textcolor.G > 19 Then
                                        tak(cc) += &H2 : litPixels.SetPixel((i * 4) + fx + lx, 8 + (ly * 4 + fy), Color.Red)
                                    End If
                                End If
                                If mybmp.Size.Height > 16 Then
                                    textcolor = mybmp.GetPixel((i * 4) + fx + lx, 16 + (ly * 4 + fy))
                                    If textcolor.G > 19 Then
                                        tak(cc) += &H4 : litPixels.SetPixel((i * 4) + fx + lx, 16 + (ly * 4 + fy), Color.Red)
                                    End If
                                End If
                                If mybmp.Size.Height > 24 Then
                                    textcolor = mybmp.GetPixel((i * 4) + fx + lx, 24 + (ly * 4 + fy))

                                    If textcolor.G > 19 Then
                                        tak(cc) += &H8 : litPixels.SetPixel((i * 4) + fx + lx, 24 + (ly * 4 + fy), Color.Red)
                                    End If
                                End If
                                If mybmp.Size.Height > 32 Then
                                    textcolor = mybmp.GetPixel((i * 4) + fx + lx, 32 + (ly * 4 + fy))
                                    If textcolor.G > 19 Then
                                        tak(cc) += &H10 : litPixels.SetPixel((i * 4) + fx + lx, 32 + (ly * 4 + fy), Color.Red)
                                    End If
                                End If
                                If mybmp.Size.Height > 40 Then
                                    textcolor = mybmp.GetPixel((i * 4) + fx + lx, 40 + (ly * 4 + fy))

                                    If textcolor.G > 19 Then
                                        tak(cc) += &H20 : litPixels.SetPixel((i * 4) + fx + lx, 40 + (ly * 4 + fy), Color.Red)
                                    End If
                                End If
                                If mybmp.Size.Height > 48 Then
                                    textcolor = mybmp.GetPixel((i * 4) + fx + lx, 48 + (ly * 4 + fy))
                                    If textcolor.G > 19 Then
                                        tak(cc) += &H40 : litPixels.SetPixel((i * 4) + fx + lx, 48 + (ly * 4 + fy), Color.Red)
                                    End If
                                End If
                                If mybmp.Size.Height > 56 Then
                                    textcolor = mybmp.GetPixel((i * 4) + fx + lx, 56 + (ly * 4 + fy))
                                    If textcolor.G > 19 Then
                                        tak(cc) += &H80 : litPixels.SetPixel((i * 4) + fx + lx, 56 + (ly * 4 + fy), Color.Red)
                                    End If
                                End If

                            End If
                            ' After the green byte, cc moves on to the next pixel's red byte. That
                            ' is 2 bytes per pixel, so 16 bytes per column.
                            cc += 1
                        Next
                    Next
                Next
                ' The loop ends when ly reaches -1, which the signed Int16 holds.
                ly -= 1
            End While
            ' The next block starts 8 columns to the right. The last block starts at column 120.
            lx += 8
        End While
        ' Moves the W * 16 used bytes to the end of the 4096-byte frame. W = 128 fills 2048..4095.
        ' At most 2048 bytes are produced, since lx stops at 127.
        For lx = 0 To mybmp.Size.Width * 16 - 1
            tak1(lx + 4096 - mybmp.Size.Width * 16) = tak(lx)
        Next
        ' The same frame is written speed + 1 times. speed = 2 gives 3 copies, 12288 bytes. A
        ' negative speed writes nothing for this tick.
        For lx = 0 To Settings1.Default.speed
            For ly = 0 To 4095
                filr.WriteByte(tak1(ly))
            Next
        Next

        ' The preview shows only the lit pixels of this frame.
        PictureBox1.Image = litPixels
    End Sub
    ''' <summary>
    ''' Encodes one frame for colort 2, with a capture area of w*16 by h*8. Each column gives 32
    ''' entries. For each of its 8 rows it stores red then green, then for each row blue then red
    ''' again. Up to eight bands of 8 rows fill dir to dir7. The values go through the same floor
    ''' and curve as in Timer13_Tick, then into 11 planes or one on/off plane.
    ''' </summary>
    Private Sub Timer14_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer14.Tick
        ' A new screen copy is taken on every tick, as in Timer13_Tick.
        mybmp = copyFrame(PictureBox3, New RectangleF(0, 0, PictureBox3.Width, PictureBox3.Height))
        Dim dir() As Int16
        Dim dir1() As Int16
        Dim dir2() As Int16
        Dim dir3() As Int16
        Dim dir4() As Int16
        Dim dir5() As Int16
        Dim dir6() As Int16
        Dim dir7() As Int16
        ' ReDim gives zeroed arrays, so columns past the width and bands past the height keep 0
        ' through the floor and the curve.
        ReDim dir(4096)
        ReDim dir1(4096)
        ReDim dir2(4096)
        ReDim dir3(4096)
        ReDim dir4(4096)
        ReDim dir5(4096)
        ReDim dir6(4096)
        ReDim dir7(4096)
        ' fx and ly stay 0 for the whole walk, so x = lx and the row depends on fy only.
        fx = 0 : ly = 0 : cc = 0 : lx = 0
        ' pair 0 stores red and green for each of the 8 rows, and pair 1 stores blue and red.
        Dim pair As Byte
        ' Entry index cc = lx * 32 + pair * 16 + fy * 2, plus 0 or 1 for the second value of the
        ' pair. Rows are read bottom-up within a band: fy = 0 is row 7. Example: red of column 1,
        ' row 7 is entry 32, and its green is entry 33. 128 columns fill all 4096 entries.
        While lx <= 127
            ' pair restarts for every column, so each column takes 16 entries for pair 0 and then
            ' 16 for pair 1.
            pair = 0
            While pair <= 1
                fy = 0
                While fy <= 7
                    If pair = 0 Then
                        If lx < mybmp.Size.Width Then
                            ' Rows 7 down to 0 of the first band. With colort 2 the height is h *
                            ' 8, so these rows exist whenever h is at least 1.
                            textcolor = mybmp.GetPixel(lx + fx, 7 - (ly + fy))
                            dir(cc) = textcolor.R
                            ' Band k is read only when the image has more than 8 * k rows.
                            If mybmp.Size.Height > 8 Then
                                ' Rows 15 down to 8. Each further band adds 8 to the base row, up
                                ' to 63 for dir7.
                                textcolor = mybmp.GetPixel(lx + fx, 15 - (ly + fy))
                                dir1(cc) = textcolor.R
                            End If
                            If mybmp.Size.Height > 16 Then
                                textcolor = mybmp.GetPixel(lx + fx, 23 - (ly + fy))
                                dir2(cc) = textcolor.R
                            End If
                            If mybmp.Size.Height > 24 Then
                                textcolor = mybmp.GetPixel(lx + fx, 31 - (ly + fy))
                                dir3(cc) = textcolor.R
                            End If
                            If mybmp.Size.Height > 32 Then
                                textcolor = mybmp.GetPixel(lx + fx, 39 - (ly + fy))
                                dir4(cc) = textcolor.R
                            End If
                            If mybmp.Size.Height > 40 Then
                                textcolor = mybmp.GetPixel(lx + fx, 47 - (ly + fy))
                                dir5(cc) = textcolor.R
                            End If
                            If mybmp.Size.Height > 48 Then
                                textcolor = mybmp.GetPixel(lx + fx, 55 - (ly + fy))
                                dir6(cc) = textcolor.R
                            End If
                            If mybmp.Size.Height > 56 Then
                                textcolor = mybmp.GetPixel(lx + fx, 63 - (ly + fy))
                                dir7(cc) = textcolor.R
                            End If
                        End If
                        ' cc moves to the second entry of the pair for the same row.
                        cc += 1
                        ' The same pixel is read again for its green channel.
                        If lx < mybmp.Size.Width Then
                            textcolor = mybmp.GetPixel(lx + fx, 7 - (ly + fy))
                            dir(cc) = textcolor.G
                            If mybmp.Size.Height > 8 Then
                                textcolor = mybmp.GetPixel(lx + fx, 15 - (ly + fy))
                                dir1(cc) = textcolor.G
                            End If
                            If mybmp.Size.Height > 16 Then
                                textcolor = mybmp.GetPixel(lx + fx, 23 - (ly + fy))
                                dir2(cc) = textcolor.G
                            End If
                            If mybmp.Size.Height > 24 Then
                                textcolor = mybmp.GetPixel(lx + fx, 31 - (ly + fy))
                                dir3(cc) = textcolor.G
                            End If
                            If mybmp.Size.Height > 32 Then
                                textcolor = mybmp.GetPixel(lx + fx, 39 - (ly + fy))
                                dir4(cc) = textcolor.G
                            End If
                            If mybmp.Size.Height > 40 Then
                                textcolor = mybmp.GetPixel(lx + fx, 47 - (ly + fy))
                                dir5(cc) = textcolor.G
                            End If
                            If mybmp.Size.Height > 48 Then
                                textcolor = mybmp.GetPixel(lx + fx, 55 - (ly + fy))
                                dir6(cc) = textcolor.G
                            End If
                            If mybmp.Size.Height > 56 Then
                                textcolor = mybmp.GetPixel(lx + fx, 63 - (ly + fy))
                                dir7(cc) = textcolor.G
                            End If
                        End If
                        ' After both entries, cc points at the red entry of the next row.
                        cc += 1
                    Else
                        ' The blue entry of row fy is at lx * 32 + 16 + fy * 2.
                        If lx < mybmp.Size.Width Then
                            textcolor = mybmp.GetPixel(lx + fx, 7 - (ly + fy))
                            dir(cc) = textcolor.B
                            If mybmp.Size.Height > 8 Then
                                textcolor = mybmp.GetPixel(lx + fx, 15 - (ly + fy))
                                dir1(cc) = textcolor.B
                            End If
                            If mybmp.Size.Height > 16 Then
                                textcolor = mybmp.GetPixel(lx + fx, 23 - (ly + fy))
                                dir2(cc) = textcolor.B
                            End If
                            If mybmp.Size.Height > 24 Then
                                textcolor = mybmp.GetPixel(lx + fx, 31 - (ly + fy))
                                dir3(cc) = textcolor.B
                            End If
                            If mybmp.Size.Height > 32 Then
                                textcolor = mybmp.GetPixel(lx + fx, 39 - (ly + fy))
                                dir4(cc) = textcolor.B
                            End If
                            If mybmp.Size.Height > 40 Then
                                textcolor = mybmp.GetPixel(lx + fx, 47 - (ly + fy))
                                dir5(cc) = textcolor.B
                            End If
                            If mybmp.Size.Height > 48 Then
                                textcolor = mybmp.GetPixel(lx + fx, 55 - (ly + fy))
                                dir6(cc) = textcolor.B
                            End If
                            If mybmp.Size.Height > 56 Then
                                textcolor = mybmp.GetPixel(lx + fx, 63 - (ly + fy))
                                dir7(cc) = textcolor.B
                            End If
                        End If
                        cc += 1
                        ' Red is stored a second time, at lx * 32 + 16 + fy * 2 + 1, 17 entries
                        ' after its first copy. Example: in column 0, row 7 has red at 0, green at
                        ' 1, blue at 16 and red again at 17.
                        If lx < mybmp.Size.Width Then
                            textcolor = mybmp.GetPixel(lx + fx, 7 - (ly + fy))
                            dir(cc) = textcolor.R
                            If mybmp.Size.Height > 8 Then
                                textcolor = mybmp.GetPixel(lx + fx, 15 - (ly + fy))
                                dir1(cc) = textcolor.R
                            End If
                            If mybmp.Size.Height > 16 Then
                                textcolor = mybmp.GetPixel(lx + fx, 23 - (ly + fy))
                                dir2(cc) = textcolor.R
                            End If
                            If mybmp.Size.Height > 24 Then
                                textcolor = mybmp.GetPixel(lx + fx, 31 - (ly + fy))
                                dir3(cc) = textcolor.R
                            End If
                            If mybmp.Size.Height > 32 Then
                                textcolor = mybmp.GetPixel(lx + fx, 39 - (ly + fy))
                                dir4(cc) = textcolor.R
                            End If
                            If mybmp.Size.Height > 40 Then
                                textcolor = mybmp.GetPixel(lx + fx, 47 - (ly + fy))
                                dir5(cc) = textcolor.R
                            End If
                            If mybmp.Size.Height > 48 Then
                                textcolor = mybmp.GetPixel(lx + fx, 55 - (ly + fy))
                                dir6(cc) = textcolor.R
                            End If
                            If mybmp.Size.Height > 56 Then
                                textcolor = mybmp.GetPixel(lx + fx, 63 - (ly + fy))
                                dir7(cc) = textcolor.R
                            End If
                        End If
                        cc += 1
                    End If
                    fy += 1
                End While
                pair += 1
            End While
            ' The next column starts at the following block of 32 entries.
            lx += 1
        End While
        ' ly becomes the entry index for the curve, from 0 to 4095.
        ly = 0
        While ly <= 4095
            ' There is no srgb averaging in this mode, because each entry already holds a single
            ' channel value of 0..255. The floor and curve match Timer13_Tick.
            If dir(ly) > 19 Then
                dir(ly) -= 19
            Else
                dir(ly) = 0
            End If
            If dir(ly) = 236 Then dir(ly) = 2047
            If 236 > dir(ly) And dir(ly) > 217 Then
                dir(ly) = ((dir(ly) - 217) * 24) + 1586
            End If
            If 218 > dir(ly) And dir(ly) > 199 Then
                dir(ly) = ((dir(ly) - 199) * 18) + 1262
            End If
            If 200 > dir(ly) And dir(ly) > 181 Then
                dir(ly) = ((dir(ly) - 181) * 14) + 1010
            End If
            If 182 > dir(ly) And dir(ly) > 163 Then
                dir(ly) = ((dir(ly) - 163) * 11) + 812
            End If
            If 164 > dir(ly) And dir(ly) > 145 Then
                dir(ly) = ((dir(ly) - 145) * 9) + 650
            End If
            If 146 > dir(ly) And dir(ly) > 127 Then
                dir(ly) = ((dir(ly) - 127) * 8) + 506
            End If
            If 128 > dir(ly) And dir(ly) > 109 Then
                dir(ly) = ((dir(ly) - 109) * 7) + 380
            End If
            If 110 > dir(ly) And dir(ly) > 91 Then
                dir(ly) = ((dir(ly) - 91) * 6) + 272
            End If
            If 92 > dir(ly) And dir(ly) > 73 Then
                dir(ly) = ((dir(ly) - 73) * 5) + 182
            End If
            If 74 > dir(ly) And dir(ly) > 55 Then
                dir(ly) = ((dir(ly) - 55) * 4) + 110
            End If
            If 56 > dir(ly) And dir(ly) > 37 Then
                dir(ly) = ((dir(ly) - 37) * 3) + 56
            End If
            If 38 > dir(ly) And dir(ly) > 19 Then
                dir(ly) = ((dir(ly) - 19) * 2) + 20
            End If
            ' dir1 holds rows 8 to 15. When the image is 8 rows or shorter its entries are 0 and
            ' stay 0.
            If dir1(ly) > 19 Then
                dir1(ly) -= 19
            Else
                dir1(ly) = 0
            End If
            If dir1(ly) = 236 Then dir1(ly) = 2047
            If 236 > dir1(ly) And dir1(ly) > 217 Then
                dir1(ly) = ((dir1(ly) - 217) * 24) + 1586
            End If
            If 218 > dir1(ly) And dir1(ly) > 199 Then
                dir1(ly) = ((dir1(ly) - 199) * 18) + 1262
            End If
            If 200 > dir1(ly) And dir1(ly) > 181 Then
                dir1(ly) = ((dir1(ly) - 181) * 14) + 1010
            End If
            If 182 > dir1(ly) And dir1(ly) > 163 Then
                dir1(ly) = ((dir1(ly) - 163) * 11) + 812
            End If
            If 164 > dir1(ly) And dir1(ly) > 145 Then
                dir1(ly) = ((dir1(ly) - 145) * 9) + 650
            End If
            If 146 > dir1(ly) And dir1(ly) > 127 Then
                dir1(ly) = ((dir1(ly) - 127) * 8) + 506
            End If
            If 128 > dir1(ly) And dir1(ly) > 109 Then
                dir1(ly) = ((dir1(ly) - 109) * 7) + 380
            End If
            If 110 > dir1(ly) And dir1(ly) > 91 Then
                dir1(ly) = ((dir1(ly) - 91) * 6) + 272
            End If
            If 92 > dir1(ly) And dir1(ly) > 73 Then
                dir1(ly) = ((dir1(ly) - 73) * 5) + 182
            End If
            If 74 > dir1(ly) And dir1(ly) > 55 Then
                dir1(ly) = ((dir1(ly) - 55) * 4) + 110
            End If
            If 56 > dir1(ly) And dir1(ly) > 37 Then
                dir1(ly) = ((dir1(ly) - 37) * 3) + 56
            End If
            If 38 > dir1(ly) And dir1(ly) > 19 Then
                dir1(ly) = ((dir1(ly) - 19) * 2) + 20
            End If
            ' dir2 holds rows 16 to 23.
            If dir2(ly) > 19 Then
                dir2(ly) -= 19
            Else
                dir2(ly) = 0
            End If
            If dir2(ly) = 236 Then dir2(ly) = 2047
            If 236 > dir2(ly) And dir2(ly) > 217 Then
                dir2(ly) = ((dir2(ly) - 217) * 24) + 1586
            End If
            If 218 > dir2(ly) And dir2(ly) > 199 Then
                dir2(ly) = ((dir2(ly) - 199) * 18) + 1262
            End If
            If 200 > dir2(ly) And dir2(ly) > 181 Then
                dir2(ly) = ((dir2(ly) - 181) * 14) + 1010
            End If
            If 182 > dir2(ly) And dir2(ly) > 163 Then
                dir2(ly) = ((dir2(ly) - 163) * 11) + 812
            End If
            If 164 > dir2(ly) And dir2(ly) > 145 Then
                dir2(ly) = ((dir2(ly) - 145) * 9) + 650
            End If
            If 146 > dir2(ly) And dir2(ly) > 127 Then
                dir2(ly) = ((dir2(ly) - 127) * 8) + 506
            End If
            If 128 > dir2(ly) And dir2(ly) > 109 Then
                dir2(ly) = ((dir2(ly) - 109) * 7) + 380
            End If
            If 110 > dir2(ly) And dir2(ly) > 91 Then
                dir2(ly) = ((dir2(ly) - 91) * 6) + 272
            End If
            If 92 > dir2(ly) And dir2(ly) > 73 Then
                dir2(ly) = ((dir2(ly) - 73) * 5) + 182
            End If
            If 74 > dir2(ly) And dir2(ly) > 55 Then
                dir2(ly) = ((dir2(ly) - 55) * 4) + 110
            End If
            If 56 > dir2(ly) And dir2(ly) > 37 Then
                dir2(ly) = ((dir2(ly) - 37) * 3) + 56
            End If
            If 38 > dir2(ly) And dir2(ly) > 19 Then
                dir2(ly) = ((dir2(ly) - 19) * 2) + 20
            End If
            ' dir3 holds rows 24 to 31.
            If dir3(ly) > 19 Then
                dir3(ly) -= 19
            Else
                dir3(ly) = 0
            End If
            If dir3(ly) = 236 Then dir3(ly) = 2047
            If 236 > dir3(ly) And dir3(ly) > 217 Then
                dir3(ly) = ((dir3(ly) - 217) * 24) + 1586
            End If
            If 218 > dir3(ly) And dir3(ly) > 199 Then
                dir3(ly) = ((dir3(ly) - 199) * 18) + 1262
            End If
            If 200 > dir3(ly) And dir3(ly) > 181 Then
                dir3(ly) = ((dir3(ly) - 181) * 14) + 1010
            End If
            If 182 > dir3(ly) And dir3(ly) > 163 Then
                dir3(ly) = ((dir3(ly) - 163) * 11) + 812
            End If
            If 164 > dir3(ly) And dir3(ly) > 145 Then
                dir3(ly) = ((dir3(ly) - 145) * 9) + 650
            End If
            If 146 > dir3(ly) And dir3(ly) > 127 Then
                dir3(ly) = ((dir3(ly) - 127) * 8) + 506
            End If
            If 128 > dir3(ly) And dir3(ly) > 109 Then
                dir3(ly) = ((dir3(ly) - 109) * 7) + 380
            End If
            If 110 > dir3(ly) And dir3(ly) > 91 Then
                dir3(ly) = ((dir3(ly) - 91) * 6) + 272
            End If
            If 92 > dir3(ly) And dir3(ly) > 73 Then
                dir3(ly) = ((dir3(ly) - 73) * 5) + 182
            End If
            If 74 > dir3(ly) And dir3(ly) > 55 Then
                dir3(ly) = ((dir3(ly) - 55) * 4) + 110
            End If
            If 56 > dir3(ly) And dir3(ly) > 37 Then
                dir3(ly) = ((dir3(ly) - 37) * 3) + 56
            End If
            If 38 > dir3(ly) And dir3(ly) > 19 Then
                dir3(ly) = ((dir3(ly) - 19) * 2) + 20
            End If
            ' dir4 holds rows 32 to 39.
            If dir4(ly) > 19 Then
                dir4(ly) -= 19
            Else
                dir4(ly) = 0
            End If
            If dir4(ly) = 236 Then dir4(ly) = 2047
            If 236 > dir4(ly) And dir4(ly) > 217 Then
                dir4(ly) = ((dir4(ly) - 217) * 24) + 1586
            End If
            If 218 > dir4(ly) And dir4(ly) > 199 Then
                dir4(ly) = ((dir4(ly) - 199) * 18) + 1262
            End If
            If 200 > dir4(ly) And dir4(ly) > 181 Then
                dir4(ly) = ((dir4(ly) - 181) * 14) + 1010
            End If
            If 182 > dir4(ly) And dir4(ly) > 163 Then
                dir4(ly) = ((dir4(ly) - 163) * 11) + 812
            End If
            If 164 > dir4(ly) And dir4(ly) > 145 Then
                dir4(ly) = ((dir4(ly) - 145) * 9) + 650
            End If
            If 146 > dir4(ly) And dir4(ly) > 127 Then
                dir4(ly) = ((dir4(ly) - 127) * 8) + 506
            End If
            If 128 > dir4(ly) And dir4(ly) > 109 Then
                dir4(ly) = ((dir4(ly) - 109) * 7) + 380
            End If
            If 110 > dir4(ly) And dir4(ly) > 91 Then
                dir4(ly) = ((dir4(ly) - 91) * 6) + 272
            End If
            If 92 > dir4(ly) And dir4(ly) > 73 Then
                dir4(ly) = ((dir4(ly) - 73) * 5) + 182
            End If
            If 74 > dir4(ly) And dir4(ly) > 55 Then
                dir4(ly) = ((dir4(ly) - 55) * 4) + 110
            End If
            If 56 > dir4(ly) And dir4(ly) > 37 Then
                dir4(ly) = ((dir4(ly) - 37) * 3) + 56
            End If
            If 38 > dir4(ly) And dir4(ly) > 19 Then
                dir4(ly) = ((dir4(ly) - 19) * 2) + 20
            End If
            ' dir5 holds rows 40 to 47.
            If dir5(ly) > 19 Then
                dir5(ly) -= 19
            Else
                dir5(ly) = 0
            End If
            If dir5(ly) = 236 Then dir5(ly) = 2047
            If 236 > dir5(ly) And dir5(ly) > 217 Then
                dir5(ly) = ((dir5(ly) - 217) * 24) + 1586
            End If
            If 218 > dir5(ly) And dir5(ly) > 199 Then
                dir5(ly) = ((dir5(ly) - 199) * 18) + 1262
            End If
            If 200 > dir5(ly) And dir5(ly) > 181 Then
                dir5(ly) = ((dir5(ly) - 181) * 14) + 1010
            End If
            If 182 > dir5(ly) And dir5(ly) > 163 Then
                dir5(ly) = ((dir5(ly) - 163) * 11) + 812
            End If
            If 164 > dir5(ly) And dir5(ly) > 145 Then
                dir5(ly) = ((dir5(ly) - 145) * 9) + 650
            End If
            If 146 > dir5(ly) And dir5(ly) > 127 Then
                dir5(ly) = ((dir5(ly) - 127) * 8) + 506
            End If
            If 128 > dir5(ly) And dir5(ly) > 109 Then
                dir5(ly) = ((dir5(ly) - 109) * 7) + 380
            End If
            If 110 > dir5(ly) And dir5(ly) > 91 Then
                dir5(ly) = ((dir5(ly) - 91) * 6) + 272
            End If
            If 92 > dir5(ly) And dir5(ly) > 73 Then
                dir5(ly) = ((dir5(ly) - 73) * 5) + 182
            End If
            If 74 > dir5(ly) And dir5(ly) > 55 Then
                dir5(ly) = ((dir5(ly) - 55) * 4) + 110
            End If
            If 56 > dir5(ly) And dir5(ly) > 37 Then
                dir5(ly) = ((dir5(ly) - 37) * 3) + 56
            End If
            If 38 > dir5(ly) And dir5(ly) > 19 Then
                dir5(ly) = ((dir5(ly) - 19) * 2) + 20
            End If
            ' dir6 holds rows 48 to 55.
            If dir6(ly) > 19 Then
                dir6(ly) -= 19
            Else
                dir6(ly) = 0
            End If
            If dir6(ly) = 236 Then dir6(ly) = 2047
            If 236 > dir6(ly) And dir6(ly) > 217 Then
                dir6(ly) = ((dir6(ly) - 217) * 24) + 1586
            End If
            If 218 > dir6(ly) And dir6(ly) > 199 Then
                dir6(ly) = ((dir6(ly) - 199) * 18) + 1262
            End If
            If 200 > dir6(ly) And dir6(ly) > 181 Then
                dir6(ly) = ((dir6(ly) - 181) * 14) + 1010
            End If
            If 182 > dir6(ly) And dir6(ly) > 163 Then
                dir6(ly) = ((dir6(ly) - 163) * 11) + 812
            End If
            If 164 > dir6(ly) And dir6(ly) > 145 Then
                dir6(ly) = ((dir6(ly) - 145) * 9) + 650
            End If
            If 146 > dir6(ly) And dir6(ly) > 127 Then
                dir6(ly) = ((dir6(ly) - 127) * 8) + 506
            End If
            If 128 > dir6(ly) And dir6(ly) > 109 Then
                dir6(ly) = ((dir6(ly) - 109) * 7) + 380
            End If
            If 110 > dir6(ly) And dir6(ly) > 91 Then
                dir6(ly) = ((dir6(ly) - 91) * 6) + 272
            End If
            If 92 > dir6(ly) And dir6(ly) > 73 Then
                dir6(ly) = ((dir6(ly) - 73) * 5) + 182
            End If
            If 74 > dir6(ly) And dir6(ly) > 55 Then
                dir6(ly) = ((dir6(ly) - 55) * 4) + 110
            End If
            If 56 > dir6(ly) And dir6(ly) > 37 Then
                dir6(ly) = ((dir6(ly) - 37) * 3) + 56
            End If
            If 38 > dir6(ly) And dir6(ly) > 19 Then
                dir6(ly) = ((dir6(ly) - 19) * 2) + 20
            End If
            ' dir7 holds rows 56 to 63.
            If dir7(ly) > 19 Then
                dir7(ly) -= 19
            Else
                dir7(ly) = 0
            End If
            If dir7(ly) = 236 Then dir7(ly) = 2047
            If 236 > dir7(ly) And dir7(ly) > 217 Then
                dir7(ly) = ((dir7(ly) - 217) * 24) + 1586
            End If
            If 218 > dir7(ly) And dir7(ly) > 199 Then
                dir7(ly) = ((dir7(ly) - 199) * 18) + 1262
            End If
            If 200 > dir7(ly) And dir7(ly) > 181 Then
                dir7(ly) = ((dir7(ly) - 181) * 14) + 1010
            End If
            If 182 > dir7(ly) And dir7(ly) > 163 Then
                dir7(ly) = ((dir7(ly) - 163) * 11) + 812
            End If
            If 164 > dir7(ly) And dir7(ly) > 145 Then
                dir7(ly) = ((dir7(ly) - 145) * 9) + 650
            End If
            If 146 > dir7(ly) And dir7(ly) > 127 Then
                dir7(ly) = ((dir7(ly) - 127) * 8) + 506
            End If
            If 128 > dir7(ly) And dir7(ly) > 109 Then
                dir7(ly) = ((dir7(ly) - 109) * 7) + 380
            End If
            If 110 > dir7(ly) And dir7(ly) > 91 Then
                dir7(ly) = ((dir7(ly) - 91) * 6) + 272
            End If
            If 92 > dir7(ly) And dir7(ly) > 73 Then
                dir7(ly) = ((dir7(ly) - 73) * 5) + 182
            End If
            If 74 > dir7(ly) And dir7(ly) > 55 Then
                dir7(ly) = ((dir7(ly) - 55) * 4) + 110
            End If
            If 56 > dir7(ly) And dir7(ly) > 37 Then
                dir7(ly) = ((dir7(ly) - 37) * 3) + 56
            End If
            If 38 > dir7(ly) And dir7(ly) > 19 Then
                dir7(ly) = ((dir7(ly) - 19) * 2) + 20
            End If
            ' Moves to the next entry index, for all eight bands at once.
            ly = ly + 1
        End While
        ' comp is a field that is filled with +=, so planes 0 to 11 are cleared on every frame, as
        ' in Timer13_Tick.
        For fx = 0 To 11
            For fy = 0 To 4095
                comp(fy, fx) = 0
            Next
        Next
        Dim mask As Integer
        Dim j As Integer
        ' CheckBox1 selects 11 planes or one, and it must match what header offset 16 recorded
        ' when the file was opened.
        If CheckBox1.Checked = True Then
            fy = 0
            While fy <= 4095
                j = 0
                While j <= 10
                    mask = 0
                    If j = 0 Then mask = 1
                    If j = 1 Then mask = 2
                    If j = 2 Then mask = 4
                    If j = 3 Then mask = 8
                    If j = 4 Then mask = 16
                    If j = 5 Then mask = 32
                    If j = 6 Then mask = 64
                    If j = 7 Then mask = 128
                    If j = 8 Then mask = 256
                    If j = 9 Then mask = 512
                    If j = 10 Then mask = 1024

                    ' Bit k of comp(fy, j) is bit j of band k, and band k covers rows 8 * k to 8 *
                    ' k + 7 in this mode.
                    If (dir(fy) And mask) <> 0 Then comp(fy, j) += &H1
                    If (dir1(fy) And mask) <> 0 Then comp(fy, j) += &H2
                    If (dir2(fy) And mask) <> 0 Then comp(fy, j) += &H4
                    If (dir3(fy) And mask) <> 0 Then comp(fy, j) += &H8
                    If (dir4(fy) And mask) <> 0 Then comp(fy, j) += &H10
                    If (dir5(fy) And mask) <> 0 Then comp(fy, j) += &H20
                    If (dir6(fy) And mask) <> 0 Then comp(fy, j) += &H40
                    If (dir7(fy) And mask) <> 0 Then comp(fy, j) += &H80
                    j = j + 1
                End While
                fy = fy + 1
            End While
            For j = 0 To 10
                ' W * 32 entries are used, 32 per column, and moved to the end of each plane. W =
                ' 128 fills all 4096. A width above 128 would make the target index negative.
                For lx = 0 To mybmp.Size.Width * 2 * 16 - 1
                    comp1(lx + 4096 - mybmp.Size.Width * 2 * 16, j) = comp(lx, j)
                Next
            Next


            ' 11 planes of 4096 bytes each, so 45056 bytes per frame.
            For j = 0 To 10
                For ly = 0 To 4095
                    filr.WriteByte((comp1(ly, j)))
                Next
            Next
        Else
            ' Single-plane path: one on/off bit per band in plane 0.
            fy = 0
            While fy <= 4095
                ' Same threshold as Timer13_Tick: channel values of 54 or more set the bit.
                If dir(fy) > 50 Then
                    comp(fy, 0) += &H1
                End If
                If dir1(fy) > 50 Then
                    comp(fy, 0) += &H2
                End If
                If dir2(fy) > 50 Then
                    comp(fy, 0) += &H4
                End If
                If dir3(fy) > 50 Then
                    comp(fy, 0) += &H8
                End If
                If dir4(fy) > 50 Then
                    comp(fy, 0) += &H10
                End If
                If dir5(fy) > 50 Then
                    comp(fy, 0) += &H20
                End If
                If dir6(fy) > 50 Then
                    comp(fy, 0) += &H40
                End If
                If dir7(fy) > 50 Then
                    comp(fy, 0) += &H80
                End If

                fy = fy + 1
            End While
            ' W * 32 entries are moved to the end of plane 0, with the same offset as in the
            ' 11-plane case.
            For lx = 0 To mybmp.Size.Width * 2 * 16 - 1
                comp1(lx + 4096 - mybmp.Size.Width * 2 * 16, 0) = comp(lx, 0)
            Next

            ' One plane of 4096 bytes per frame in this mode.
            For ly = 0 To 4095
                filr.WriteByte((comp1(ly, 0)))
            Next

        End If

    End Sub
    ''' <summary>
    ''' The handler body is empty, so Timer4's ticks have no effect in this form.
    ''' </summary>
    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick

    End Sub
End Class
