''' <summary>
''' Lets the user edit three magnetic-track templates held in frmMain's MagTrack1 to MagTrack3. On
''' load each value is copied into its own rich text box, and the combo box beside each box inserts
''' bracketed field names into that track. The edits are written back to frmMain only by btnSC, so
''' closing through btnClose discards them.
''' </summary>
Public Class frmMagProp
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmMagProp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.rtTrack1.Text = frmMain.MagTrack1
        Me.rtTrack2.Text = frmMain.MagTrack2
        Me.rtTrack3.Text = frmMain.MagTrack3
    End Sub

    Private Sub btnAddFT1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFT1.Click
        Dim tmpstr As String
        ' A blank or whitespace-only field name is ignored, but a name with surrounding spaces is
        ' inserted untrimmed.
        If Trim(cboFields1.Text) = "" Then Return
        tmpstr = rtTrack1.Text
        ' Inserts at the caret: text "ABC" with the caret at 1 and field "PAN" becomes "A[PAN]BC".
        tmpstr = tmpstr.Insert(rtTrack1.SelectionStart, "[" + cboFields1.Text + "]")
        rtTrack1.Text = tmpstr
    End Sub

    Private Sub btnAddFT2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFT2.Click
        Dim tmpstr As String
        If Trim(cboFields2.Text) = "" Then Return
        tmpstr = rtTrack2.Text
        ' Same caret insertion as track 1, for track 2.
        tmpstr = tmpstr.Insert(rtTrack2.SelectionStart, "[" + cboFields2.Text + "]")
        rtTrack2.Text = tmpstr
    End Sub

    Private Sub btnAddFT3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFT3.Click
        Dim tmpstr As String
        If Trim(cboFields3.Text) = "" Then Return
        tmpstr = rtTrack3.Text
        ' Same caret insertion as track 1, for track 3.
        tmpstr = tmpstr.Insert(rtTrack3.SelectionStart, "[" + cboFields3.Text + "]")
        rtTrack3.Text = tmpstr
    End Sub

    Private Sub btnSC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSC.Click
        frmMain.MagTrack1 = rtTrack1.Text
        frmMain.MagTrack2 = rtTrack2.Text
        frmMain.MagTrack3 = rtTrack3.Text
        Me.Close()
    End Sub
End Class
