' Builds, saves and reloads card layouts made of one or two MDI child faces, Front and an optional
' Back, each a frmLayout. SaveLayout flattens frmMain's printer and data settings, each face's
' orientation, object count and background, and every Text, Imag or Cami control into keyed
' entries of a fresh clsXML file under Layouts. LoadLayout walks those entries back in the same
' order and rebuilds each face before its controls, so the write order in SaveLayout and the row
' skips in LoadLayout must stay in step. Both end with SetListenerValues, which refreshes gIP and
' gPort from TXPrinter.
Imports System.IO

Module modLayout

    ''' <summary>
    ''' Starts an empty layout: the name becomes gCurrLayout, a fresh Front face replaces any open
    ''' one, and an open Back face is disposed. Failures go to ErrorLog rather than being raised.
    ''' </summary>
    Public Sub CreateNewLayout(ByVal LayoutName As String)
        Try
            gCurrLayout = LayoutName
            CreateFrontFace()
            If Not gFormBack Is Nothing Then gFormBack.Dispose()
            frmMain.Text = "Capture Print (" & gCurrLayout & ")"
        Catch ex As Exception
            ErrorLog("CreateNewLayout !" & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces any open Front face with a new MDI child of frmMain that is shown at once. The old
    ''' form is disposed first, so only one front face exists. The Tag holds the orientation, which
    ''' stays Landscape until a loaded layout sets it.
    ''' </summary>
    Public Sub CreateFrontFace()
        If Not gFormFront Is Nothing Then
            gFormFront.Dispose()
            gFormFront = Nothing
        End If
        gFormFront = New frmLayout
        gFormFront.MdiParent = frmMain
        gFormFront.Tag = "Landscape"
        gFormFront.Text = "Front"
        gFormFront.Show()
    End Sub
    ''' <summary>
    ''' Does the same as CreateFrontFace, but for gFormBack, with the title Back.
    ''' </summary>
    Public Sub CreateBackFace()
        If Not gFormBack Is Nothing Then
            gFormBack.Dispose()
            gFormBack = Nothing
        End If
        gFormBack = New frmLayout
        gFormBack.MdiParent = frmMain
        gFormBack.Tag = "Landscape"
        gFormBack.Text = "Back"
        gFormBack.Show()
    End Sub

    ''' <summary>
    ''' Rewrites the current layout file from scratch. The old file is deleted and the clsXML is
    ''' loaded with False, as LoadXMLConfig does when no file exists, so nothing from the earlier
    ''' save is carried over. With prompt left True a confirmation box is shown, and errors go to
    ''' ErrorLog only.
    ''' </summary>
    Public Sub SaveLayout(Optional ByVal prompt As Boolean = True)


        Try
            g_xmlLayout = New clsXML
            Dim sPath As String = gAppPath & "Layouts\" & gCurrLayout & ".layout"
            If Not Directory.Exists(gAppPath & "Layouts\") Then Directory.CreateDirectory(gAppPath & "Layouts\")
            If Directory.Exists(gAppPath & "Layouts\") Then
                If File.Exists(sPath) Then IO.File.Delete(sPath)
            End If
            g_xmlLayout.XMLPath = sPath
            g_xmlLayout.LoadXML(gCurrLayout, False)
            ' These twelve top-level keys must stay first and together, and their number must not
            ' change. On meeting the first row without a dot, LoadLayout reads all twelve by name
            ' and then skips 12 rows.
            g_xmlLayout("TXPrinter") = frmMain.TXPrinter
            g_xmlLayout("IDPrinter") = frmMain.IDPrinter
            g_xmlLayout("IDPrinterBrand") = frmMain.IDPrinterBrand
            g_xmlLayout("Filters") = frmMain.Filters
            g_xmlLayout("DataStart") = frmMain.DataStart
            g_xmlLayout("Separator") = frmMain.Separator
            g_xmlLayout("FixedLength") = frmMain.FixedLength
            g_xmlLayout("DataEnd") = frmMain.DataEnd
            g_xmlLayout("MagTrack1") = frmMain.MagTrack1
            g_xmlLayout("MagTrack2") = frmMain.MagTrack2
            g_xmlLayout("MagTrack3") = frmMain.MagTrack3

            g_xmlLayout("BackFace") = frmMain.BackFace

            'Front Face
            g_xmlLayout("Front.FaceOrientation") = gFormFront.Tag
            ' These keys, together with Front.FaceOrientation, make up the three face keys.
            ' LoadLayout reads them by name when it meets the first Front row, then skips 3 rows.
            g_xmlLayout("Front.objCount") = gFormFront.objCount
            If gFormFront.BackgroundImage Is Nothing Then
                g_xmlLayout("Front.Image") = ""
            Else
                ' The background is stored as base64 PNG text. An empty string marks no image, and
                ' LoadLayout checks for it before decoding.
                g_xmlLayout("Front.Image") = Image2Text(gFormFront.BackgroundImage)
            End If
            For Each cControl As Control In gFormFront.Controls
                If cControl.Name <> "" Then
                    ' Controls are told apart by the first four characters of their names, and
                    ' unnamed or other controls are not saved. The writer for each kind sets how
                    ' many keys a control adds, and LoadLayout expects 7 for Text, 3 for Imag and
                    ' 2 for Cami.
                    Select Case Left(cControl.Name, 4)
                        Case "Text"
                            SaveTextControl("Front.Text.", cControl)
                        Case "Imag"
                            SaveImageControl("Front.Imag.", cControl)
                        Case "Cami"
                            SaveCamControl("Front.Cami.", cControl)

                    End Select
                End If
            Next
            ' The Back face is written only when frmMain.BackFace is set, and always after every
            ' Front key. LoadLayout relies on that order to build the back face after the front
            ' face.
            If frmMain.BackFace Then
                g_xmlLayout("Back.FaceOrientation") = gFormBack.Tag
                g_xmlLayout("Back.objCount") = gFormBack.objCount
                If gFormBack.BackgroundImage Is Nothing Then
                    g_xmlLayout("Back.Image") = ""
                Else
                    g_xmlLayout("Back.Image") = Image2Text(gFormBack.BackgroundImage)
                End If

                For Each cControl As Control In gFormBack.Controls
                    If cControl.Name <> "" Then
                        Select Case Left(cControl.Name, 4)
                            Case "Text"
                                SaveTextControl("Back.Text.", cControl)
                            Case "Imag"
                                SaveImageControl("Back.Imag.", cControl)
                            Case "Cami"
                                SaveCamControl("Back.Cami.", cControl)
                        End Select
                    End If
                Next
            End If
            g_xmlLayout.SaveXML()

            ' Refreshes gIP and gPort from the TXPrinter value that was just stored.
            SetListenerValues()
            If prompt Then MsgBox(gCurrLayout & " successfully saved.")
        Catch ex As Exception
            ErrorLog("SaveLayout !" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the layout named by gLayout2Open, which becomes gCurrLayout, after discarding both
    ''' open faces. Rows of the key table are used in the order SaveLayout wrote them. Instead of
    ''' looking keys up one at a time, X jumps past each group by its known size.
    ''' </summary>
    Public Sub LoadLayout()
        Try
            g_xmlLayout = New clsXML
            Dim sPath As String = gAppPath & "Layouts\"
            gCurrLayout = gLayout2Open
            Dim sFile As String = sPath & gCurrLayout & ".layout"
            Dim strTemp() As String
            g_xmlLayout.XMLPath = sFile
            g_xmlLayout.LoadXML(gCurrLayout)
            If Not gFormBack Is Nothing Then gFormBack.Dispose()
            If Not gFormFront Is Nothing Then gFormFront.Dispose()

            Dim dtLayout As DataTable = g_xmlLayout.GetDataTable
            Dim X As Integer = 0
            Dim sActive As String = ""

            While X < dtLayout.Rows.Count

                ' Column 0 holds the key name, and the number of its dot-separated parts picks the
                ' branch. One part means the global settings, two mean a face setting, and three
                ' or more mean a control.
                Dim strAttributeName As String = dtLayout.Rows(X)(0)
                strTemp = strAttributeName.Split(".")
                If strTemp.Length = 1 Then
                    frmMain.TXPrinter = g_xmlLayout("TXPrinter")
                    frmMain.IDPrinter = g_xmlLayout("IDPrinter")
                    frmMain.IDPrinterBrand = g_xmlLayout("IDPrinterBrand")
                    frmMain.Filters = g_xmlLayout("Filters")
                    frmMain.DataStart = g_xmlLayout("DataStart")
                    frmMain.Separator = g_xmlLayout("Separator")
                    frmMain.FixedLength = g_xmlLayout("FixedLength")
                    frmMain.DataEnd = g_xmlLayout("DataEnd")
                    frmMain.MagTrack1 = g_xmlLayout("MagTrack1")
                    frmMain.MagTrack2 = g_xmlLayout("MagTrack2")
                    frmMain.MagTrack3 = g_xmlLayout("MagTrack3")
                    frmMain.BackFace = g_xmlLayout("BackFace")
                    ' Worked example: a front-only layout with one Text control has rows 0-11
                    ' global, rows 12-14 the front face keys and rows 15-21 the control. X steps
                    ' 0, 12, 15, 22, and the loop ends when it reaches Rows.Count of 22.
                    X += 12
                Else
                    Select Case strTemp(0)
                        Case "Front"
                            ' The first Front row, which is Front.FaceOrientation as saved,
                            ' creates the face and reads its three face keys by name. Any later
                            ' Front row is a control.
                            If sActive = "" Then
                                CreateFrontFace()
                                gFormFront.Tag = g_xmlLayout("Front.FaceOrientation")
                                ' The face was shown, and sized, before its orientation was known.
                                gFormFront.SetOrientation()
                                gFormFront.objCount = g_xmlLayout("Front.objCount")

                                If g_xmlLayout("Front.Image") <> "" Then
                                    gFormFront.BackImage = "Image"
                                    gFormFront.BackgroundImage = Text2Image(g_xmlLayout("Front.Image"))
                                End If
                                X += 3
                                sActive = "Front"
                                ' Processes pending window messages so the newly shown face
                                ' settles before controls are added to it.
                                Application.DoEvents()
                            Else
                                ' gFocusFace is set to this face before each Add call. The call
                                ' gets only the control's key prefix, rebuilt from the first three
                                ' parts: Front, Text and P give Front.Text.P.
                                gFocusFace = "Front"
                                Select Case strTemp(1)
                                    Case "Text"
                                        AddText(strTemp(0) & "." & strTemp(1) & "." & strTemp(2))
                                        X += 7
                                    Case "Imag"
                                        X += 3
                                        AddImage(strTemp(0) & "." & strTemp(1) & "." & strTemp(2))
                                    Case "Cami"
                                        X += 2
                                        AddCam(strTemp(0) & "." & strTemp(1) & "." & strTemp(2))
                                End Select
                            End If


                        Case "Back"
                            ' Only the first Back row after Front rows creates the Back face,
                            ' matching SaveLayout writing the back after the whole front. Further
                            ' Back rows add controls.
                            If sActive = "Front" Then
                                CreateBackFace()
                                gFormBack.Tag = g_xmlLayout("Back.FaceOrientation")
                                gFormBack.SetOrientation()
                                gFormBack.objCount = g_xmlLayout("Back.objCount")


                                If g_xmlLayout("Back.Image") <> "" Then
                                    gFormBack.BackImage = "Image"
                                    gFormBack.BackgroundImage = Text2Image(g_xmlLayout("Back.Image"))

                                End If
                                X += 3
                                sActive = "Back"
                            Else
                                gFocusFace = "Back"
                                Select Case strTemp(1)
                                    Case "Text"
                                        AddText(strTemp(0) & "." & strTemp(1) & "." & strTemp(2))
                                        X += 7
                                    Case "Imag"
                                        X += 3
                                        AddImage(strTemp(0) & "." & strTemp(1) & "." & strTemp(2))
                                    Case "Cami"
                                        AddCam(strTemp(0) & "." & strTemp(1) & "." & strTemp(2))
                                        X += 2

                                End Select
                            End If
                    End Select
                End If
            End While
            frmMain.Text = "CapturePrint v" & Application.ProductVersion & " (" & gCurrLayout & ")"
            SetListenerValues()
        Catch ex As Exception
            ErrorLog("LoadLayout !" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the open layout under a new name, after confirming before overwriting an existing file
    ''' under Layouts; answering No leaves everything unchanged. The content comes from SaveLayout,
    ''' which rebuilds the file from the open faces, so gCurrLayout must be switched before that
    ''' call.
    ''' </summary>
    Public Sub SaveAsLayout(ByVal LayoutName As String)
        Try
            If My.Computer.FileSystem.FileExists(gAppPath & "Layouts\" & LayoutName & ".layout") Then
                Dim retval2 As Integer
                retval2 = MessageBox.Show("File: " & LayoutName + vbCrLf + "Do you want to replace?", "Warning", MessageBoxButtons.YesNo)
                If retval2 = DialogResult.No Then Exit Sub
            End If
            Dim sourcefile = gAppPath & gCurrLayout & ".layout"
            Dim destfile = gAppPath & LayoutName & ".layout"
            If File.Exists(sourcefile) Then File.Copy(sourcefile, destfile, True)

            gCurrLayout = LayoutName
            ' SaveLayout catches and logs its own errors, so a failed save never reaches this
            ' Catch and shows no failure box.
            SaveLayout()


            frmMain.Text = "Capture Print (" & gCurrLayout & ")"
        Catch ex As Exception
            ErrorLog("SaveAsLayout !" & ex.Message)
            MsgBox("Rename layout failed!")
        End Try
    End Sub


End Module
