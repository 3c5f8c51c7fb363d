' Holds Form17's shared bitmap buffers, drawing offsets and border settings, along with two
' working helpers. copyFrame copies a rectangle of a PictureBox's on-screen pixels into a new
' bitmap through GDI device contexts. LoadBorderPattern replaces borderPattern with a file named
' by the ComboBox5 selection and updates fbw and fbh to its size.
Imports System.Drawing
Imports System.Drawing.Drawing2D

Partial Public Class Form17
    Inherits System.Windows.Forms.Form

    Public map As New Bitmap(128, 32, Imaging.PixelFormat.Format24bppRgb)
    Public buf As New Bitmap(64, 24, Imaging.PixelFormat.Format24bppRgb)
    Public test As New Bitmap(128, 32, Imaging.PixelFormat.Format24bppRgb)

    Public righ As Single = 14 'ست کردن رنگ  روشن 
    Public rotx As Single = 13
    Public roty As Single = 5
    Public up As Single = 3
    Public sizes As Single = 18
    Public sizx As Single = 18
    Public sizy As Single = 18
    Public paya As Integer = 300

    ''' <summary>
    ''' VB array bounds are inclusive, so we, STWE, STOWE and rr each hold 10001 entries, indices 0
    ''' to 10000.
    ''' </summary>
    Public we(10000) As Bitmap
    Public STWE(10000) As Short
    Public STOWE(10000) As Short
    Public mybmp2 As New Bitmap(128, 32, Imaging.PixelFormat.Format24bppRgb)
    Public mybmp As New Bitmap(128, 32, Imaging.PixelFormat.Format24bppRgb)
    Public myb As New Bitmap(128, 32, Imaging.PixelFormat.Format24bppRgb)
    Public mybmp4 As New Bitmap(128, 32, Imaging.PixelFormat.Format24bppRgb)

    Public mybak As New Bitmap(128, 32, Imaging.PixelFormat.Format24bppRgb)
    Public col As String = "rad"
    Public num8 As Byte = 1
    Public num9 As Byte = 1
    Public upp As Single = 6
    Public righp As Single = 24
    Public rotxp As Single = 10
    Public rotyp As Single = 6
    Public mrl As Integer = 7
    Public mud As Integer = 1
    Public mojx As Integer = 8
    Public mojy As Integer = 8
    Public tak(8192) As Byte
    Public tak1(8192) As Byte
    ''' <summary>
    ''' comp and comp1 are 8193 by 13 byte tables, with indices 0 to 8192 and 0 to 12.
    ''' </summary>
    Public comp(8192, 12) As Byte
    Public comp1(8192, 12) As Byte
    Public mybmp3 As New Bitmap(128, 32, Imaging.PixelFormat.Format24bppRgb)
    Public ef As New Bitmap(256, 128, Imaging.PixelFormat.Format24bppRgb)
    Public efb As New Bitmap(256, 128, Imaging.PixelFormat.Format24bppRgb)
    Public ra As Boolean = False
    Public rr(10000) As Bitmap
    Public speed As Integer = 1
    Public com(1030) As Byte
    Public tnfile As Integer = 1

    Public bakpros As Boolean = True
    ''' <summary>
    ''' fbw and fbh start at 16 and 4 to match borderPattern's initial size, and LoadBorderPattern
    ''' keeps them in step after each load.
    ''' </summary>
    Public borderPattern As New Bitmap(16, 4, Imaging.PixelFormat.Format24bppRgb)
    Public fbw As Byte = 16
    Public fbh As Byte = 4
    Public frm_marw As Byte = 1
    Public frm_marh As Byte = 1

    Public bbmpw As New Bitmap(16, 4, Imaging.PixelFormat.Format24bppRgb)
    Public bbw As Byte = 16
    Public bbh As Byte = 4
    Public brm_marw As Byte = 1
    Public brm_marh As Byte = 1

    Public backgroundFrame As New Bitmap(16, 4, Imaging.PixelFormat.Format24bppRgb)

    Public nfil As Integer = 1
    Public ofx As Integer = 410
    Public ofy As Integer = 115
    Public ofx1 As Integer = 134
    Public ofy1 As Integer = 125
    Public ani(1000) As Byte

    Public Sub New()
        InitializeComponent()
    End Sub

    Function copyFrame(ByVal src As PictureBox, ByVal rect As RectangleF) As Bitmap

        ' Drawing through the control's window surface copies what is currently shown on screen,
        ' not the PictureBox's Image object.
        Dim g As Graphics = src.CreateGraphics() 'this is a container from the original control weare gettinging the image form.. the picturebox 
        ' The bitmap's size comes from the settings, not from rect. Pixels outside the copied
        ' rectangle keep the new bitmap's initial content, and any part of rect beyond the bitmap
        ' is clipped.
        Dim bmp As New Bitmap(Settings1.Default.aniw, Settings1.Default.anih, Imaging.PixelFormat.Format24bppRgb)
        Dim gg As Graphics = Graphics.FromImage(bmp)
        'convert to graphics
        Dim hdc As IntPtr = g.GetHdc()
        Dim hdc2 As IntPtr = gg.GetHdc()

        ' With rect = (10, 5, 64, 24), source pixels x 10 to 73 and y 5 to 28 land at 0 to 63 and
        ' 0 to 23 in bmp. CInt rounds any fractional coordinates to the nearest integer.
        BitBlt(hdc2, 0, 0, CInt(rect.Width), CInt(rect.Height), hdc, CInt(rect.X), CInt(rect.Y), CopyPixelOperation.SourceCopy)
        ' Each HDC must be released before its Graphics is disposed. While an HDC is held, that
        ' Graphics cannot be drawn on, and the copied pixels reach bmp only when hdc2 is released.
        g.ReleaseHdc(hdc)
        gg.ReleaseHdc(hdc2)
        g.Dispose()
        gg.Dispose()
        ' The clone is an independent copy, so bmp can be disposed here, and the caller owns the
        ' returned bitmap.
        copyFrame = bmp.Clone
        bmp.Dispose()

    End Function

    Public Function CutImage(ByVal bmp1 As Bitmap, ByVal poi1 As Short, ByVal OffsetX1 As Short, ByVal OffsetY1 As Short) As Bitmap
        Dim rec As Short
        For i = poi1 To OffsetX1 Step 1
            For rec = poi1 To OffsetY1 Step 1
                bmp1.GetPixel(OffsetX1, OffsetY1)
            Next rec
        Next
    End Function

    Function LoadBorderPattern()
        ' A file under border/ is loaded only when the selection differs from all three fixed
        ' entries. Any of those three leaves borderPattern, fbw and fbh unchanged.
        If ComboBox5.Text <> "ثابت" Then
            If ComboBox5.Text <> "بدونه چهارچوب" Then
                If ComboBox5.Text <> "دستی" Then
                    ' The path is relative, so it resolves against the current working directory.
                    ' A missing file throws. The loaded bitmap keeps the file locked while borderPattern
                    ' holds it.
                    borderPattern.Dispose()
                    borderPattern = New Bitmap("border/" + ComboBox5.Text + ".bmp")
                    ' fbw and fbh are Byte, so a border image wider or taller than 255 pixels
                    ' makes these assignments throw an overflow exception.
                    fbw = borderPattern.Width
                    fbh = borderPattern.Height
                End If
            End If
        End If
    End Function
    Function pic_bak()


    End Function
End Class
