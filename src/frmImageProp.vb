''' <summary>
''' Edits the picture of the focused control on the visible layout form, which is picked the same
''' way as in the face dialog. Load finds that control through gFocusObject, gives the preview the
''' control's size and centres it in GroupBox1. Load Image and Clear change only the preview, and
''' Apply hands the preview's image to the control.
''' </summary>
Public Class frmImageProp
    Dim frmTemp As frmLayout
    Dim imgTemp As PictureBox
    Private Sub frmImageProp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If gFormFront.pnlFace.Visible Then
            frmTemp = gFormFront
        Else
            frmTemp = gFormBack
        End If

        ' gFocusObject must name a PictureBox among this form's direct controls, because the
        ' lookup result is converted to PictureBox without a check.
        imgTemp = frmTemp.Controls(gFocusObject)

        PictureBox1.Size = imgTemp.Size

        If imgTemp.Image Is Nothing Then
            PictureBox1.Image = Nothing
        Else
            PictureBox1.Image = imgTemp.Image
        End If

        ' Centring has to come after the resize, because CenterImage reads the preview's new
        ' height and width.
        CenterImage()

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        If PictureBox1.Image Is Nothing Then
            imgTemp.Image = Nothing
        Else
            imgTemp.Image = PictureBox1.Image
        End If
        Me.Close()
    End Sub

    Private Sub btnLoadImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadImage.Click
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

    Private Sub btnImageClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImageClear.Click
        PictureBox1.Image = Nothing
    End Sub

    Private Sub CenterImage()
        ' For example, a group box 201 high and a preview 100 high give (201-100)/2 = 50.5, which
        ' CInt rounds to the even 50; a preview larger than the box gets a negative offset.
        PictureBox1.Top = CInt((GroupBox1.Height - PictureBox1.Height) / 2)
        PictureBox1.Left = CInt((GroupBox1.Width - PictureBox1.Width) / 2)
    End Sub
End Class
