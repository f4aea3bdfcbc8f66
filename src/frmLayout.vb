''' <summary>
''' Editing form for one face, told apart by its Text ("Front" or another face) and by its Tag
''' (orientation). Named non-panel controls added to it get a MouseDown hook that records the
''' clicked control in gFocusObject, which the Properties menu item uses to pick a dialog.
''' SetOrientation sizes and places the face and repaints its dotted grid, going on from the front
''' face to gFormBack. RenderDB fills text controls from their Tag templates through renderText,
''' using frmMain.arFields, and on the front face also fills the magnetic stripe tracks.
''' </summary>
Public Class frmLayout
    Public BackImage As String = "(none)"
    Public objCount As Integer = 0      ' HOLDS # OF CONTROLS ADDED TO PANEL
    Public cCMS As New clsControlMoveSize

    Private Sub frmLayout_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
        ' Panels and unnamed controls are skipped. Every other control reports its name on
        ' MouseDown, and only names starting with Text or Image get the Properties menu.
        If Not e.Control.Name.StartsWith("pnl") And Not e.Control.Name = "" Then
            AddHandler e.Control.MouseDown, AddressOf Control_Focused
            If e.Control.Name.StartsWith("Text") Then
                e.Control.ContextMenuStrip = cmsProperty
            ElseIf e.Control.Name.StartsWith("Image") Then
                e.Control.ContextMenuStrip = cmsProperty
            End If
            ' The grid panel is pushed behind each new control so layers stay visible above it.
            pnlFace.SendToBack()
        End If
    End Sub

    Private Sub frmLayout_ControlRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlRemoved
        If e.Control.Name.StartsWith("Text") Or e.Control.Name.StartsWith("Image") Then
            RemoveHandler e.Control.MouseDown, AddressOf Control_Focused
        End If
    End Sub

    Private Sub frmLayout_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        ' Mono raises no Leave on the face that loses the focus, so the other faces' panels are
        ' hidden here too: only the focused face shows its panel.
        For Each face As frmLayout In MdiParent.MdiChildren
            If face IsNot Me Then face.pnlFace.Visible = False
        Next
        pnlFace.Visible = True
        gFocusFace = Me.Text
    End Sub

    Private Sub frmLayout_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        pnlFace.Visible = False
    End Sub

    Private Sub frmLayout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetOrientation()
    End Sub
    Private Sub frmLayout_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        If cCMS.IsVisible Then cCMS.Remove(True)
    End Sub
    Public Sub SetOrientation()
        ' The front face sits at x 41. Any other face starts at the front's width plus 46, which
        ' leaves a 5-pixel gap right of the front face.
        If Me.Text = "Front" Then
            Me.Location = New Point(41, 5)
        Else
            Me.Location = New Point(gFormFront.Width + 46, 5)
        End If
        ' Tag selects the size: Portrait gives 225 by 375, anything else 375 by 225, with the
        ' panel matching the form.
        If Me.Tag = "Portrait" Then
            Me.Width = 225
            Me.Height = 375
            pnlFace.Width = 225
            pnlFace.Height = 375
        Else
            Me.Width = 375
            Me.Height = 225
            pnlFace.Width = 375
            pnlFace.Height = 225
        End If
        ' Resizing the front changes its width, so the back face is laid out again to keep its x
        ' position beside it.
        If Me.Text = "Front" And gFormBack IsNot Nothing Then
            gFormBack.SetOrientation()
        End If
        PaintGrid()
    End Sub
    Public Sub DeleteLayer(ByVal strName As String)
        Dim ctrl As Control
        ' Exit For after the removal is required, because continuing a For Each over Controls
        ' after removing from it would throw.
        For Each ctrl In Me.Controls
            If ctrl.Name = strName Then
                Me.Controls.Remove(ctrl)
                If cCMS.IsVisible Then cCMS.Remove(True)
                ctrl.Dispose()
                Exit For
            End If
        Next
    End Sub
    Public Sub Bring2Front(ByVal strName As String)
        Dim ctrl As Control
        For Each ctrl In Me.Controls
            If ctrl.Name = strName Then
                ctrl.BringToFront()
                Exit For
            End If
        Next
    End Sub
    Private Sub PaintGrid()
        Dim i As Integer, j As Integer
        ' The previous grid bitmap is disposed before a new one, sized to the panel, replaces it.
        If bmpBGND IsNot Nothing Then bmpBGND.Dispose()
        bmpBGND = New Bitmap(pnlFace.Width, pnlFace.Height)
        Dim dc As Graphics = Graphics.FromImage(bmpBGND)
        Dim p As New Pen(Color.DarkGray, 1)

        p.DashStyle = Drawing2D.DashStyle.Dot
        ' Dotted lines are drawn every 12 pixels across and down the panel, e.g. a 375-wide panel
        ' gets vertical lines at 12, 24, up to 372.
        For i = 1 To pnlFace.Width / 12
            For j = 1 To pnlFace.Height / 12
                dc.DrawLine(p, i * 12, 0, i * 12, pnlFace.Height)
                dc.DrawLine(p, 0, j * 12, pnlFace.Width, j * 12)
            Next
        Next
        p.Dispose()
        dc.Dispose()
        pnlFace.BackgroundImage = bmpBGND
    End Sub
    Public Sub Control_Focused(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The type name is the fallback. Labels and PictureBoxes store their own Name instead,
        ' which tsmiProperties_Click matches against Text or Image.
        gFocusObject = sender.GetType.Name
        Select Case sender.GetType.Name
            Case "Label"
                gFocusObject = sender.Name
            Case "PictureBox"
                gFocusObject = sender.Name
        End Select
    End Sub
    Private bmpBGND As Bitmap
    Private Sub pnlFace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlFace.Click
        gFocusObject = ""
        If cCMS.IsVisible Then cCMS.Remove(True)
    End Sub

    Private Sub cmsProperty_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsProperty.Opening

    End Sub

    Private Sub tsmiProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiProperties.Click
        ' The dialog is chosen by substring, so a control named e.g. Text3 opens the text dialog
        ' and Image1 the image dialog. Anything else opens nothing.
        If gFocusObject.Contains("Text") Then
            frmTextProp.ShowDialog()
        ElseIf gFocusObject.Contains("Image") Then
            frmImageProp.ShowDialog()
        End If
    End Sub

    Private Sub frmLayout_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' THIS CREATES ROUND EDGED FORMS
        Dim gpCorner As New Drawing2D.GraphicsPath
        gpCorner.StartFigure()
        ' The outline is a rounded rectangle with 20-pixel arcs at each corner joined by straight
        ' edges, and the form is clipped to it. The old region is disposed only after the new one
        ' is assigned.
        gpCorner.AddArc(New Rectangle(0, 0, 20, 20), 180, 90)
        gpCorner.AddLine(20, 0, Me.Width - 20, 0)
        gpCorner.AddArc(New Rectangle(Me.Width - 21, 0, 20, 20), -90, 90)
        gpCorner.AddLine(Me.Width, 20, Me.Width, Me.Height - 20)
        gpCorner.AddArc(New Rectangle(Me.Width - 21, Me.Height - 21, 20, 20), 0, 90)
        gpCorner.AddLine(Me.Width - 20, Me.Height, 20, Me.Height)
        gpCorner.AddArc(New Rectangle(0, Me.Height - 21, 20, 20), 90, 90)

        gpCorner.CloseFigure()
        Dim rgnOld As Region = Me.Region
        Me.Region = New Region(gpCorner)
        If rgnOld IsNot Nothing Then rgnOld.Dispose()
        gpCorner.Dispose()
        Me.BackColor = Color.White
    End Sub
    Public Sub RenderDB()
        Dim Ctrl As Control
        For Each Ctrl In Me.Controls
            ' Each text control keeps its template in Tag, so rendering never overwrites the
            ' source, e.g. Tag "Hi [Field1]" with arFields(0) = "X" shows "Hi X".
            If Ctrl.Name.Contains("Text") Then
                Ctrl.Text = renderText(Ctrl.Tag)
            End If
        Next
        If Me.Text = "Front" Then
            Dim strTrackx As String = renderText(frmMain.MagTrack1)
            ' Rendered tracks are cut to 74, 35 and 102 characters for tracks 1, 2 and 3.
            If strTrackx.Length > 74 Then strTrackx = strTrackx.Substring(0, 74)
            gMagneticStripe.Track1 = strTrackx
            strTrackx = renderText(frmMain.MagTrack2)
            If strTrackx.Length > 35 Then strTrackx = strTrackx.Substring(0, 35)
            gMagneticStripe.Track2 = strTrackx
            strTrackx = renderText(frmMain.MagTrack3)
            If strTrackx.Length > 102 Then strTrackx = strTrackx.Substring(0, 102)
            gMagneticStripe.Track3 = strTrackx
        End If
    End Sub

    Private Function renderText(ByVal ctrlText As String) As String
        Dim lStart As Integer
        Dim lEnd As Integer
        Dim strReturn As String = ctrlText
        ' GET ENCAPSULATED OBJECT
        Dim strTag As String
        Dim strValue As String
        Dim strField As String
        ' InStr positions are 1-based, so Substring(lStart, lEnd - lStart - 1) takes exactly the
        ' text between the brackets: in "A[Field2]B", [ is at 2 and ] at 9, giving Field2.
        lStart = InStr(strReturn, "[")
        ' The closing bracket is looked for after the opening one.
        lEnd = InStr(lStart + 1, strReturn, "]")
        While lStart > 0 And lEnd > 0
            strTag = strReturn.Substring(lStart, lEnd - lStart - 1)
            Dim cnt As Integer
            strField = strTag.Replace("Field", "")
            ' The leading "0" lets an empty remainder parse as zero; a remainder that is not a
            ' number gives zero too. Field numbers are 1-based, so Field2 reads arFields(1).
            Integer.TryParse("0" & strField, cnt)
            strValue = ""
            If frmMain.arFields Is Nothing Then
                strValue = ""
            Else
                If cnt > frmMain.arFields.Length Or cnt = 0 Then
                    ' SOME FIELDS ARE STATIC
                    strValue = ""
                Else
                    strValue = frmMain.arFields(cnt - 1)
                End If
            End If
            ' Every occurrence of the same tag is replaced at once, and the search restarts from
            ' the beginning of the string, so the loop ends when no bracket pair remains.
            strReturn = strReturn.Replace("[" & strTag & "]", strValue)
            lStart = InStr(strReturn, "[")
            lEnd = InStr(lStart + 1, strReturn, "]")
        End While
        Return strReturn
    End Function
End Class
