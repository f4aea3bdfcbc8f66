''' <summary>
''' Exercises the layout designer: naming a layout, adding and removing the back face, and adding
''' elements to the focused face. It also covers selecting, moving, resizing, ordering and deleting
''' elements, and the text, image, face and magnetic-track property dialogs. Each test runs inside
''' UI.Run and queues its dialog actions with WhenShown before clicking the button that opens the
''' dialog. Mouse and focus events are raised directly, with DragHandle and ClickFromFace giving the
''' Mono event order. gFocusFace and gFocusObject are set by hand to choose what a command acts on,
''' and each dialog must change nothing unless its apply button is clicked.
''' </summary>
Public Class DesignTests
    Private Shared Function Handles8(ByVal face As Form) As List(Of Label)
        ' Sizing handles are the face's Labels with an empty Name; elements carry names such as
        ' Text1, so this keeps only the eight handles.
        Return face.Controls.OfType(Of Label).Where(Function(l) l.Name = "").ToList()
    End Function

    <Fact>
    Sub NewLayoutTakesTheNameTypedOverTheHint()
        UI.Run(Sub()
                   Dim main As frmMain = Start()
                   Dim hintColour As Color
                   WhenShown("frmInput", Sub(f)
                                             Dim input As frmInput = f
                                             ' Read before typing: the hint is shown in gray.
                                             hintColour = input.txtInput.ForeColor
                                             ' Appending leaves the hint in the box, yet the title
                                             ' must still show (Card), so the hint is not taken as
                                             ' part of the name.
                                             input.txtInput.Text &= "Card"
                                             input.btnOK.PerformClick()
                                         End Sub)
                   main.cmdNew.PerformClick()

                   Assert.Equal(Color.Gray, hintColour)
                   Assert.Contains("(Card)", main.Text)
                   Assert.Equal("Front", gFormFront.Text)
                   ' A new front face holds only pnlFace.
                   Assert.Equal({"pnlFace"}, gFormFront.Controls.Cast(Of Control).Select(Function(c) c.Name))
               End Sub)
    End Sub

    <Fact>
    Sub NameDialogGivesNothingForTheHintOrClose()
        UI.Run(Sub()
                   Start()
                   WhenShown("frmInput", Sub(f) CType(f, frmInput).btnOK.PerformClick())
                   ' OK with only the hint in the box gives an empty name.
                   Assert.Equal("", GetInput("Enter new layout name..."))

                   WhenShown("frmInput", Sub(f)
                                             Dim input As frmInput = f
                                             input.txtInput.Text = "Typed"
                                             input.btnClose.PerformClick()
                                         End Sub)
                   ' Close discards what was typed.
                   Assert.Equal("", GetInput("Enter new layout name..."))

                   WhenShown("frmInput", Sub(f)
                                             Dim input As frmInput = f
                                             input.txtInput.Text = " Typed "
                                             ' Enter (character 13) in the box accepts, and the
                                             ' name comes back trimmed.
                                             Raise(input.txtInput, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
                                         End Sub)
                   Assert.Equal("Typed", GetInput("Enter new layout name..."))
               End Sub)
    End Sub

    <Fact>
    Sub BackPageIsAddedBesideTheFrontAndDeleted()
        UI.Run(Sub()
                   Dim main As frmMain = StartWithLayout("Card")
                   main.cmdNewPage.PerformClick()
                   Assert.True(main.BackFace)
                   Assert.Equal("Back", gFormBack.Text)
                   ' The back face's Left is the front's width plus 46. For a portrait front 225
                   ' wide, that is 271.
                   Assert.Equal(gFormFront.Width + 46, gFormBack.Left)

                   main.cmdDeletePage.PerformClick()
                   Assert.False(main.BackFace)
                   ' Deleting the page disposes the back form, not merely hides it.
                   Assert.True(gFormBack.IsDisposed)
               End Sub)
    End Sub

    <Fact>
    Sub ToolbarAddsElementsToTheFocusedFaceOnly()
        UI.Run(Sub()
                   Dim main As frmMain = StartWithLayout("Card")
                   CreateBackFace()
                   ' With no face focused, the toolbar adds nothing.
                   gFocusFace = ""
                   main.btnAddText.PerformClick()
                   Assert.Equal(0, gFormFront.objCount)

                   gFocusFace = "Front"
                   main.btnAddText.PerformClick()
                   main.btnAddImage.PerformClick()
                   main.btnAddCamera.PerformClick()
                   gFocusFace = "Back"
                   main.btnAddText.PerformClick()

                   ' Names are expected in the order added, and the back face's first text element
                   ' is named Text1 as well, apart from the front's.
                   Assert.Equal({"Text1", "Image1", "Cami2"}, gFormFront.Controls.Cast(Of Control).Select(Function(c) c.Name).Where(Function(n) n <> "pnlFace"))
                   Assert.True(gFormBack.Controls.ContainsKey("Text1"))
                   ' A new text element shows its own name as its text.
                   Assert.Equal("Text1", gFormFront.Controls("Text1").Text)
               End Sub)
    End Sub

    ''' <summary>
    ''' Drags a handle as a user's drag reaches the program under Mono: the pointer really moves, and
    ''' the handle, hidden once grabbed, gets its MouseMove in its parent's coordinates.
    ''' </summary>
    Private Shared Sub DragHandle(ByVal handle As Label, ByVal dx As Integer, ByVal dy As Integer)
        ' The grab point is 3,3 inside the handle, converted to screen coordinates for
        ' Cursor.Position.
        Dim grab As Point = handle.PointToScreen(New Point(3, 3))
        Cursor.Position = grab
        Raise(handle, "OnMouseDown", 3, 3)
        Cursor.Position = grab + New Size(dx, dy)
        ' Move and up use the grab point in the parent's coordinates, shifted by the offset. A
        ' handle at Left 147 with dx 30 gets X = 147 + 3 + 30 = 180.
        Raise(handle, "OnMouseMove", handle.Left + 3 + dx, handle.Top + 3 + dy)
        Raise(handle, "OnMouseUp", handle.Left + 3 + dx, handle.Top + 3 + dy)
    End Sub

    ''' <summary>
    ''' What a click on an element of another face raises under Mono: the face left loses the focus
    ''' (no Leave), the element's face gets it, then the element gets the mouse.
    ''' </summary>
    Private Shared Sub ClickFromFace(ByVal left As Form, ByVal element As Control)
        Raise(left, "OnLostFocus", EventArgs.Empty)
        Raise(element.Parent, "OnGotFocus", EventArgs.Empty)
        ' The element's mouse events follow the focus change, so its face already has the focus
        ' when it is clicked.
        Raise(element, "OnMouseDown")
        Raise(element, "OnClick")
        Raise(element, "OnMouseUp")
    End Sub

    <Fact>
    Sub ElementIsSelectedMovedResizedAndDeselected()
        UI.Run(Sub()
                   StartWithLayout("Card")
                   AddText()
                   Dim text As Control = gFormFront.Controls("Text1")
                   text.SetBounds(50, 40, 100, 30)

                   ' MouseDown then Click selects the element, makes Text1 the focused object and
                   ' shows all eight handles.
                   Raise(text, "OnMouseDown", 5, 5)
                   Raise(text, "OnClick")
                   Assert.Equal("Text1", gFocusObject)
                   Assert.Equal(8, Handles8(gFormFront).Count)
                   Assert.True(Handles8(gFormFront).All(Function(h) h.Visible))

                   Raise(text, "OnMouseDown", 5, 5)
                   ' Dragging the body from (5,5) to (15,25) moves it by (10,20), from (50,40) to
                   ' (60,60).
                   Raise(text, "OnMouseMove", 15, 25)
                   Raise(text, "OnMouseUp", 15, 25)
                   Assert.Equal(New Point(60, 60), text.Location)

                   ' TabIndex 4 is the bottom-right handle: dragging it grows the size, so 100x30
                   ' plus (30,10) gives 130x40.
                   Dim bottomRight As Label = Handles8(gFormFront).First(Function(h) h.TabIndex = 4)
                   DragHandle(bottomRight, 30, 10)
                   Assert.Equal(New Size(130, 40), text.Size)
                   ' Shrinking far past zero stops at 20x20.
                   DragHandle(bottomRight, -500, -500)
                   Assert.Equal(New Size(20, 20), text.Size)

                   ' TabIndex 0 is the top-left handle. Pushing it 500 right and down would leave
                   ' a negative size, so the bounds stay at 60,60 with the 20x20 minimum.
                   DragHandle(Handles8(gFormFront).First(Function(h) h.TabIndex = 0), 500, 500)
                   Assert.Equal(New Rectangle(60, 60, 20, 20), text.Bounds)
                   ' Pulling it by (-10,-5) moves the top-left corner while the bottom-right stays
                   ' at (80,80), giving 50,55 and a size of 30x25.
                   DragHandle(Handles8(gFormFront).First(Function(h) h.TabIndex = 0), -10, -5)
                   Assert.Equal(New Rectangle(50, 55, 30, 25), text.Bounds)

                   ' A click on the face's empty panel clears the selection and hides the handles.
                   Raise(gFormFront.pnlFace, "OnClick")
                   Assert.Equal("", gFocusObject)
                   Assert.False(Handles8(gFormFront).Any(Function(h) h.Visible))
               End Sub)
    End Sub

    <Fact>
    Sub SelectedElementIsBroughtToFrontAndDeleted()
        UI.Run(Sub()
                   Dim main As frmMain = StartWithLayout("Card")
                   AddText()
                   AddText()
                   gFocusObject = "Text1"
                   main.cmdBringToFront.PerformClick()
                   ' In Windows Forms, child index 0 is the top of the z-order.
                   Assert.Equal(0, gFormFront.Controls.GetChildIndex(gFormFront.Controls("Text1")))

                   gFocusObject = "Text2"
                   main.cmdDelete.PerformClick()
                   Assert.False(gFormFront.Controls.ContainsKey("Text2"))
                   ' Deleting also clears the focused object.
                   Assert.Equal("", gFocusObject)
               End Sub)
    End Sub

    <Fact>
    Sub BackElementIsEditedAndDeletedAfterAFrontElementWasClicked()
        UI.Run(Sub()
                   Dim main As frmMain = StartWithLayout("Card")
                   AddText()
                   main.cmdNewPage.PerformClick()
                   gFocusFace = "Back"
                   AddText()
                   ' Clicking the front's Text1 and then the back's moves the focus across faces.
                   ' The property dialog and Delete must then act only on the back's Text1.
                   ClickFromFace(gFormBack, gFormFront.Controls("Text1"))
                   ClickFromFace(gFormFront, gFormBack.Controls("Text1"))
                   WhenShown("frmTextProp", Sub(f)
                                                CType(f, frmTextProp).txtSample.Text = "Back"
                                                CType(f, frmTextProp).btnApply.PerformClick()
                                            End Sub)
                   main.cmdTextProp.PerformClick()
                   ' Tag holds the element's text as typed, so the front keeps Text1.
                   Assert.Equal({"Text1", "Back"}, {gFormFront.Controls("Text1").Tag, gFormBack.Controls("Text1").Tag})

                   main.cmdDelete.PerformClick()
                   Assert.True(gFormFront.Controls.ContainsKey("Text1"))
                   Assert.False(gFormBack.Controls.ContainsKey("Text1"))
               End Sub)
    End Sub

    <Fact>
    Sub TextPropertiesApplyFieldsFontColoursAndAlignmentOrCancel()
        UI.Run(Sub()
                   Dim main As frmMain = StartWithLayout("Card")
                   AddText()
                   Dim label As Label = gFormFront.Controls("Text1")
                   gFocusObject = "Text1"
                   Dim bold As New Font("DejaVu Sans", 14, FontStyle.Bold)
                   WhenShown("frmTextProp", Sub(f)
                                                Dim dialog As frmTextProp = f
                                                Assert.Equal("Text1", dialog.txtSample.Text)
                                                Assert.Equal("Center", dialog.cboTextAlign.Text)
                                                ' With the caret at 4 in Text1, adding Field2
                                                ' inserts [Field2] there, giving Text[Field2]1.
                                                dialog.txtSample.SelectionStart = 4
                                                dialog.cboFields1.SelectedItem = "Field2"
                                                dialog.btnAddFT1.PerformClick()
                                                dialog.cboTextAlign.SelectedItem = "Right"
                                                dialog.txtSample.Font = bold
                                                ' UcColor1 gives the label's fore colour and
                                                ' UcColor2 its back colour; each ucColor reports its
                                                ' colour through BackColor.
                                                dialog.UcColor1.BackColor = Color.Red
                                                dialog.UcColor2.BackColor = Color.Yellow
                                                dialog.btnApply.PerformClick()
                                            End Sub)
                   main.cmdTextProp.PerformClick()

                   Assert.Equal("Text[Field2]1", label.Tag)
                   Assert.Equal(ContentAlignment.MiddleRight, label.TextAlign)
                   Assert.Equal(Color.Red, label.ForeColor)
                   Assert.Equal(Color.Yellow, label.BackColor)
                   ' The font set on the sample box becomes the label's font.
                   Assert.Equal(bold, label.Font)

                   WhenShown("frmTextProp", Sub(f)
                                                Dim dialog As frmTextProp = f
                                                dialog.txtSample.Text = "Changed"
                                                dialog.UcColor2.BackColor = Color.Blue
                                                ' Close discards both the changed text and the
                                                ' changed colour.
                                                dialog.btnClose.PerformClick()
                                            End Sub)
                   main.cmdTextProp.PerformClick()
                   Assert.Equal("Text[Field2]1", label.Tag)
                   Assert.Equal(Color.Yellow, label.BackColor)
               End Sub)
    End Sub

    <Fact>
    Sub ImagePropertiesSetAndClearThePictureOnApplyOnly()
        UI.Run(Sub()
                   Dim main As frmMain = StartWithLayout("Card")
                   AddImage()
                   Dim element As PictureBox = gFormFront.Controls("Image0")
                   gFocusObject = "Image0"
                   Dim picture As New Bitmap(40, 20)
                   WhenShown("frmImageProp", Sub(f)
                                                 ' Apply must assign the very picture object from the
                                                 ' dialog's PictureBox, as Assert.Same checks.
                                                 CType(f, frmImageProp).PictureBox1.Image = picture
                                                 CType(f, frmImageProp).btnApply.PerformClick()
                                             End Sub)
                   main.cmdImageProp.PerformClick()
                   Assert.Same(picture, element.Image)

                   WhenShown("frmImageProp", Sub(f)
                                                 CType(f, frmImageProp).btnImageClear.PerformClick()
                                                 CType(f, frmImageProp).btnClose.PerformClick()
                                             End Sub)
                   ' Clear followed by Close must leave the picture in place.
                   main.cmdImageProp.PerformClick()
                   Assert.Same(picture, element.Image)

                   WhenShown("frmImageProp", Sub(f)
                                                 CType(f, frmImageProp).btnImageClear.PerformClick()
                                                 CType(f, frmImageProp).btnApply.PerformClick()
                                             End Sub)
                   main.cmdImageProp.PerformClick()
                   Assert.Null(element.Image)

                   Dim seen As New List(Of String)
                   ' A real PNG is written to AppDir for the second load.
                   picture.Save(IO.Path.Combine(AppDir, "Picture.png"))
                   WhenShown("frmImageProp", Sub(f)
                                                 ' The first load picks a file that is not a picture,
                                                 ' and its error box is answered and recorded. A
                                                 ' valid PNG is then loaded and applied, keeping its
                                                 ' 40x20 size.
                                                 PickFile(NotAPicture())
                                                 Answer("OK", seen)
                                                 CType(f, frmImageProp).btnLoadImage.PerformClick()
                                                 PickFile(IO.Path.Combine(AppDir, "Picture.png"))
                                                 CType(f, frmImageProp).btnLoadImage.PerformClick()
                                                 CType(f, frmImageProp).btnApply.PerformClick()
                                             End Sub)
                   main.cmdImageProp.PerformClick()
                   Assert.Equal({"Load image failed. "}, seen)
                   Assert.Equal(New Size(40, 20), element.Image.Size)
               End Sub)
    End Sub

    <Fact>
    Sub FacePropertiesTurnTheFaceAndSetItsBackground()
        UI.Run(Sub()
                   Dim main As frmMain = StartWithLayout("Card")
                   CreateBackFace()
                   ' GotFocus on the front makes it the face that cmdFaceProp acts on.
                   Raise(gFormFront, "OnGotFocus", EventArgs.Empty)
                   Dim background As New Bitmap(30, 50)
                   WhenShown("frmFaceProp", Sub(f)
                                                Dim dialog As frmFaceProp = f
                                                ' Each face starts in Landscape.
                                                Assert.Equal("Landscape", dialog.cboOrientation.Text)
                                                dialog.cboOrientation.SelectedItem = "Portrait"
                                                dialog.PictureBox1.Image = background
                                                dialog.btnApply.PerformClick()
                                            End Sub)
                   main.cmdFaceProp.PerformClick()

                   Assert.Equal("Portrait", gFormFront.Tag)
                   ' Portrait makes the face 225x375 and stores Portrait in its Tag, and the back
                   ' face moves to 225 + 46.
                   Assert.Equal(New Size(225, 375), gFormFront.Size)
                   Assert.Same(background, gFormFront.BackgroundImage)
                   Assert.Equal(225 + 46, gFormBack.Left)

                   WhenShown("frmFaceProp", Sub(f)
                                                CType(f, frmFaceProp).btnImageClear.PerformClick()
                                                CType(f, frmFaceProp).btnApply.PerformClick()
                                            End Sub)
                   main.cmdFaceProp.PerformClick()
                   Assert.Null(gFormFront.BackgroundImage)

                   Dim seen As New List(Of String)
                   WhenShown("frmFaceProp", Sub(f)
                                                PickFile(NotAPicture())
                                                Answer("OK", seen)
                                                CType(f, frmFaceProp).btnImageSelect.PerformClick()
                                                CType(f, frmFaceProp).btnApply.PerformClick()
                                            End Sub)
                   main.cmdFaceProp.PerformClick()
                   Assert.Equal({"Load image failed. "}, seen)
                   ' After a failed load, Apply leaves the background cleared.
                   Assert.Null(gFormFront.BackgroundImage)
               End Sub)
    End Sub

    <Fact>
    Sub MagneticTracksTakeFieldsAtTheCaretOnApplyOnly()
        UI.Run(Sub()
                   Dim main As frmMain = StartWithLayout("Card")
                   WhenShown("frmMagProp", Sub(f)
                                               Dim dialog As frmMagProp = f
                                               dialog.rtTrack1.Text = "AB"
                                               ' With the caret at 1 in AB, Field3 goes between the
                                               ' letters, giving A[Field3]B; the empty track 2
                                               ' takes just [Field1].
                                               dialog.rtTrack1.SelectionStart = 1
                                               dialog.cboFields1.SelectedItem = "Field3"
                                               dialog.btnAddFT1.PerformClick()
                                               dialog.cboFields2.SelectedItem = "Field1"
                                               dialog.btnAddFT2.PerformClick()
                                               dialog.rtTrack3.Text = "T3"
                                               ' btnSC applies all three tracks to the main form.
                                               dialog.btnSC.PerformClick()
                                           End Sub)
                   main.cmdMagTrack.PerformClick()
                   Assert.Equal({"A[Field3]B", "[Field1]", "T3"}, {main.MagTrack1, main.MagTrack2, main.MagTrack3})

                   WhenShown("frmMagProp", Sub(f)
                                               CType(f, frmMagProp).rtTrack1.Text = "Other"
                                               CType(f, frmMagProp).btnClose.PerformClick()
                                           End Sub)
                   main.cmdMagTrack.PerformClick()
                   ' Close keeps track 1 as it was last applied.
                   Assert.Equal("A[Field3]B", main.MagTrack1)
               End Sub)
    End Sub
End Class
