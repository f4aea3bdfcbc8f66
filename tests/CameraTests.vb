''' <summary>
''' Drives the camera dialog for a camera slot on the card's front face. Picking the camera device,
''' previewing, zooming out, panning and accepting must fill the slot with a photo. Each dialog
''' script is queued with WhenShown before cmdCamProp opens frmPic, and it keeps what it reads in
''' locals so the assertions run after the dialog closes. A second run cancels and must keep the
''' photo, and a third loads a file that is not a picture.
''' </summary>
Public Class CameraTests
    <Fact>
    Sub CameraPhotoFillsTheSlotWithTheVisiblePartOnAcceptOnly()
        UI.Run(Sub()
                   Dim main As frmMain = StartWithLayout("Card")
                   AddCam()
                   Dim slot As PictureBox = gFormFront.Controls("Cami0")
                   ' The slot is made the focused object before the dialog opens, since the photo
                   ' is expected in it.
                   gFocusObject = "Cami0"
                   Dim devices As String() = Nothing
                   Dim shownSize, zoomedSize As Size
                   Dim panned As Point
                   WhenShown("frmPic", Sub(f)
                                           Dim dialog As frmPic = f
                                           devices = dialog.cboDevices.Items.Cast(Of String).ToArray()
                                           dialog.cboDevices.SelectedItem = "Stand-in Camera"
                                           dialog.btnPreview.PerformClick()
                                           shownSize = dialog.picCam.Size
                                           dialog.btnZoomOut.PerformClick()
                                           zoomedSize = dialog.picCam.Size
                                           Dim before As Point = dialog.pnlImage.AutoScrollPosition
                                           ' Dragging from (50,50) to (30,40) moves the pointer by
                                           ' (-20,-10). AutoScrollPosition reports the negated
                                           ' scroll offset, so a shift of (-20,-10) means the view
                                           ' scrolled 20 right and 10 down, with the image
                                           ' following the pointer.
                                           Raise(dialog.picCam, "OnMouseDown", 50, 50)
                                           Raise(dialog.picCam, "OnMouseMove", 30, 40)
                                           panned = dialog.pnlImage.AutoScrollPosition - New Size(before)
                                           dialog.btnAccept.PerformClick()
                                       End Sub)
                   main.cmdCamProp.PerformClick()

                   Assert.Equal({"Stand-in Camera", "Stand-in Webcam", "From file..."}, devices)
                   Assert.Equal(New Size(1280, 960), shownSize)
                   ' Zooming out must show the picture smaller than the 1280x960 first shown.
                   Assert.True(zoomedSize.Width < shownSize.Width)
                   Assert.Equal(New Point(-20, -10), panned)
                   Assert.NotNull(slot.Image)
                   Dim photo As Image = slot.Image

                   WhenShown("frmPic", Sub(f) CType(f, frmPic).btnCancel.PerformClick())
                   main.cmdCamProp.PerformClick()
                   ' Cancel must leave the very same Image object in the slot, and the main window
                   ' must end enabled.
                   Assert.Same(photo, slot.Image)
                   Assert.True(main.Enabled)

                   Dim seen As New List(Of String)
                   Dim preview As Image = Nothing
                   WhenShown("frmPic", Sub(f)
                                           Dim dialog As frmPic = f
                                           dialog.cboDevices.SelectedItem = "From file..."
                                           PickFile(NotAPicture())
                                           ' The answer is queued before the preview, so the load
                                           ' failure's message box is closed and its text is
                                           ' recorded in seen.
                                           Answer("OK", seen)
                                           dialog.btnPreview.PerformClick()
                                           preview = dialog.picCam.Image
                                           dialog.btnCancel.PerformClick()
                                       End Sub)
                   main.cmdCamProp.PerformClick()
                   Assert.Equal({"Load image failed. "}, seen)
                   Assert.Null(preview)
               End Sub)
    End Sub
End Class
