''' <summary>
''' Creates and saves the text, image and camera elements placed on the front and back layout forms.
''' Each Add routine either makes a fresh, auto-named control (strProperties "New") or rebuilds a
''' saved one from g_xmlLayout keys under the prefix strProperties. It then adds the control to the
''' form chosen by gFocusFace and passes it to that form's cCMS.WireControl. The Save routines write
''' the same keys as strFace &amp; name &amp; suffix, so passing that prefix plus the name to the
''' matching Add routine restores the control. Location and ElementSize are kept as "x,y" and "w,h"
''' text.
''' </summary>
Module modElements

#Region "Element Generation"

    Public Sub AddText(Optional ByVal strProperties As String = "New")

        ' No face has focus, so there is no form to add to; nothing is created.
        If gFocusFace = "" Then Exit Sub

        Dim ctrlText As Label

        Try
            ctrlText = New Label
            ctrlText.AutoSize = False
            ctrlText.BorderStyle = BorderStyle.None
            ' Any value other than "Front" sends the control to the back form.
            If gFocusFace = "Front" Then
                If strProperties = "New" Then
                    ' The per-form counter gives new names: with objCount 2 it becomes 3 and the
                    ' label is named "Text3".
                    gFormFront.objCount += 1
                    ctrlText.Name = "Text" & gFormFront.objCount
                Else
                    ' The name is the text after the last dot, e.g. "Front.Text3" gives "Text3";
                    ' with no dot, LastIndexOf returns -1 and the whole string is used.
                    ctrlText.Name = strProperties.Substring(strProperties.LastIndexOf("."c) + 1)
                End If
                gFormFront.Controls.Add(ctrlText)
                gFormFront.cCMS.WireControl(ctrlText)
            Else
                If strProperties = "New" Then
                    gFormBack.objCount += 1
                    ctrlText.Name = "Text" & gFormBack.objCount
                Else
                    ctrlText.Name = strProperties.Substring(strProperties.LastIndexOf("."c) + 1)
                End If
                gFormBack.Controls.Add(ctrlText)
                gFormBack.cCMS.WireControl(ctrlText)
            End If

            If strProperties = "New" Then
                ctrlText.BackColor = Color.White
                ctrlText.TextAlign = ContentAlignment.MiddleCenter
                ctrlText.Text = ctrlText.Name
            Else
                ctrlText.Location = PointFromString(g_xmlLayout(strProperties & ".Location"))
                ' ElementSize is stored as "w,h", parsed as a Point and converted to a Size.
                ctrlText.Size = CType(PointFromString(g_xmlLayout(strProperties & ".ElementSize")), Size)
                ctrlText.Text = g_xmlLayout(strProperties & ".Text")
                ' Colours are stored by Color2String, matching SaveTextControl.
                ctrlText.BackColor = ColorFromString(g_xmlLayout(strProperties & ".BackColor"))
                ctrlText.Font = FontFromString(g_xmlLayout(strProperties & ".ElementFont"))
                ctrlText.ForeColor = ColorFromString(g_xmlLayout(strProperties & ".ForeColor"))
                ' TextAlign was saved as the enum's integer value and is converted back
                ' implicitly.
                ctrlText.TextAlign = CInt(g_xmlLayout(strProperties & ".TextAlign"))
            End If

            ' SaveTextControl writes the Tag, not Text, so the Tag holds the text that gets saved.
            ctrlText.Tag = ctrlText.Text

        Catch ex As Exception
            ' Any failure while building or loading shows the message and returns; AddImage and
            ' AddCam have no such handler, so their exceptions reach the caller.
            MsgBox(ex.Message)
            Exit Sub
        End Try

    End Sub
    Public Sub AddImage(Optional ByVal strProperties As String = "New")

        If gFocusFace = "" Then Exit Sub

        Dim ctrlImage As New PictureBox

        ctrlImage.SizeMode = PictureBoxSizeMode.StretchImage

        If gFocusFace = "Front" Then
            ' This name is built from the count before it is incremented; for a saved element it
            ' is replaced on the next branch.
            ctrlImage.Name = "Image" & gFormFront.objCount
            If strProperties = "New" Then
                gFormFront.objCount += 1
            Else
                ctrlImage.Name = strProperties.Substring(strProperties.LastIndexOf("."c) + 1)
            End If
            gFormFront.Controls.Add(ctrlImage)
            gFormFront.cCMS.WireControl(ctrlImage)

        Else
            If strProperties = "New" Then
                gFormBack.objCount += 1
                ctrlImage.Name = "Image" & gFormBack.objCount
            Else
                ctrlImage.Name = strProperties.Substring(strProperties.LastIndexOf("."c) + 1)
            End If
            gFormBack.Controls.Add(ctrlImage)
            gFormBack.cCMS.WireControl(ctrlImage)

        End If

        If strProperties = "New" Then
            ctrlImage.BackColor = Color.Transparent
        Else
            ctrlImage.Location = PointFromString(g_xmlLayout(strProperties & ".Location"))
            ctrlImage.Size = CType(PointFromString(g_xmlLayout(strProperties & ".ElementSize")), Size)
            ' An empty ImageFile value means the element was saved with no picture.
            If g_xmlLayout(strProperties & ".ImageFile") <> "" Then
                ' Text2Image turns the stored text back into the image that Image2Text produced on
                ' save.
                ctrlImage.Image = Text2Image(g_xmlLayout(strProperties & ".ImageFile"))
            Else
                If ctrlImage.Image IsNot Nothing Then ctrlImage.Image = Nothing
            End If
        End If

    End Sub
    Public Sub AddCam(Optional ByVal strProperties As String = "New")

        If gFocusFace = "" Then Exit Sub

        Dim ctrlCam As New PictureBox

        ctrlCam.SizeMode = PictureBoxSizeMode.StretchImage
        If gFocusFace = "Front" Then
            ctrlCam.Name = "Cami" & gFormFront.objCount
            If strProperties = "New" Then
                gFormFront.objCount += 1
            Else
                ctrlCam.Name = strProperties.Substring(strProperties.LastIndexOf("."c) + 1)
            End If

            gFormFront.Controls.Add(ctrlCam)
            gFormFront.cCMS.WireControl(ctrlCam)
        Else
            If strProperties = "New" Then
                gFormBack.objCount += 1
                ctrlCam.Name = "Cami" & gFormBack.objCount
            Else
                ctrlCam.Name = strProperties.Substring(strProperties.LastIndexOf("."c) + 1)
            End If
            gFormBack.Controls.Add(ctrlCam)
            gFormBack.cCMS.WireControl(ctrlCam)
        End If

        ' A new camera element keeps the default location and size.
        If strProperties = "New" Then
        Else
            ctrlCam.Location = PointFromString(g_xmlLayout(strProperties & ".Location"))
            ctrlCam.Size = CType(PointFromString(g_xmlLayout(strProperties & ".ElementSize")), Size)
        End If

        ' Every camera element, new or loaded, shows the image from frmMain.lblMisc, centred, as
        ' its background.
        ctrlCam.BackgroundImage = My.Forms.frmMain.lblMisc.Image
        ctrlCam.BackgroundImageLayout = ImageLayout.Center

    End Sub

#End Region

#Region "Save/Capture Control XML"

    ''' <summary>
    ''' Writes one key per property under strFace &amp; name, each in the form that AddText reads
    ''' back.
    ''' </summary>
    Public Sub SaveTextControl(ByVal strFace As String, ByVal ctrlText As Label)

        g_xmlLayout(strFace & ctrlText.Name & ".Location") = ctrlText.Location.X & "," & ctrlText.Location.Y
        g_xmlLayout(strFace & ctrlText.Name & ".ElementSize") = ctrlText.Size.Width & "," & ctrlText.Size.Height
        g_xmlLayout(strFace & ctrlText.Name & ".Text") = CStr(ctrlText.Tag)
        g_xmlLayout(strFace & ctrlText.Name & ".BackColor") = Color2String(ctrlText.BackColor)
        g_xmlLayout(strFace & ctrlText.Name & ".ElementFont") = Font2String(ctrlText.Font)
        g_xmlLayout(strFace & ctrlText.Name & ".ForeColor") = Color2String(ctrlText.ForeColor)
        g_xmlLayout(strFace & ctrlText.Name & ".TextAlign") = CStr(CInt(ctrlText.TextAlign))

    End Sub
    Public Sub SaveImageControl(ByVal strFace As String, ByVal ctrlImage As PictureBox)

        g_xmlLayout(strFace & ctrlImage.Name & ".Location") = ctrlImage.Location.X & "," & ctrlImage.Location.Y
        g_xmlLayout(strFace & ctrlImage.Name & ".ElementSize") = ctrlImage.Size.Width & "," & ctrlImage.Size.Height
        ' An empty string is written when there is no image, which AddImage treats as no picture.
        If ctrlImage.Image Is Nothing Then
            g_xmlLayout(strFace & ctrlImage.Name & ".ImageFile") = ""
        Else
            g_xmlLayout(strFace & ctrlImage.Name & ".ImageFile") = Image2Text(ctrlImage.Image)
        End If

    End Sub
    ''' <summary>
    ''' Only position and size are stored, because AddCam restores nothing else.
    ''' </summary>
    Public Sub SaveCamControl(ByVal strFace As String, ByVal ctrlCam As PictureBox)

        g_xmlLayout(strFace & ctrlCam.Name & ".Location") = ctrlCam.Location.X & "," & ctrlCam.Location.Y
        g_xmlLayout(strFace & ctrlCam.Name & ".ElementSize") = ctrlCam.Size.Width & "," & ctrlCam.Size.Height

    End Sub

#End Region

End Module
