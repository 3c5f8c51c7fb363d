' Declares a Windows Forms form class whose Dispose override releases its component container
' before handing off to the base form. It also imports the GDI BitBlt function, declares the
' form's timers, dialogs, labels, buttons, check boxes, menu items and other controls as
' WithEvents fields, and declares many private fields of numeric, Boolean, Color, String and
' file-stream types. All these fields start at their type defaults (zero, False, Nothing or an
' empty Color) until code assigns them.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form17
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form's cleanup still runs even if disposing the
        ' container throws.
        Try
            ' When disposing is False, Dispose was reached from finalization, so other managed
            ' objects must not be touched. The container can also be Nothing when no component
            ' needed one, so both checks are required.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base class frees the window handle and child controls, so it has to run last and
            ' unconditionally.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Copies a rectangle of pixels from the source device context to the destination one, using
    ''' the raster operation passed in dwRop. Both handles must be valid device contexts for the
    ''' whole call, and a False result means the copy failed.
    ''' </summary>
    Private Declare Function BitBlt Lib "GDI32.DLL" (ByVal hdcDest As IntPtr, _
     ByVal nXDest As Integer, ByVal nYDest As Integer, ByVal nWidth As Integer, _
     ByVal nHeight As Integer, ByVal hdcSrc As IntPtr, ByVal nXSrc As Integer, _
     ByVal nYSrc As Integer, ByVal dwRop As Integer) As Boolean

    ''' <summary>
    ''' WithEvents lets methods of this class attach to each control's events with Handles clauses,
    ''' and the binding moves along whenever the field is reassigned.
    ''' </summary>
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents ColorDialog6 As System.Windows.Forms.ColorDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents Timer5 As System.Windows.Forms.Timer
    Friend WithEvents ColorDialog8 As System.Windows.Forms.ColorDialog
    Friend WithEvents Timer4 As System.Windows.Forms.Timer
    Friend WithEvents ColorDialog7 As System.Windows.Forms.ColorDialog
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown8 As System.Windows.Forms.NumericUpDown
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents ز As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents ذ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ad As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog4 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox

    ''' <summary>
    ''' A class-level Dim with no access modifier is Private to this form.
    ''' </summary>
    Dim textcolor As Color
    Dim MyBackColor As Color
    Dim i As Single
    Dim s As Single
    ''' <summary>
    ''' Byte fields hold 0 to 255. Visual Basic checks integer overflow by default, so assigning 256
    ''' throws OverflowException instead of wrapping to 0.
    ''' </summary>
    Dim frem As Byte
    Dim righMh As Single
    Dim righM As Single
    Dim upMh As Single
    Dim upM As Single
    Dim rotary As Single
    ''' <summary>
    ''' r, g and b are Bytes, so each stays within 0 to 255, the same range Color.FromArgb accepts
    ''' for a channel.
    ''' </summary>
    Dim r As Byte
    Dim g As Byte
    Dim b As Byte
    Dim st As Byte
    ''' <summary>
    ''' Short holds -32768 to 32767, and overflow past either end throws, as with the Byte fields.
    ''' </summary>
    Dim COWE As Short
    Dim track As Integer
    Dim upR As Single
    Dim RIGA As Single
    Dim bi As Boolean
    Dim sav As Boolean
    Dim textbox3 As String
    Dim fuz As Boolean
    Dim textcolor1 As Color
    Dim textcolor1r As Byte
    Dim textcolor1g As Byte
    Dim textcolor1b As Byte
    Dim textcolor2 As Color
    Dim textcolor2r As Byte
    Dim textcolor2g As Byte
    Dim textcolor2b As Byte
    Dim Down8 As Short
    Dim Down9 As Short
    Dim patternStep As Short
    Dim Down11 As Short
    Dim mo As Boolean
    Dim mot As Short
    Dim mahr As Byte
    Dim mahg As Byte
    Dim mahb As Byte
    Dim NUME9 As Boolean
    Dim NUME12 As Boolean
    Dim NUME13 As Boolean
    Dim NUME22 As Boolean
    Dim NUME8 As Boolean
    Dim redo As Short
    Dim sab As Short
    Dim lola As Boolean
    Dim boz As Boolean
    Dim frigh As Boolean
    Dim fup As Boolean
    Dim fsy As Boolean
    Dim fsx As Boolean
    Dim moja As Short
    Dim bmoja As Boolean
    Dim mojo As Short
    Dim bmojo As Boolean
    Dim che As Byte
    Dim bche As Boolean
    Dim fx As Short
    Dim fy As Short
    Dim lx As Short
    Dim lmo As Short
    Dim ly As Short
    Dim cc As Short
    Dim endr As Short
    Dim cr As Short
    ''' <summary>
    ''' Jagged array of Color that is Nothing until it is allocated. Each inner row is allocated on
    ''' its own and can differ in length, so car(i)(j) throws NullReferenceException if row i was
    ''' never created.
    ''' </summary>
    Dim car()() As Color

    Dim ct9 As Short
    Dim trv As Short
    Dim trvm As Short
    Dim N11 As Short
    Dim n10 As Short
    Dim wx As Short
    Dim wy As Short
    Dim wx1 As Short
    Dim wy1 As Short
    Dim w1 As Short
    Dim w2 As Short
    Dim w3 As Short
    Dim w4 As Short
    Dim efc As Boolean
    Dim efct As Boolean

    Dim rahnema As Byte
    Dim enef As Boolean

    Dim timb As Boolean
    Dim ntim As Byte
    Dim nhaf As Byte
    Dim ntar As Byte
    Dim nof As Short
    Dim ez As Boolean
    Dim aders As Integer
    Dim adrr As String

    Dim frm_spedw As Integer
    Dim frm_spedh As Integer
    Dim h As Integer

    Dim brm_spedw As Integer
    Dim brm_spedh As Integer
    Dim bh As Integer

    Dim anico As Byte
    Dim anispeed As Byte

    Dim openbmp As Boolean
    Dim ef1 As Short
    Dim sellist As Short
    Dim d As Byte

    Dim inredt As Byte
    Dim inred As Byte
    Dim da60 As Short
    Dim ta As Integer

    Dim clos As Boolean

    Dim work As String

    Dim edit As Boolean

    Dim edit_sav As Boolean

    Dim fold As Byte

    Dim rad As Boolean
    Dim clip As Boolean

    Dim hr As Integer
    Dim hl As Integer
    Dim hu As Integer
    Dim hd As Integer

    ''' <summary>
    ''' The stream is held across calls as a field, so any file it opens stays open until the stream
    ''' is closed or disposed explicitly.
    ''' </summary>
    Dim fil As System.IO.FileStream

    Dim TIMCHEK As Short

    Dim xm As Short
    Dim ym As Short
    Dim dragging As Boolean
    Dim uop As Boolean
    Dim LIST As Short
    Dim STLIST As Short

    Dim cot As Byte
    Dim afin As Short
    Dim aafolder As Short

End Class
