''' <summary>
''' Edits the text, font, colors and horizontal alignment of one label on a layout form through a
''' preview text box. Load picks the front layout form when its face panel is visible, otherwise the
''' back one, then finds the label keyed by gFocusObject. It copies that label's properties into
''' txtSample. Every later edit changes only txtSample until Apply copies the preview back to the
''' label and closes. bLoading is held true during Load so change handlers ignore the values Load
''' sets.
''' </summary>
Public Class frmTextProp
    Private frmTemp As frmLayout
    Private lblTemp As Label
    Dim bLoading As Boolean = False
    Private Sub frmTextProp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bLoading = True
        If gFormFront.pnlFace.Visible = True Then
            frmTemp = gFormFront
        Else
            frmTemp = gFormBack
        End If
        lblTemp = CType(frmTemp.Controls.Item(gFocusObject), Label)
        ' The preview shows the label's Tag rather than its Text, and Apply writes the edited text
        ' to both.
        txtSample.Text = CStr(lblTemp.Tag)
        txtSample.Font = lblTemp.Font
        txtSample.BackColor = lblTemp.BackColor
        txtSample.ForeColor = lblTemp.ForeColor

        ' Only the three middle-row alignments are mapped; any other alignment leaves the preview
        ' and the combo at their defaults.
        Select Case lblTemp.TextAlign
            Case Drawing.ContentAlignment.MiddleCenter
                txtSample.TextAlign = HorizontalAlignment.Center
                cboTextAlign.Text = "Center"
            Case Drawing.ContentAlignment.MiddleLeft
                txtSample.TextAlign = HorizontalAlignment.Left
                cboTextAlign.Text = "Left"
            Case Drawing.ContentAlignment.MiddleRight
                txtSample.TextAlign = HorizontalAlignment.Right
                cboTextAlign.Text = "Right"
        End Select
        UcColor1.Button1.uProperties.BackColor = txtSample.ForeColor
        UcColor2.Button1.uProperties.BackColor = txtSample.BackColor
        bLoading = False
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        lblTemp.Text = txtSample.Text
        lblTemp.Tag = txtSample.Text
        lblTemp.Font = txtSample.Font
        lblTemp.BackColor = txtSample.BackColor
        lblTemp.ForeColor = txtSample.ForeColor

        ' Only the middle row is written back, so a top or bottom aligned label ends up middle
        ' aligned after Apply.
        Select Case txtSample.TextAlign
            Case HorizontalAlignment.Center
                lblTemp.TextAlign = Drawing.ContentAlignment.MiddleCenter
            Case HorizontalAlignment.Left
                lblTemp.TextAlign = Drawing.ContentAlignment.MiddleLeft
            Case HorizontalAlignment.Right
                lblTemp.TextAlign = Drawing.ContentAlignment.MiddleRight
        End Select

        Me.Close()
    End Sub

    Private Sub cboTextAlign_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTextAlign.SelectedIndexChanged
        ' Load sets cboTextAlign.Text, which can raise this event; the guard skips that case.
        If bLoading = True Then Exit Sub
        Select Case cboTextAlign.Text
            Case "Center"
                txtSample.TextAlign = HorizontalAlignment.Center
            Case "Left"
                txtSample.TextAlign = HorizontalAlignment.Left
            Case "Right"
                txtSample.TextAlign = HorizontalAlignment.Right
        End Select

    End Sub

    Private Sub btnAddFT1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFT1.Click
        ' A blank or whitespace-only field name inserts nothing.
        If Trim(cboFields1.Text) = "" Then
            Exit Sub
        End If
        Dim strF As String
        strF = txtSample.Text
        ' The bracketed field name is inserted at the caret, e.g. text "Hi " with the caret at 3
        ' and field Name gives "Hi [Name]".
        strF = strF.Insert(txtSample.SelectionStart, "[" & cboFields1.Text & "]")
        txtSample.Text = strF

    End Sub

    Private Sub btnFontSelect_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFontSelect.Click
        Dim bOK As DialogResult = FontDialog1.ShowDialog
        If bOK = Windows.Forms.DialogResult.OK Then
            txtSample.Font = FontDialog1.Font
        End If
    End Sub

    Private Sub UcColor1_BackColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UcColor1.BackColorChanged
        If bLoading = True Then Exit Sub
        ' UcColor1 drives the fore color and UcColor2 the back color, matching how Load seeds
        ' them.
        txtSample.ForeColor = UcColor1.BackColor
    End Sub

    Private Sub UcColor2_BackColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UcColor2.BackColorChanged
        If bLoading = True Then Exit Sub
        txtSample.BackColor = UcColor2.BackColor
    End Sub

End Class
