' Shared part of the two player stand-ins in this folder (Flash and Windows Media Player ActiveX
' controls, which can't be had here). It reads a movie file as the frames System.Drawing decodes
' from it (every frame of an animated GIF, one frame of another picture, none of a file it can't
' read) and paints the current one.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Namespace Global.StandIns
    Public MustInherit Class FramePlayer
        Inherits Control
        Implements ComponentModel.ISupportInitialize

        Protected Frames As New List(Of Bitmap)
        Protected Delays As New List(Of Integer)
        Protected Current As Integer

        Public Property OcxState As AxHost.State

        Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
        End Sub

        Protected Sub LoadFrames(ByVal path As String)
            Frames.Clear()
            Delays.Clear()
            Current = 0
            Try
                Using img As Image = Image.FromFile(path)
                    Dim count As Integer = 1
                    If img.FrameDimensionsList.Contains(FrameDimension.Time.Guid) Then count = img.GetFrameCount(FrameDimension.Time)
                    For n As Integer = 0 To count - 1
                        If count > 1 Then img.SelectActiveFrame(FrameDimension.Time, n)
                        Frames.Add(New Bitmap(img))
                        ' The GIF frame delay in 1/100 s: one entry a frame, or only the active frame's.
                        Dim delay As Integer = 0
                        If img.PropertyIdList.Contains(&H5100) Then
                            Dim times As Byte() = img.GetPropertyItem(&H5100).Value
                            delay = BitConverter.ToInt32(times, If(times.Length >= 4 * n + 4, 4 * n, 0)) * 10
                        End If
                        Delays.Add(If(delay > 0, delay, 100))
                    Next
                End Using
            Catch ex As Exception
                Frames.Clear()
                Delays.Clear()
            End Try
            Invalidate()
        End Sub

        Protected Overridable ReadOnly Property VideoArea As Rectangle
            Get
                Return ClientRectangle
            End Get
        End Property

        Protected Overridable ReadOnly Property Background As Color
            Get
                Return Color.Black
            End Get
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.Clear(Background)
            If Current < Frames.Count Then
                e.Graphics.InterpolationMode = InterpolationMode.NearestNeighbor
                e.Graphics.PixelOffsetMode = PixelOffsetMode.Half
                e.Graphics.DrawImage(Frames(Current), VideoArea)
            End If
        End Sub
    End Class
End Namespace
