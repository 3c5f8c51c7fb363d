Partial Class Form17
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.GroupBox18 = New System.Windows.Forms.GroupBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.Button15 = New System.Windows.Forms.Button
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.NumericUpDown8 = New System.Windows.Forms.NumericUpDown
        Me.Label12 = New System.Windows.Forms.Label
        Me.NumericUpDown26 = New System.Windows.Forms.NumericUpDown
        Me.Label16 = New System.Windows.Forms.Label
        Me.NumericUpDown4 = New System.Windows.Forms.NumericUpDown
        Me.Label11 = New System.Windows.Forms.Label
        Me.NumericUpDown13 = New System.Windows.Forms.NumericUpDown
        Me.Label7 = New System.Windows.Forms.Label
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.CheckBox7 = New System.Windows.Forms.CheckBox
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.Button5 = New System.Windows.Forms.Button
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.PictureBox7 = New System.Windows.Forms.PictureBox
        Me.Button7 = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.ComboBox6 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ComboBox7 = New System.Windows.Forms.ComboBox
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.RadioButton10 = New System.Windows.Forms.RadioButton
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.ComboBox11 = New System.Windows.Forms.ComboBox
        Me.ComboBox12 = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer6 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer7 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer8 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer10 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer11 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer15 = New System.Windows.Forms.Timer(Me.components)
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.ColorDialog2 = New System.Windows.Forms.ColorDialog
        Me.ColorDialog3 = New System.Windows.Forms.ColorDialog
        Me.ColorDialog4 = New System.Windows.Forms.ColorDialog
        Me.ColorDialog9 = New System.Windows.Forms.ColorDialog
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.FontDialog2 = New System.Windows.Forms.FontDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.OpenFileDialog3 = New System.Windows.Forms.OpenFileDialog
        Me.GroupBox18.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox18: the preview; Form17_Load sizes PictureBox1 and centres it on (518, 141).
        '
        Me.GroupBox18.Controls.Add(Me.PictureBox1)
        Me.GroupBox18.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox18.Size = New System.Drawing.Size(1036, 230)
        Me.PictureBox1.BackColor = System.Drawing.Color.Black
        Me.PictureBox1.Location = New System.Drawing.Point(390, 109)
        Me.PictureBox1.Size = New System.Drawing.Size(256, 64)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'GroupBox10: text and effect
        '
        Me.GroupBox10.Controls.Add(Me.TextBox8)
        Me.GroupBox10.Controls.Add(Me.Button15)
        Me.GroupBox10.Controls.Add(Me.CheckBox3)
        Me.GroupBox10.Controls.Add(Me.ComboBox1)
        Me.GroupBox10.Controls.Add(Me.ComboBox2)
        Me.GroupBox10.Controls.Add(Me.Label14)
        Me.GroupBox10.Controls.Add(Me.NumericUpDown8)
        Me.GroupBox10.Controls.Add(Me.Label12)
        Me.GroupBox10.Controls.Add(Me.NumericUpDown26)
        Me.GroupBox10.Controls.Add(Me.Label16)
        Me.GroupBox10.Controls.Add(Me.NumericUpDown4)
        Me.GroupBox10.Controls.Add(Me.Label11)
        Me.GroupBox10.Controls.Add(Me.NumericUpDown13)
        Me.GroupBox10.Controls.Add(Me.Label7)
        Me.GroupBox10.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox10.Controls.Add(Me.Label2)
        Me.GroupBox10.Controls.Add(Me.CheckBox7)
        Me.GroupBox10.Controls.Add(Me.CheckBox6)
        Me.GroupBox10.Controls.Add(Me.CheckBox2)
        Me.GroupBox10.Controls.Add(Me.CheckBox5)
        Me.GroupBox10.Location = New System.Drawing.Point(6, 235)
        Me.GroupBox10.Size = New System.Drawing.Size(340, 245)
        Me.GroupBox10.Text = "متن و افکت"
        Me.TextBox8.Location = New System.Drawing.Point(10, 20)
        Me.TextBox8.Size = New System.Drawing.Size(320, 21)
        Me.Button15.Location = New System.Drawing.Point(10, 47)
        Me.Button15.Size = New System.Drawing.Size(75, 23)
        Me.Button15.Text = "فونت"
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(100, 50)
        Me.CheckBox3.Text = "اعداد فارسی"
        ' The entries are the texts that BuildFrames and Timer11 compare, the last one with its space.
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Items.AddRange(New Object() {"ثابت", "چپ به راست", "راست به چپ", "بالا به پایین", "پایین به بالا", "چپ به وسط", "راست به وسط", "بالا به وسط", "پایین به وسط", "وسط به راست", "وسط به چپ", "وسط به پایین", "وسط به بالا", "چشمک زمینه", "چشمک متن", "چرخشی", "لولایی افقی", "لولایی عمودی", "بزرگ شدن", "کوچک شدن", "بزرگ کوچک", "نویزی", "حروف چین از چپ بالا", "حروف چین از چپ پایین", "حروف چین از راست بالا", "حروف چین از راست پایین", "چپ چین", "راست چین", "راست چین از رو", "چپ چین از رو", "شانه ای عمودی", "شانه ای افقی", "ورود چرخشی", "خروج چرخشی", "افتادن", "ورود ازپایین", "ورود از بالا", "خروج از پایین", "خروج از بالا", "ورود از راست", "ورود از چپ", "خروج از راست", "خروج از چپ", "ورود از وسط عمودی", "خروج از وسط عمودی", "ورود از وسط افقی", "خروج از وسط افقی", "ورود از چپ و راست "})
        Me.ComboBox1.Location = New System.Drawing.Point(10, 76)
        Me.ComboBox1.Size = New System.Drawing.Size(200, 21)
        Me.ComboBox1.SelectedIndex = 0
        ' Form17_Load sets the speed from the sign width, 0 included, so the box takes typed text.
        Me.ComboBox2.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.ComboBox2.Location = New System.Drawing.Point(220, 76)
        Me.ComboBox2.Size = New System.Drawing.Size(50, 21)
        Me.ComboBox2.Text = "1"
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(275, 79)
        Me.Label14.Text = "سرعت"
        Me.NumericUpDown8.Location = New System.Drawing.Point(10, 105)
        Me.NumericUpDown8.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumericUpDown8.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown8.Size = New System.Drawing.Size(55, 21)
        Me.NumericUpDown8.Value = New Decimal(New Integer() {10, 0, 0, 0})
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(70, 107)
        Me.Label12.Text = "اندازه افقی"
        Me.NumericUpDown26.Location = New System.Drawing.Point(170, 105)
        Me.NumericUpDown26.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumericUpDown26.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown26.Size = New System.Drawing.Size(55, 21)
        Me.NumericUpDown26.Value = New Decimal(New Integer() {10, 0, 0, 0})
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(230, 107)
        Me.Label16.Text = "اندازه عمودی"
        Me.NumericUpDown4.Location = New System.Drawing.Point(10, 132)
        Me.NumericUpDown4.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.NumericUpDown4.Size = New System.Drawing.Size(55, 21)
        Me.NumericUpDown4.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(70, 134)
        Me.Label11.Text = "مکث"
        ' The rotation steps one past 0..359 at both ends, and BuildFrames turns it up to 359 + speed.
        Me.NumericUpDown13.Location = New System.Drawing.Point(170, 132)
        Me.NumericUpDown13.Maximum = New Decimal(New Integer() {370, 0, 0, 0})
        Me.NumericUpDown13.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.NumericUpDown13.Size = New System.Drawing.Size(55, 21)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(230, 134)
        Me.Label7.Text = "چرخش"
        Me.NumericUpDown1.Location = New System.Drawing.Point(10, 159)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown1.Size = New System.Drawing.Size(55, 21)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(70, 161)
        Me.Label2.Text = "حاشیه"
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Location = New System.Drawing.Point(10, 188)
        Me.CheckBox7.Text = "موجی عمودی"
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(170, 188)
        Me.CheckBox6.Text = "موجی افقی"
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(10, 213)
        Me.CheckBox2.Text = "لیزری"
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(170, 213)
        Me.CheckBox5.Text = "هاشور"
        '
        'GroupBox2: the colour strips, each 192 x 24 and shown unscaled inside a one-pixel border
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox5)
        Me.GroupBox2.Controls.Add(Me.GroupBox6)
        Me.GroupBox2.Controls.Add(Me.GroupBox7)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.CheckBox1)
        Me.GroupBox2.Location = New System.Drawing.Point(352, 235)
        Me.GroupBox2.Size = New System.Drawing.Size(255, 245)
        Me.GroupBox2.Text = "رنگ"
        Me.GroupBox5.Controls.Add(Me.PictureBox5)
        Me.GroupBox5.Controls.Add(Me.Button4)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 16)
        Me.GroupBox5.Size = New System.Drawing.Size(243, 48)
        Me.GroupBox5.Text = "رنگ متن"
        Me.PictureBox5.Location = New System.Drawing.Point(7, 16)
        Me.PictureBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox5.Size = New System.Drawing.Size(194, 26)
        Me.Button4.Location = New System.Drawing.Point(206, 17)
        Me.Button4.Size = New System.Drawing.Size(30, 26)
        Me.Button4.Text = "..."
        Me.GroupBox6.Controls.Add(Me.PictureBox6)
        Me.GroupBox6.Controls.Add(Me.Button5)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 66)
        Me.GroupBox6.Size = New System.Drawing.Size(243, 48)
        Me.GroupBox6.Text = "رنگ زمینه"
        Me.PictureBox6.Location = New System.Drawing.Point(7, 16)
        Me.PictureBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox6.Size = New System.Drawing.Size(194, 26)
        Me.Button5.Location = New System.Drawing.Point(206, 17)
        Me.Button5.Size = New System.Drawing.Size(30, 26)
        Me.Button5.Text = "..."
        Me.GroupBox7.Controls.Add(Me.PictureBox7)
        Me.GroupBox7.Controls.Add(Me.Button7)
        Me.GroupBox7.Location = New System.Drawing.Point(6, 116)
        Me.GroupBox7.Size = New System.Drawing.Size(243, 48)
        Me.GroupBox7.Text = "رنگ چهار چوب"
        Me.PictureBox7.Location = New System.Drawing.Point(7, 16)
        Me.PictureBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox7.Size = New System.Drawing.Size(194, 26)
        Me.Button7.Location = New System.Drawing.Point(206, 17)
        Me.Button7.Size = New System.Drawing.Size(30, 26)
        Me.Button7.Text = "..."
        Me.GroupBox3.Controls.Add(Me.PictureBox2)
        Me.GroupBox3.Controls.Add(Me.Button2)
        Me.GroupBox3.Enabled = False
        Me.GroupBox3.Location = New System.Drawing.Point(6, 166)
        Me.GroupBox3.Size = New System.Drawing.Size(243, 48)
        Me.GroupBox3.Text = "رنگ دوم افکت"
        Me.PictureBox2.Location = New System.Drawing.Point(7, 16)
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Size = New System.Drawing.Size(194, 26)
        Me.Button2.Location = New System.Drawing.Point(206, 17)
        Me.Button2.Size = New System.Drawing.Size(30, 26)
        Me.Button2.Text = "..."
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(13, 220)
        Me.CheckBox1.Text = "srgb"
        '
        'GroupBox11: the border; Timer15 adds the patterns in border/
        '
        Me.GroupBox11.Controls.Add(Me.ComboBox5)
        Me.GroupBox11.Controls.Add(Me.ComboBox6)
        Me.GroupBox11.Controls.Add(Me.Label1)
        Me.GroupBox11.Controls.Add(Me.ComboBox7)
        Me.GroupBox11.Location = New System.Drawing.Point(613, 235)
        Me.GroupBox11.Size = New System.Drawing.Size(200, 110)
        Me.GroupBox11.Text = "چهار چوب"
        Me.ComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox5.Items.AddRange(New Object() {"بدونه چهارچوب", "ثابت", "دستی"})
        Me.ComboBox5.Location = New System.Drawing.Point(8, 20)
        Me.ComboBox5.Size = New System.Drawing.Size(184, 21)
        Me.ComboBox5.SelectedIndex = 0
        Me.ComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox6.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.ComboBox6.Location = New System.Drawing.Point(8, 48)
        Me.ComboBox6.Size = New System.Drawing.Size(60, 21)
        Me.ComboBox6.SelectedIndex = 0
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(75, 51)
        Me.Label1.Text = "سرعت"
        Me.ComboBox7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox7.Items.AddRange(New Object() {"چپ گرد", "راست گرد"})
        Me.ComboBox7.Location = New System.Drawing.Point(8, 76)
        Me.ComboBox7.Size = New System.Drawing.Size(184, 21)
        Me.ComboBox7.SelectedIndex = 0
        '
        'GroupBox12: the background; Timer15 adds the folders in animation/
        '
        Me.GroupBox12.Controls.Add(Me.RadioButton10)
        Me.GroupBox12.Controls.Add(Me.RadioButton6)
        Me.GroupBox12.Controls.Add(Me.ComboBox11)
        Me.GroupBox12.Controls.Add(Me.ComboBox12)
        Me.GroupBox12.Controls.Add(Me.Label6)
        Me.GroupBox12.Location = New System.Drawing.Point(613, 350)
        Me.GroupBox12.Size = New System.Drawing.Size(200, 130)
        Me.GroupBox12.Text = "زمینه"
        Me.RadioButton10.Checked = True
        Me.RadioButton10.Location = New System.Drawing.Point(8, 18)
        Me.RadioButton10.Size = New System.Drawing.Size(85, 22)
        Me.RadioButton10.Text = "رنگ"
        Me.RadioButton6.Location = New System.Drawing.Point(100, 18)
        Me.RadioButton6.Size = New System.Drawing.Size(92, 22)
        Me.RadioButton6.Text = "انیمیشن"
        Me.ComboBox11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox11.Enabled = False
        Me.ComboBox11.Items.AddRange(New Object() {"بدونه انیمیشن", "swf", "windows"})
        Me.ComboBox11.Location = New System.Drawing.Point(8, 46)
        Me.ComboBox11.Size = New System.Drawing.Size(184, 21)
        Me.ComboBox11.SelectedIndex = 0
        Me.ComboBox12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox12.Enabled = False
        Me.ComboBox12.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.ComboBox12.Location = New System.Drawing.Point(8, 74)
        Me.ComboBox12.Size = New System.Drawing.Size(60, 21)
        Me.ComboBox12.SelectedIndex = 0
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(75, 77)
        Me.Label6.Text = "سرعت"
        '
        'Button3, Button6
        '
        Me.Button3.Location = New System.Drawing.Point(830, 445)
        Me.Button3.Size = New System.Drawing.Size(90, 30)
        Me.Button3.Text = "تائید"
        Me.Button6.Location = New System.Drawing.Point(930, 445)
        Me.Button6.Size = New System.Drawing.Size(90, 30)
        Me.Button6.Text = "بستن"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        '
        'Timer1 plays the frames every 20 ms; Timer11 starts the effect 100 ms after a change;
        'Timer7 ends edit mode once the window is open.
        '
        Me.Timer1.Interval = 20
        Me.Timer11.Interval = 100
        Me.Timer7.Enabled = True
        '
        'Form17
        '
        Me.ClientSize = New System.Drawing.Size(1036, 510)
        Me.Controls.Add(Me.GroupBox18)
        Me.Controls.Add(Me.GroupBox10)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox11)
        Me.Controls.Add(Me.GroupBox12)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Text = "Form17"
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Timer10 As System.Windows.Forms.Timer
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Timer9 As System.Windows.Forms.Timer
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ColorDialog3 As System.Windows.Forms.ColorDialog
    Friend WithEvents Timer11 As System.Windows.Forms.Timer
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox11 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox12 As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Timer8 As System.Windows.Forms.Timer
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer6 As System.Windows.Forms.Timer
    Friend WithEvents ColorDialog9 As System.Windows.Forms.ColorDialog
    Friend WithEvents FontDialog2 As System.Windows.Forms.FontDialog
    Friend WithEvents Timer7 As System.Windows.Forms.Timer
    Friend WithEvents ColorDialog2 As System.Windows.Forms.ColorDialog
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents Timer25 As System.Windows.Forms.Timer
    Friend WithEvents Timer24 As System.Windows.Forms.Timer
    Friend WithEvents Timer23 As System.Windows.Forms.Timer
    Friend WithEvents Timer20 As System.Windows.Forms.Timer
    Friend WithEvents Timer22 As System.Windows.Forms.Timer
    Friend WithEvents Timer21 As System.Windows.Forms.Timer
    Friend WithEvents Timer19 As System.Windows.Forms.Timer
    Friend WithEvents Timer18 As System.Windows.Forms.Timer
    Friend WithEvents Timer12 As System.Windows.Forms.Timer
    Friend WithEvents Timer14 As System.Windows.Forms.Timer
    Friend WithEvents Timer13 As System.Windows.Forms.Timer
    Friend WithEvents Timer16 As System.Windows.Forms.Timer
    Friend WithEvents Timer17 As System.Windows.Forms.Timer
    Friend WithEvents Timer15 As System.Windows.Forms.Timer
    Friend WithEvents ColorDialog4 As System.Windows.Forms.ColorDialog
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents OpenFileDialog3 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown26 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown13 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
