' Stand-in for the camera behind CamSnapShot.Capture: no device is opened. It makes its own
' moving frames, shows them in the preview control and hands out the current one as a snapshot.
Namespace CamSnapShot

    Public Class Capture
        Implements IDisposable

        Private ReadOnly m_Preview As Control
        Private ReadOnly m_Timer As New Timer With {.Interval = 100}
        Private m_Frame As Bitmap
        Private m_Tick As Integer

        Public Sub New(device As Integer, width As Integer, height As Integer, bitsPerPixel As Integer, preview As Control)
            m_Preview = preview
            m_Frame = New Bitmap(Math.Max(width, 1), Math.Max(height, 1))
            AddHandler m_Timer.Tick, AddressOf DrawFrame
            DrawFrame(Nothing, EventArgs.Empty)
            m_Timer.Start()
        End Sub

        Private Sub DrawFrame(sender As Object, e As EventArgs)
            m_Tick += 1
            Using g As Graphics = Graphics.FromImage(m_Frame)
                g.Clear(Color.FromArgb(40, 40, 60))
                Dim x As Integer = (m_Tick * 8) Mod m_Frame.Width
                g.FillEllipse(Brushes.Orange, x, m_Frame.Height \ 3, m_Frame.Height \ 3, m_Frame.Height \ 3)
                g.DrawString(DateTime.Now.ToString("HH:mm:ss.f"), SystemFonts.DefaultFont, Brushes.White, 4, 4)
            End Using
            m_Preview.BackgroundImage = m_Frame
            m_Preview.Invalidate()
        End Sub

        Public Function SnapShot() As Image
            Return New Bitmap(m_Frame)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            m_Timer.Dispose()
            m_Preview.BackgroundImage = Nothing
        End Sub
    End Class

End Namespace
