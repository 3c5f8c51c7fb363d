' Stand-in for the Windows Media Player ActiveX control (AxWMPLib.AxWindowsMediaPlayer and
' WMPLib.WMPPlayState), which can't be had here. Setting URL reads the file as the frames
' System.Drawing decodes from it and plays them from the first on its own clock (each GIF frame
' for its own delay); playState is wmppsPlaying until the last frame has shown. The video fills
' the control above a 64-pixel strip where the real player keeps its buttons.
Namespace Global.WMPLib
    Public Enum WMPPlayState
        wmppsUndefined = 0
        wmppsStopped = 1
        wmppsPlaying = 3
    End Enum
End Namespace

Namespace Global.AxWMPLib
    Public Class AxWindowsMediaPlayer
        Inherits StandIns.FramePlayer

        Private WithEvents clock As New Timer()
        Private urlValue As String = ""
        Private state As WMPLib.WMPPlayState = WMPLib.WMPPlayState.wmppsUndefined

        Public Property URL As String
            Get
                Return urlValue
            End Get
            Set(ByVal value As String)
                close()
                urlValue = value
                LoadFrames(value)
                If Frames.Count > 0 Then
                    state = WMPLib.WMPPlayState.wmppsPlaying
                    clock.Interval = Delays(0)
                    clock.Start()
                End If
            End Set
        End Property

        Public ReadOnly Property playState As WMPLib.WMPPlayState
            Get
                Return state
            End Get
        End Property

        Public Sub close()
            clock.Stop()
            Frames.Clear()
            state = WMPLib.WMPPlayState.wmppsUndefined
            Invalidate()
        End Sub

        Private Sub clock_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles clock.Tick
            If Current + 1 < Frames.Count Then
                Current += 1
                clock.Interval = Delays(Current)
                Invalidate()
            Else
                clock.Stop()
                state = WMPLib.WMPPlayState.wmppsStopped
            End If
        End Sub

        Protected Overrides ReadOnly Property VideoArea As Rectangle
            Get
                Return New Rectangle(0, 0, Width, Math.Max(Height - 64, 0))
            End Get
        End Property
    End Class
End Namespace
