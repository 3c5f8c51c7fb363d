''' <summary>
''' Checks that Form11 saves painted cells as the next numbered border bitmap, working in a fresh
''' temporary folder made the current directory. Mouse input reaches the controls by invoking
''' Control's protected handlers through reflection. Each paint first picks a colour on the
''' PictureBox7 strip, then moves over, presses and releases one 16-pixel grid cell.
''' </summary>
Public Class Form11Tests
    ''' <summary>
    ''' Finds the non-public instance handler named by handler, such as OnMouseDown, and calls it
    ''' with one left click at (x, y), so the control reacts without a real pointer.
    ''' </summary>
    Private Shared Sub Mouse(ByVal target As Control, ByVal handler As String, ByVal x As Integer, ByVal y As Integer)
        GetType(Control).GetMethod(handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
            Invoke(target, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    ''' <summary>
    ''' Targets the centre of cell (cellX, cellY) on a 16-pixel grid: cell (5, 2) is hit at (88,
    ''' 40).
    ''' </summary>
    Private Shared Sub Paint(ByVal editor As Form11, ByVal stripX As Integer, ByVal cellX As Integer, ByVal cellY As Integer)
        Mouse(editor.PictureBox7, "OnMouseDown", stripX, 5)
        Mouse(editor.PictureBox1, "OnMouseMove", cellX * 16 + 8, cellY * 16 + 8)
        Mouse(editor.PictureBox1, "OnMouseDown", cellX * 16 + 8, cellY * 16 + 8)
        Mouse(editor.PictureBox1, "OnMouseUp", cellX * 16 + 8, cellY * 16 + 8)
    End Sub

    <Fact>
    Public Sub SavesThePaintedCellsAsTheNextNumberedBorder()
        Dim work = IO.Path.Combine(IO.Path.GetTempPath(), "form11-" & Guid.NewGuid().ToString())
        IO.Directory.CreateDirectory(work)
        Dim before = Environment.CurrentDirectory
        Environment.CurrentDirectory = work
        Try
            Using editor = DirectCast(Program.Start({"Form11", "colort=2", "ch=False", "borx=4", "bory=2"}), Form11)
                editor.Show()
                Assert.True(Ui.Pump(Function() editor.PictureBox7.Image IsNot Nothing))
                ' The strip image must fill the client area exactly, so a strip x picks the same
                ' pixel of the image.
                Assert.Equal(editor.PictureBox7.Image.Size, editor.PictureBox7.ClientSize)
                editor.NumericUpDown1.Value = 6
                editor.NumericUpDown2.Value = 3
                ' Six columns by three rows of 16-pixel cells make the 96 by 48 grid; the wait
                ' also lets Timer2 stop.
                Assert.True(Ui.Pump(Function() editor.PictureBox1.Width = 96 AndAlso editor.PictureBox1.Height = 48 AndAlso Not editor.Timer2.Enabled))
                Paint(editor, 30, 1, 0)
                Paint(editor, 60, 5, 2)
                ' Two saves write border/1.bmp and then border/2.bmp, and the status label names
                ' the last one.
                editor.Button1.PerformClick()
                editor.Button1.PerformClick()
                Assert.Equal("border/2.bmp", editor.ToolStripStatusLabel1.Text)
                ' A new size restarts the picked colour, and its swatch, from color1.
                editor.NumericUpDown1.Value = 5
                Assert.True(Ui.Pump(Function() editor.PictureBox1.Width = 80 AndAlso Not editor.Timer2.Enabled))
                Assert.Equal(Color.Red.ToArgb(), editor.PictureBox2.BackColor.ToArgb())
            End Using
            Using saved As New Bitmap(IO.Path.Combine(work, "border", "1.bmp"))
                ' The saved border holds one pixel per cell, so cell (5, 2) is pixel (5, 2) and
                ' unpainted cells stay black.
                Assert.Equal(New Size(6, 3), saved.Size)
                Assert.Equal(Color.Red.ToArgb(), saved.GetPixel(1, 0).ToArgb())
                Assert.Equal(Color.Lime.ToArgb(), saved.GetPixel(5, 2).ToArgb())
                Assert.Equal(Color.Black.ToArgb(), saved.GetPixel(0, 0).ToArgb())
            End Using
            Assert.True(IO.File.Exists(IO.Path.Combine(work, "border", "2.bmp")))
        Finally
            Environment.CurrentDirectory = before
        End Try
    End Sub
End Class
