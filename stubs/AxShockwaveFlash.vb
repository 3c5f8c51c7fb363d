' Stand-in for the Shockwave Flash ActiveX control (AxShockwaveFlashObjects.AxShockwaveFlash), a
' renderer that can't be had here. It shows the movie file as the frames System.Drawing reads
' from it (an animated GIF works), the current frame painted over BackgroundColor.
Namespace Global.AxShockwaveFlashObjects
    Public Class AxShockwaveFlash
        Inherits StandIns.FramePlayer

        Private backColorValue As Integer

        Public Sub LoadMovie(ByVal layer As Integer, ByVal url As String)
            LoadFrames(url)
        End Sub

        Public ReadOnly Property TotalFrames As Integer
            Get
                Return Frames.Count
            End Get
        End Property

        Public Sub GotoFrame(ByVal frameNum As Integer)
            If frameNum >= 0 AndAlso frameNum < Frames.Count Then
                Current = frameNum
                Invalidate()
            End If
        End Sub

        Public Sub StopPlay()
        End Sub

        ''' <summary>The colour behind the movie as &amp;HRRGGBB.</summary>
        Public Property BackgroundColor As Integer
            Get
                Return backColorValue
            End Get
            Set(ByVal value As Integer)
                backColorValue = value
                Invalidate()
            End Set
        End Property

        Protected Overrides ReadOnly Property Background As Color
            Get
                Return Color.FromArgb(255, Color.FromArgb(backColorValue))
            End Get
        End Property
    End Class
End Namespace
