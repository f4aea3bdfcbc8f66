''' <summary>
''' Edits the face of the layout form that is showing: the front form if its pnlFace panel is
''' visible, otherwise the back form. Load copies that form's Tag and background into the
''' orientation box and a preview picture. Apply writes both back and calls SetOrientation, so
''' Close, or clearing the preview, leaves the form as it was.
''' </summary>
Public Class frmFaceProp
    ''' <summary>
    ''' Set once in Load and used only by Apply; the other handlers touch only this dialog's
    ''' controls.
    ''' </summary>
    Dim frmTemp As frmLayout

    Private Sub frmFaceProp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If gFormFront.pnlFace.Visible Then
            frmTemp = gFormFront
        Else
            frmTemp = gFormBack
        End If

        ' The orientation lives in the form's Tag as text, so the combo box shows whatever string
        ' is stored there.
        cboOrientation.Text = frmTemp.Tag

        If frmTemp.BackgroundImage Is Nothing Then
            PictureBox1.Image = Nothing
        Else
            PictureBox1.Image = frmTemp.BackgroundImage
        End If

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        ' Tag is written before SetOrientation runs on the same chosen form; the background then
        ' shares the preview's image object rather than a copy.
        frmTemp.Tag = cboOrientation.Text
        frmTemp.SetOrientation()

        If PictureBox1.Image Is Nothing Then
            frmTemp.BackgroundImage = Nothing
        Else
            frmTemp.BackgroundImage = PictureBox1.Image
        End If
        Me.Close()
    End Sub

    Private Sub btnImageClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImageClear.Click
        PictureBox1.Image = Nothing
    End Sub

    Private Sub btnImageSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImageSelect.Click
        OpenFileDialog1.Filter = "Image Files|*.jpg;*.gif;*.bmp;*.png;*.jpeg|All Files|*.*"
        OpenFileDialog1.FileName = "Image"
        OpenFileDialog1.Title = "Open File"
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' A copy lets the file go at once; a file that is no picture loads nothing.
            Try
                Using bmFile As New Bitmap(OpenFileDialog1.FileName)
                    PictureBox1.Image = New Bitmap(bmFile)
                End Using
            Catch ex As Exception
                MsgBox("Load image failed. ")
            End Try
        End If
    End Sub
End Class
