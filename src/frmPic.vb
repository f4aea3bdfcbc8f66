' Lets the user get a picture from a device listed in Equipment.lst, from a webcam or from an
' image file, pan and zoom it in a scrolling panel, and write the visible part into the picture
' box being edited on the front or back layout form. Load picks the target box and sizes the
' panel. btnPreview_Click fills picCam by device type: a camera goes through CamSnap, which starts
' the SDK, connects and polls for a temp file. fitImage then sets the display size. CropImage on
' Accept copies the panel's visible region back to the layout box.
Imports System.Drawing.Drawing2D
Public Class frmPic
   Dim dsCam As New clsXML
   ''' <summary>
   ''' Width divided by height of the loaded image; fitImage and the zoom steps use it to keep the
   ''' aspect ratio.
   ''' </summary>
   Dim dPicRatio As Double = 1
   ''' <summary>
   ''' Display size of picCam that the zoom buttons scale; fitImage sets it first.
   ''' </summary>
   Dim pPicSize As Point
   Public camera As RDC.CameraSDK.Camera
   Dim strTempFile As String = ""
   Dim bSDKStarted As Boolean = False
   ''' <summary>
   ''' Camera connection state: 0 not tried, 1 connected (set by camera_Connected), -1 failed (set
   ''' by camera_ConnectionFailed); CamSnap connects again whenever it is below 1.
   ''' </summary>
   Dim bCamConStat As Int16 = 0
   Dim bDeviceEnumed As Boolean = False
   Dim myWebcam As WebcamAPI
   ''' <summary>
   ''' -1 until DoZoom first sends a zoom to the camera, so the first call after connecting always
   ''' sends one.
   ''' </summary>
   Private m_Zoom As Int32 = -1
   Private m_ZoomMax As Int32 = -1
   Private m_PanPoint As Point
   ''' <summary>
   ''' When False, fitImage scrolls the panel to centre the image; the file branch clears it before
   ''' fitting.
   ''' </summary>
   Private m_FreezeFrame As Boolean = False
   Dim frmTemp As frmLayout
   Dim imgTemp As PictureBox

   Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
      ' Closing before disposing ends the modal loop cleanly, so the main window is enabled again.
      Me.Close()
      Me.Dispose()
   End Sub

   ''' <summary>
   ''' Sends the zoom chosen in cboCameraZoom to a connected camera, but only when it differs from
   ''' the last value sent. A maximum below 1 (Val gives 0 for non-numeric text) is raised to 1
   ''' before sending.
   ''' </summary>
   Private Sub DoZoom()
      If bCamConStat <> 1 Then
         Exit Sub
      End If

      If m_Zoom <> m_ZoomMax Then
         If m_ZoomMax < 1 Then
            m_Zoom = 1
            m_ZoomMax = 1
         Else
            m_Zoom = m_ZoomMax
         End If
         camera.ZoomPos = m_Zoom
      End If
   End Sub

   ''' <summary>
   ''' Disconnects and ends the camera SDK and closes the webcam whenever the form is disposed. Any
   ''' exception is swallowed so that disposal can finish.
   ''' </summary>
   Private Sub frmPic_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
      Try
         If Not camera Is Nothing Then
            camera.Disconnect()
            camera.EndSDK()
         End If
         If Not myWebcam Is Nothing Then
            myWebcam.closeCam()
         End If
      Catch ex As Exception
      End Try
   End Sub

   Private Sub frmPic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

      ' The target box belongs to whichever layout form shows its face panel; gFocusObject names
      ' the control on that form.
      If gFormFront.pnlFace.Visible = True Then
         frmTemp = gFormFront
      Else
         frmTemp = gFormBack
      End If

      imgTemp = frmTemp.Controls.Item(gFocusObject)

      ' The panel shows the image at double size unless that would not fit. For example, on a
      ' 600-pixel-high form a 200-pixel image gives 400, which is within 535, so the panel becomes
      ' 415 high.
      If imgTemp.Height * 2 > Me.Height - 65 Or imgTemp.Width * 2 > Me.Width - 20 Then
         pnlImage.Height = imgTemp.Height + 15
         pnlImage.Width = imgTemp.Width + 15
      Else
         pnlImage.Height = imgTemp.Height * 2 + 15
         pnlImage.Width = imgTemp.Width * 2 + 15
      End If

      ' Places the panel a third of the way down and centred across.
      pnlImage.Top = (Me.Height - pnlImage.Height) / 3
      pnlImage.Left = (Me.Width - pnlImage.Width) / 2

      dsCam.XMLPath = gAppPath & "Equipment.lst"
      dsCam.LoadXML("Equipment", True)

      LoadDeviceList()
      If cboDevices.Items.Count > 0 Then
         btnPreview.Enabled = True
         cboDevices.SelectedIndex = 0
      End If

      ' A camera assigned before Load is taken as already started, enumerated and connected, so
      ' CamSnap skips those steps.
      If camera Is Nothing Then
         camera = New RDC.CameraSDK.Camera
         AddHandler camera.Connected, AddressOf camera_Connected
         AddHandler camera.ConnectionFailed, AddressOf camera_ConnectionFailed
         AddHandler camera.DevicesEnumerated, AddressOf camera_DevicesEnumerated
      Else
         bCamConStat = 1
         bDeviceEnumed = True
         bSDKStarted = True
      End If

      myWebcam = New WebcamAPI
      If Not picCam.Image Is Nothing Then
         picCam.Image.Dispose()
      End If
   End Sub

   ''' <summary>
   ''' Fills picCam from the selected source, and the choice also sets which toolstrip is shown,
   ''' which CropImage later reads to pick its source.
   ''' </summary>
   Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
      Dim bTemp As Bitmap

      If Not picCam.Image Is Nothing Then
         picCam.Image.Dispose()
         picCam.Image = Nothing
      End If

      If cboDevices.Text = "From file..." Then
         m_FreezeFrame = False
         myWebcam.closeCam()
         Dim openFileDialog1 As New OpenFileDialog
         openFileDialog1.Filter = "Image Files|*.jpg;*.gif;*.bmp;*.png;*.jpeg|All Files|*.*"

         If DialogResult.OK = openFileDialog1.ShowDialog Then
            Try
               bTemp = New System.Drawing.Bitmap(openFileDialog1.FileName)
            Catch ex As Exception
               MsgBox("Load image failed. ")
               Exit Sub
            End Try
            ' Copying into a new Bitmap and disposing the one read from disk releases the GDI+
            ' lock on the file.
            picCam.Image = New Bitmap(bTemp)
            bTemp.Dispose()
            picCam.SizeMode = PictureBoxSizeMode.AutoSize
            dPicRatio = picCam.Width / picCam.Height
            fitImage()
            ToolStrip2.Visible = True
            ToolStrip3.Visible = False
         End If

      ElseIf dsCam.Item(cboDevices.Text) = "camera" Then
         myWebcam.closeCam()

         Me.Cursor = Cursors.WaitCursor
         If CamSnap() = True Then

            '=====General code for snap picture every time ===================================
            If Dir$(strTempFile) = "" OrElse FileIO.FileSystem.GetFileInfo(strTempFile).Length = 0 Then
               MsgBox(strTempFile, , "Snap picture failed. Code 01")
            Else
               bTemp = New System.Drawing.Bitmap(strTempFile)

               System.Windows.Forms.Application.DoEvents()
               picCam.Image = New Bitmap(bTemp)
               picCam.SizeMode = PictureBoxSizeMode.AutoSize
               dPicRatio = picCam.Width / picCam.Height
               System.Windows.Forms.Application.DoEvents()
               fitImage()
               bTemp.Dispose()
            End If
         Else
            MsgBox("Snap picture failed. Code 02")
         End If

         ToolStrip2.Visible = True
         ToolStrip3.Visible = False
         Me.Cursor = Cursors.Default
         m_FreezeFrame = True
      ElseIf dsCam.Item(cboDevices.Text) = "Webcam" Then
         ' The webcam draws live into picCam's window handle at a fixed 640 by 480.
         picCam.Width = 640
         picCam.Height = 480
         myWebcam.initCam(picCam.Handle.ToInt32)
         ToolStrip2.Visible = False
         ToolStrip3.Visible = True
         m_FreezeFrame = True
      End If
   End Sub

   ''' <summary>
   ''' Works out picCam's display size from its natural size and dPicRatio. The size is first capped
   ''' at 1280 on each side, then raised to at least the panel size. Example: 2000x1500 in a 415x315
   ''' panel (ratio 1.333) becomes 1707x1280, then 1280x960, and stays there.
   ''' </summary>
   Private Sub fitImage()
      If picCam.SizeMode = PictureBoxSizeMode.AutoSize Then
         pPicSize = picCam.Size
         picCam.SizeMode = PictureBoxSizeMode.StretchImage
      End If

      If pPicSize.Y > 1280 Then
         pPicSize.Y = 1280
         pPicSize.X = 1280 * dPicRatio
      End If
      If pPicSize.X > 1280 Then
         pPicSize.X = 1280
         pPicSize.Y = 1280 / dPicRatio
      End If
      If pPicSize.Y < pnlImage.Height Then
         pPicSize.Y = pnlImage.Height
         pPicSize.X = pnlImage.Height * dPicRatio
      End If
      If pPicSize.X < pnlImage.Width Then
         pPicSize.X = pnlImage.Width
         pPicSize.Y = pnlImage.Width / dPicRatio
      End If
      picCam.Size = pPicSize

      If m_FreezeFrame = False Then
         ' Scrolls so the middle of the image lies in the middle of the panel's client area.
         pnlImage.AutoScrollPosition = New Point(((picCam.Location.X + picCam.Width) - pnlImage.ClientRectangle.Width) / 2, ((picCam.Location.Y + picCam.Height) - pnlImage.ClientRectangle.Height) / 2)
      End If

   End Sub

   Private Sub btnZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoomIn.Click
      ' Each click grows the size by 2.5% until either side of picCam reaches 1280.
      If picCam.Width < 1280 And picCam.Height < 1280 Then
         pPicSize.Y = pPicSize.Y * 1.025
         pPicSize.X = pPicSize.X * 1.025
         picCam.Size = pPicSize
      End If
   End Sub

   Private Sub btnZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoomOut.Click
      ' Each click shrinks the size by 2.5% while both sides stay more than 3 pixels larger than
      ' the panel.
      If picCam.Width > pnlImage.Width + 3 And picCam.Height > pnlImage.Height + 3 Then
         pPicSize.Y = pPicSize.Y * 0.975
         pPicSize.X = pPicSize.X * 0.975
         picCam.Size = pPicSize
      End If
   End Sub

   Private Function CropImage() As Boolean
      Try
         ' After scrolling, picCam sits at a negative location inside the panel, so negating it
         ' gives the visible region's top-left corner in image pixels.
         Dim cropRect As New Rectangle(0 - picCam.Left, 0 - picCam.Top, pnlImage.Width - 15, pnlImage.Height - 15)
         Dim bmCrop As Bitmap

         If ToolStrip2.Visible = True Then
            ' Rescales the still image to its on-screen size so that crop coordinates match what
            ' the user sees. A live webcam frame is copied from picCam instead.
            bmCrop = New Bitmap(picCam.Image, picCam.Width + 1, picCam.Height + 1)
         Else
            bmCrop = myWebcam.copyFrame(picCam, New RectangleF(0, 0, picCam.Width, picCam.Height))
         End If

         Dim newBmp As Bitmap = New Bitmap(pnlImage.Width - 17, pnlImage.Height - 17)
         Dim g As Graphics = Graphics.FromImage(newBmp)

         g.DrawImage(bmCrop, 0, 0, cropRect, GraphicsUnit.Pixel)
         g.Dispose()
         bmCrop.Dispose()

         ' The cropped bitmap replaces the layout box's image. It returns False after showing a
         ' message if any step throws.
         imgTemp.Image = newBmp
         Return True
      Catch ex As Exception
         MsgBox("Save image failed. ")
         Return False
      End Try
   End Function

   Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
      CropImage()
      Me.Close()
      Me.Dispose()
   End Sub

   ''' <summary>
   ''' Chooses the next temp file by the digit found in the current path: 1 gives 2.jpg, 2 gives
   ''' 0.jpg, and anything else gives 1.jpg. The chosen file is deleted first so the polling in
   ''' CamSnap sees only new output.
   ''' </summary>
   Private Function getTempFileName() As String
      If strTempFile.Contains("1") Then
         strTempFile = gAppPath & "2.jpg"
      ElseIf strTempFile.Contains("2") Then
         strTempFile = gAppPath & "0.jpg"
      Else
         strTempFile = gAppPath & "1.jpg"
      End If
      Try
         If Dir$(strTempFile) <> "" Then Kill(strTempFile)
      Catch ex As Exception

      End Try
      Return strTempFile
   End Function

   Private Sub camera_Connected(ByVal sender As Object, ByVal e As RDC.CameraSDK.ConnectionEventArgs)
      bCamConStat = 1
      DoZoom()
   End Sub

   Private Sub camera_ConnectionFailed(ByVal sender As Object, ByVal e As RDC.CameraSDK.ConnectionEventArgs)
      MsgBox("Camera connection failed. ")
      bCamConStat = -1
   End Sub

   ''' <summary>
   ''' Binds the SDK's device names to the buffer combo and sets the flag that CamSnap waits for.
   ''' </summary>
   Private Sub camera_DevicesEnumerated(ByVal sender As Object, ByVal e As RDC.CameraSDK.DeviceListEventArgs)
      cboCamDevBuf.DataSource = e.DeviceNames
      bDeviceEnumed = True
   End Sub

   ''' <summary>
   ''' Waits in 200 ms steps, five per second, and runs DoEvents at each step so the form stays
   ''' responsive.
   ''' </summary>
   Private Sub doWait(ByVal intSeconds As Integer)
      For I As Integer = 0 To 5 * intSeconds - 1 Step 1
         System.Windows.Forms.Application.DoEvents()
         System.Threading.Thread.Sleep(200)
      Next
   End Sub

   ''' <summary>
   ''' Each step waits for the state flags set by the SDK event handlers. The SDK is started once.
   ''' Devices are listed once, with a one-second wait for DevicesEnumerated. The camera named in
   ''' cboDevices is connected after a two-second wait. The shutter is then released into a fresh
   ''' temp file. It returns False only when enumeration or connection has not happened.
   ''' </summary>
   Private Function CamSnap() As Boolean
      If bSDKStarted = False Then
         bSDKStarted = camera.StartSDK()
      End If

      If bSDKStarted = True And bDeviceEnumed = False Then
         camera.GetDevices()
      End If

      doWait(1)

      If bDeviceEnumed = False Then
         Return False
      End If

      If bDeviceEnumed = True And bCamConStat < 1 Then
         camera.Connect(Trim(cboDevices.Text))
      End If

      doWait(2)

      If bCamConStat = 1 Then
         Try
            camera.AsyncRelease(getTempFileName)
            ' Polls up to 21 times, one second each, until the file reaches 500000 bytes. It
            ' returns True even on timeout, and the caller checks for a missing or empty file.
            For i As Integer = 0 To 20 Step 1
               If Dir$(strTempFile) = "" Then
                  doWait(1)
               Else
                  If FileIO.FileSystem.GetFileInfo(strTempFile).Length >= 500000 Then
                     Exit For
                  End If
                  doWait(1)
               End If
            Next
         Catch ex As Exception
            MessageBox.Show(Me, "Capture error.")
         End Try
         System.Windows.Forms.Application.DoEvents()
      Else
         Return False
      End If

      Return True
   End Function

   Private Sub picCam_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picCam.MouseMove

      If e.Button = Windows.Forms.MouseButtons.Left Then
         Dim dx As Integer = m_PanPoint.X - e.X
         Dim dy As Integer = m_PanPoint.Y - e.Y
         ' The getter returns negative offsets and the setter expects positive ones, so
         ' subtracting adds the drag distance. At a scroll of 100, a 10-pixel drag left gives dx
         ' 10 and a scroll of 110.
         pnlImage.AutoScrollPosition = New Point(dx - pnlImage.AutoScrollPosition.X, dy - pnlImage.AutoScrollPosition.Y)
      End If

   End Sub

   Private Sub picCam_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picCam.MouseDown
      m_PanPoint = e.Location
   End Sub

   ''' <summary>
   ''' Lists the devices named in Equipment.lst, then the "From file..." entry.
   ''' </summary>
   Private Sub LoadDeviceList()
      cboDevices.Items.Clear()
      ' Each row's key is the device name; dsCam.Item(name) later gives its type, either "camera"
      ' or "Webcam".
      For Each row As DataRow In dsCam.GetDataTable.Rows
         cboDevices.Items.Add(row("key"))
      Next
      cboDevices.Items.Add("From file...")
   End Sub

   Private Sub cboCameraZoom_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboCameraZoom.SelectedIndexChanged
      ' The choice is kept in gCameraZoom so the next camera selection can restore it.
      gCameraZoom = cboCameraZoom.Text
      m_ZoomMax = Val(gCameraZoom)
      DoZoom()
   End Sub

   Private Sub cboDevices_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboDevices.SelectedIndexChanged
      ' For a camera entry, shows the zoom controls and restores the saved zoom text.
      If dsCam.Item(cboDevices.Text) = "camera" Then
         lblCamZoom.Visible = True
         cboCameraZoom.Text = gCameraZoom
         cboCameraZoom.Visible = True
      End If
   End Sub

   Private Sub btnWCSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWCSettings.Click
      myWebcam.WCSetting()
   End Sub
End Class
