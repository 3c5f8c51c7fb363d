''' <summary>
''' Checks Form22's preview of a .led file: a 1024-byte header giving height and width, then
''' 90112-byte blocks shown one after another at that size. Files are written to the temp folder and
''' picked through Ui.AnswerFileDialog. What PictureBox1 shows is read back from the screen as blue,
''' green, red bytes.
''' </summary>
Public Class Form22Tests
    Private Shared Function Block(ByVal seed As Integer) As Byte()
        ' Byte n is (7n + seed) Mod 256, so blocks 1 and 2 differ at every byte.
        Return Enumerable.Range(0, 90112).Select(Function(n) CByte((n * 7 + seed) Mod 256)).ToArray()
    End Function

    ''' <summary>What the screen shows over the control, as blue, green, red bytes a pixel.</summary>
    Private Shared Function Shown(ByVal control As Control) As Byte()
        Dim picture As New Bitmap(control.Width, control.Height)
        Using screen = Graphics.FromImage(picture)
            screen.CopyFromScreen(control.PointToScreen(Point.Empty), Point.Empty, control.Size)
        End Using
        Dim bytes As New List(Of Byte)
        For y = 0 To picture.Height - 1
            For x = 0 To picture.Width - 1
                Dim c = picture.GetPixel(x, y)
                bytes.AddRange({c.B, c.G, c.R})
            Next
        Next
        Return bytes.ToArray()
    End Function

    ''' <summary>Opens a file of blocks 1 and 2 whose header gives width by height; the saved size is 128 by 32.</summary>
    Private Shared Function Open(ByVal width As Integer, ByVal height As Integer) As Form22
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "form22-" & Guid.NewGuid().ToString() & ".led")
        Dim header(1023) As Byte
        ' Height goes in byte 4, and the width's low byte in 8 and high byte in 9: 512 is stored
        ' as 0 and 2.
        header(4) = height
        header(8) = width Mod 256
        header(9) = width \ 256
        IO.File.WriteAllBytes(path, header.Concat(Block(1)).Concat(Block(2)).ToArray())
        Dim preview = DirectCast(Program.Start({"Form22", "aniw=128", "anih=32"}), Form22)
        preview.Show()
        Ui.AnswerFileDialog(path)
        preview.Button1.PerformClick()
        IO.File.Delete(path)
        Return preview
    End Function

    <Fact>
    Public Sub OpenedFileShowsItsBlocksOneAfterAnotherAtTheHeaderSize()
        ' 30 pixels give 90-byte rows, which the bitmap pads to 92.
        Using preview = Open(30, 16)
            For Each seed In {1, 2}
                ' 30 by 16 pixels at 3 bytes each are the block's first 1440 bytes.
                Dim expected = Block(seed).Take(30 * 16 * 3).ToArray()
                Assert.True(Ui.Pump(Function() Shown(preview.PictureBox1).SequenceEqual(expected)))
            Next
            Assert.Equal(New Rectangle(373, 20, 30, 16), preview.PictureBox1.Bounds)
            Assert.True(Ui.Pump(Function() Not preview.Timer2.Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub RowsPastABlockStayBlack()
        Using preview = Open(512, 64)
            ' 90112 bytes fill 58 rows of 1536 bytes, 89088 in all. The partly filled row 58 and
            ' rows 59 to 63, 6 rows together, must be black.
            Dim expected = Block(2).Take(58 * 512 * 3).Concat(New Byte(6 * 512 * 3 - 1) {}).ToArray()
            Assert.True(Ui.Pump(Function() Shown(preview.PictureBox1).SequenceEqual(expected)))
        End Using
    End Sub

    <Fact>
    Public Sub CancelledDialogChangesNothing()
        ' With the dialog cancelled, no timer may start and no image may be set.
        Settings1.Default.aniw = 64
        Settings1.Default.anih = 16
        Using preview As New Form22()
            preview.Show()
            Ui.AnswerFileDialog(Nothing)
            preview.Button1.PerformClick()
            Ui.Wait(500)
            Assert.False(preview.Timer2.Enabled)
            Assert.Null(preview.PictureBox1.Image)
        End Using
    End Sub
End Class
