Public Class Form22Tests
    Private Shared Function Block(ByVal seed As Integer) As Byte()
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

    <Fact>
    Public Sub OpenedFileShowsItsBlocksOneAfterAnother()
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "form22-" & Guid.NewGuid().ToString() & ".led")
        Dim header(1023) As Byte
        header(4) = 16
        header(8) = 64
        IO.File.WriteAllBytes(path, header.Concat(Block(1)).Concat(Block(2)).ToArray())
        Using preview = DirectCast(Program.Start({"Form22", "aniw=64", "anih=16"}), Form22)
            preview.Show()
            Ui.AnswerFileDialog(path)
            preview.Button1.PerformClick()
            For Each seed In {1, 2}
                Dim expected = Block(seed).Take(64 * 16 * 3).ToArray()
                Assert.True(Ui.Pump(Function() Shown(preview.PictureBox1).SequenceEqual(expected)))
            Next
        End Using
        IO.File.Delete(path)
    End Sub

    <Fact>
    Public Sub CancelledDialogChangesNothing()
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
