' Handles the option controls of Form17. Many handlers either recompute sab from NumericUpDown4
' and call BuildFrames, or enable Timer4 after a colour, border, animation or number setting
' changes. Colour choices reach ColorDialog4 from Button2's dialog or from a pixel clicked in
' PictureBox2. RadioButton6 and RadioButton10 switch between the animation lists (ComboBox11,
' ComboBox12) and GroupBox6, and each resets MyBackColor. Timer15 fills the border and animation
' lists from the working folder once, and animation imports store the chosen path in
' Settings1.Default.fil before Form50 opens.
Imports System.IO

Partial Public Class Form17
    Inherits System.Windows.Forms.Form

    Private Sub TabPage3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CheckBox9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Sets sab to twenty times NumericUpDown4's value, so a value of 3 gives 60. ra and cr are
        ' assigned before BuildFrames is called, and the other rebuild handlers below repeat these
        ' four steps.
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        BuildFrames()
    End Sub

    Private Sub NumericUpDown7_ValueChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        BuildFrames()
    End Sub

    Private Sub TabPage7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TabPage5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        BuildFrames()
    End Sub

    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        BuildFrames()
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        BuildFrames()
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        BuildFrames()
    End Sub

    Private Sub CheckBox10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click

    End Sub

    Private Sub PictureBox2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseDown
        ' PictureBox2.Image must itself be a Bitmap, or the assignment throws InvalidCastException.
        Dim bm As Bitmap = PictureBox2.Image
        ' GetPixel treats e.X and e.Y as bitmap coordinates, which match the click point only when
        ' the image is drawn unscaled from the top-left corner. A click beyond the bitmap's width
        ' or height throws ArgumentOutOfRangeException, and a picture box with no image fails here
        ' with NullReferenceException.
        Dim pc As Color = bm.GetPixel(e.X, e.Y)
        ' The clicked pixel goes into ColorDialog4.Color, where Button2's dialog also leaves its
        ' choice, so both paths feed the same colour.
        ColorDialog4.Color = pc
        Timer4.Enabled = True
    End Sub

    Private Sub NumericUpDown9_ValueChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        BuildFrames()
    End Sub

    Private Sub ImportWindowsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' A cancelled dialog leaves the setting, Form50 and the status text unchanged.
        If OpenFileDialog3.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' The path is stored in Settings1.Default.fil before Form50 is shown. Form50.Show is
            ' modeless, so this method returns while Form50 is still open.
            Settings1.Default.fil = OpenFileDialog3.FileName
            Form50.Show()
            ToolStripStatusLabel1.Text = "رابزنیدsave ledشویدوFileوارد"
        Else

        End If
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Same steps as ImportWindowsToolStripMenuItem_Click.
        If OpenFileDialog3.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Settings1.Default.fil = OpenFileDialog3.FileName
            Form50.Show()
            ToolStripStatusLabel1.Text = "رابزنیدsave ledشویدوFileوارد"
        Else

        End If
    End Sub

    Private Sub CheckBox8_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub RadioButton8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        BuildFrames()
    End Sub

    Private Sub RadioButton7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        BuildFrames()
    End Sub

    Private Sub CheckBox8_CheckedChanged_2(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sab = NumericUpDown4.Value * 20
        ra = True
        cr = 1
        BuildFrames()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The dialog result is not checked, so Timer4 is enabled even after Cancel, and
        ' ColorDialog4.Color then keeps its earlier value.
        ColorDialog4.ShowDialog()
        Timer4.Enabled = True
    End Sub

    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Show()

    End Sub


    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Show()
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Show()
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Show()
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Show()
    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick

    End Sub


    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        Timer4.Enabled = True
    End Sub


    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        Timer4.Enabled = True
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        Timer4.Enabled = True
    End Sub

    ''' <summary>
    ''' "swf" and "windows" import a new animation through Form40 and Form50; any other entry is
    ''' a folder under animation/ that DrawBackground draws behind the text.
    ''' </summary>
    Private Sub ComboBox11_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox11.SelectedIndexChanged
        ' The import entries are matched by exact text. For those two, Timer4 is enabled after the
        ' import handler returns; for any other entry, enabling Timer4 is the only step.
        If ComboBox11.Text = "swf" Then
            ImportSwfToolStripMenuItem_Click(sender, e)
        ElseIf ComboBox11.Text = "windows" Then
            ImportWindowsToolStripMenuItem_Click(sender, e)
        End If
        Timer4.Enabled = True
    End Sub

    ''' <summary>
    ''' One-shot, enabled by Form17_Load: adds the border patterns saved in border/ to ComboBox5 and
    ''' the animation folders in animation/ to ComboBox11, both relative to the working folder.
    ''' </summary>
    Private Sub Timer15_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer15.Tick
        ' Disabling the timer first makes it fire only once, so the lists are not filled twice.
        Timer15.Enabled = False
        ' Both folders are resolved against the current working directory. The Exists checks skip
        ' a missing folder instead of letting GetFiles or GetDirectories throw
        ' DirectoryNotFoundException.
        If Directory.Exists("border") Then
            For Each f As String In Directory.GetFiles("border", "*.bmp")
                ' Only the name without its extension is listed, so border/frame1.bmp appears as
                ' "frame1".
                ComboBox5.Items.Add(Path.GetFileNameWithoutExtension(f))
            Next
        End If
        If Directory.Exists("animation") Then
            For Each f As String In Directory.GetDirectories("animation")
                ' Path.GetFileName on a directory path returns its last segment, so
                ' animation/waves is listed as "waves".
                ComboBox11.Items.Add(Path.GetFileName(f))
            Next
        End If
    End Sub

    Private Sub RadioButton6_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        ' CheckedChanged also fires when the button is unchecked; this test limits the work to the
        ' button becoming checked.
        If RadioButton6.Checked Then
            GroupBox6.Enabled = False
            ComboBox11.Enabled = True
            ComboBox12.Enabled = True
            ' An unassigned Color holds the structure's default, Color.Empty, so MyBackColor and
            ' ColorDialog2 are reset rather than set to a chosen colour.
            Dim c As Color
            MyBackColor = c
            ColorDialog2.Color = c
            Timer4.Enabled = True
        End If
    End Sub

    Private Sub ComboBox12_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox12.SelectedIndexChanged
        Timer4.Enabled = True
        ' anispeed goes back to 0 whenever the ComboBox12 selection changes.
        anispeed = 0

    End Sub


    Private Sub RadioButton10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton10.CheckedChanged
        If RadioButton10.Checked Then
            ' Mirrors RadioButton6_CheckedChanged_1: GroupBox6 is enabled, the two animation lists
            ' are disabled, and MyBackColor is reset in the same way.
            GroupBox6.Enabled = True
            ComboBox11.Enabled = False
            ComboBox12.Enabled = False
            Dim c As Color
            MyBackColor = c
            ColorDialog2.Color = c
            Timer4.Enabled = True
        End If
    End Sub

    Private Sub Button6_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Button6.Click is attached here through Handles, and this handler closes the form, while
        ' Button6_Click above only calls Me.Show.
        Me.Close()
    End Sub

    Private Sub GroupBox12_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox12.Enter

    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub GroupBox2_MouseMove1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GroupBox2.MouseMove

    End Sub

    Private Sub GroupBox12_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GroupBox12.MouseMove

    End Sub

    Private Sub GroupBox11_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox11.Enter

    End Sub

    Private Sub GroupBox11_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GroupBox11.MouseMove

    End Sub

    Private Sub Timer7_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer7.Tick
        ' Each tick clears edit and stops the timer, so edit returns to False one interval after
        ' Timer7 is enabled.
        edit = False
        Timer7.Enabled = False

    End Sub

    Private Sub NumericUpDown1_ValueChanged_2(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged


        ' As with the combo boxes above, a value change here only enables Timer4.
        Timer4.Enabled = True
    End Sub

End Class
