' Stand-in for the webcam and its driver window, a device that is not on this machine.
' It shows 640x480 frames in the window it is given, drawn from its frame counter and its
' brightness setting, and copies the frame shown.
Imports System.Drawing
Imports System.Windows.Forms

Public Class WebcamAPI
    Private WithEvents m_Timer As New Timer With {.Interval = 100}
    Private m_Window As Control
    Private m_Frame As Bitmap
    Private m_Count As Integer
    Private m_Brightness As Integer = 128

    Public Sub initCam(ByVal hWnd As Integer)
        m_Window = Control.FromHandle(New IntPtr(hWnd))
        If m_Window Is Nothing Then Exit Sub
        AddHandler m_Window.Paint, AddressOf Window_Paint
        m_Timer.Start()
    End Sub

    Public Sub closeCam()
        m_Timer.Stop()
        If m_Window IsNot Nothing Then
            RemoveHandler m_Window.Paint, AddressOf Window_Paint
            m_Window.Invalidate()
            m_Window = Nothing
        End If
    End Sub

    Private Sub m_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
        m_Count += 1
        Dim frame As New Bitmap(640, 480)
        Using g As Graphics = Graphics.FromImage(frame)
            g.Clear(Color.FromArgb(m_Brightness \ 2, m_Brightness \ 2, m_Brightness))
            Dim x As Integer = (m_Count * 8) Mod 560
            g.FillEllipse(Brushes.Orange, x, 160, 80, 160)
            g.DrawString("Frame " & m_Count, SystemFonts.DefaultFont, Brushes.White, 10, 10)
        End Using
        Dim old As Bitmap = m_Frame
        m_Frame = frame
        If old IsNot Nothing Then old.Dispose()
        If m_Window IsNot Nothing Then m_Window.Invalidate()
    End Sub

    Private Sub Window_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        If m_Frame IsNot Nothing Then e.Graphics.DrawImage(m_Frame, 0, 0)
    End Sub

    ''' <summary>The frame last shown, cut to the given part of the window.</summary>
    Public Function copyFrame(ByVal window As Control, ByVal area As RectangleF) As Bitmap
        Dim copy As New Bitmap(CInt(area.Width), CInt(area.Height))
        Using g As Graphics = Graphics.FromImage(copy)
            If m_Frame IsNot Nothing Then g.DrawImage(m_Frame, -area.X, -area.Y)
        End Using
        Return copy
    End Function

    ''' <summary>The driver's settings window: here, brightness.</summary>
    Public Sub WCSetting()
        Using dlg As New Form With {.Text = "Webcam settings", .Width = 300, .Height = 110, .FormBorderStyle = FormBorderStyle.FixedDialog}
            Dim bar As New TrackBar With {.Minimum = 0, .Maximum = 255, .Value = m_Brightness, .Dock = DockStyle.Top, .TickFrequency = 32}
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
            dlg.Controls.AddRange({bar, ok})
            dlg.AcceptButton = ok
            dlg.ShowDialog()
            m_Brightness = bar.Value
        End Using
    End Sub
End Class
