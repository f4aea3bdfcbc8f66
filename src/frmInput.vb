''' <summary>
''' Text prompt form. Load puts the caption into the box as a grey hint, and TextChanged swaps
''' between hint and typed text. FormClosing turns the box into ResponseValue, which callers read
''' once the form has closed. Grey text at closing, whether the untouched hint or a cancel, yields
''' an empty response.
''' </summary>
Friend Class frmInput

    Public AllowSpecialChars As Boolean
    Public AllowFirstToBeNumber As Boolean
    Public strCaption As String
    Dim strResponseValue As String = ""
    Public ReadOnly Property ResponseValue() As String
        Get
            Return strResponseValue
        End Get
    End Property
    Private Sub frmInput_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        txtInput.Focus()
    End Sub

    Private Sub frmInput_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Grey means the box still holds the hint or Close was clicked, so either case returns an
        ' empty string.
        If txtInput.ForeColor = Color.Gray Then
            strResponseValue = ""
        Else
            strResponseValue = Trim(txtInput.Text)
        End If
    End Sub

    Private Sub frmInput_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        txtInput.Focus()
    End Sub

    Private Sub frmInput_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtInput.Text = strCaption
        txtInput.Focus()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Greying the text here is what makes FormClosing report an empty response, unlike OK or
        ' Enter.
        txtInput.ForeColor = Color.Gray
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub txtInput_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInput.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' ensure form closes when [Enter] key is pressed
        If KeyAscii = 13 Then Me.Close()
        ' BYPASS SPECIAL CHARACTERS EXCEPT SPACE
        If Not AllowSpecialChars Then
            Select Case KeyAscii
                ' A space is typed as an underscore. The case list is checked against the original
                ' key, so a typed underscore (95) is still suppressed.
                Case 32 ' CHANGE SPACES TO UNDERSCORES
                    e.KeyChar = ChrW(95)
                Case 33 To 39, 40 To 47, 58 To 64, 91, 92 To 95, 123 To 126
                    e.Handled = True
            End Select
        End If
    End Sub
    Private Sub txtInput_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInput.TextChanged
        ' Clearing the box puts the hint back, and that assignment re-enters this handler, which
        ' greys it. With no hint there is nothing to grey.
        If txtInput.Text = "" And Not strCaption = "" Then
            txtInput.Text = strCaption
        ElseIf txtInput.Text = strCaption And Not strCaption = "" Then
            txtInput.ForeColor = Color.Gray
        Else
            ' The first key typed over the grey hint leaves hint plus key in the box, e.g. hint
            ' Name and key x at the start gives xName. Removing the hint keeps x, and the caret
            ' moves after it.
            If txtInput.ForeColor = Color.Gray Then
                txtInput.Text = txtInput.Text.Replace(strCaption, "")
                txtInput.ForeColor = Color.Black
                txtInput.SelectionStart = txtInput.TextLength
            End If
        End If
    End Sub
End Class
