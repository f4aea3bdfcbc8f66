' Stand-in for the tethered camera's SDK (RDC.CameraSDK), a device that is not on this machine.
' It has one camera; a release writes a photo drawn from the zoom position it was given.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Threading

Namespace RDC.CameraSDK
    Public Class ConnectionEventArgs
        Inherits EventArgs
    End Class

    Public Class DeviceListEventArgs
        Inherits EventArgs
        Public ReadOnly Property DeviceNames As String()
        Public Sub New(ByVal names As String())
            DeviceNames = names
        End Sub
    End Class

    Public Class Camera
        Private Const DeviceName As String = "Stand-in Camera"
        Public Event Connected(ByVal sender As Object, ByVal e As ConnectionEventArgs)
        Public Event ConnectionFailed(ByVal sender As Object, ByVal e As ConnectionEventArgs)
        Public Event DevicesEnumerated(ByVal sender As Object, ByVal e As DeviceListEventArgs)
        Public Property ZoomPos As Integer = 1
        Private m_Started As Boolean
        Private m_Connected As Boolean

        Public Function StartSDK() As Boolean
            m_Started = True
            Return True
        End Function

        Public Sub GetDevices()
            If m_Started Then RaiseEvent DevicesEnumerated(Me, New DeviceListEventArgs({DeviceName}))
        End Sub

        Public Sub Connect(ByVal name As String)
            m_Connected = m_Started AndAlso name = DeviceName
            If m_Connected Then
                RaiseEvent Connected(Me, New ConnectionEventArgs)
            Else
                RaiseEvent ConnectionFailed(Me, New ConnectionEventArgs)
            End If
        End Sub

        ''' <summary>
        ''' Takes a 2048x1536 photo on another thread and moves it to fileName once written whole.
        ''' The zoom position scales the target drawn in the middle; sensor noise is added to
        ''' every pixel, so the file has the size of a real photo.
        ''' </summary>
        Public Sub AsyncRelease(ByVal fileName As String)
            If Not m_Connected Then Throw New InvalidOperationException("No camera connected.")
            Dim zoom As Integer = Math.Max(1, ZoomPos)
            Dim worker As New Thread(Sub() TakePhoto(fileName, zoom))
            worker.IsBackground = True
            worker.Start()
        End Sub

        Private Shared Sub TakePhoto(ByVal fileName As String, ByVal zoom As Integer)
            Dim w As Integer = 2048, h As Integer = 1536
            Using bmp As New Bitmap(w, h, PixelFormat.Format24bppRgb)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(Color.SteelBlue)
                    Dim r As Integer = 150 * zoom
                    For i As Integer = 4 To 1 Step -1
                        Using b As New SolidBrush(If(i Mod 2 = 0, Color.White, Color.DarkRed))
                            g.FillEllipse(b, w \ 2 - r * i \ 4, h \ 2 - r * i \ 4, r * i \ 2, r * i \ 2)
                        End Using
                    Next
                    Using f As New Font(FontFamily.GenericSansSerif, 60)
                        g.DrawString("Zoom " & zoom & "X", f, Brushes.Yellow, 40, 40)
                    End Using
                End Using
                Dim data As BitmapData = bmp.LockBits(New Rectangle(0, 0, w, h), ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb)
                Dim pixels(data.Stride * h - 1) As Byte
                Runtime.InteropServices.Marshal.Copy(data.Scan0, pixels, 0, pixels.Length)
                Dim noise As New Random(zoom)
                For i As Integer = 0 To pixels.Length - 1
                    pixels(i) = CByte(Math.Max(0, Math.Min(255, pixels(i) + noise.Next(-24, 25))))
                Next
                Runtime.InteropServices.Marshal.Copy(pixels, 0, data.Scan0, pixels.Length)
                bmp.UnlockBits(data)
                Dim tempFile As String = fileName & ".part"
                bmp.Save(tempFile, ImageFormat.Jpeg)
                File.Move(tempFile, fileName)
            End Using
        End Sub

        Public Sub Disconnect()
            m_Connected = False
        End Sub

        Public Sub EndSDK()
            m_Started = False
        End Sub
    End Class
End Namespace
