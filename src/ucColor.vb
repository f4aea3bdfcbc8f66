''' <summary>
''' Colour picker: Button1 shows the colour; clicking it opens the colour dialog, and the colour
''' picked becomes the control's BackColor, which raises BackColorChanged.
''' </summary>
Public Class ucColor
    Inherits UserControl

    Public WithEvents Button1 As New ColorButton With {.Dock = DockStyle.Fill}

    Public Sub New()
        Controls.Add(Button1)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Using dlg As New ColorDialog
            dlg.Color = Button1.uProperties.BackColor
            If dlg.ShowDialog() = DialogResult.OK Then
                Button1.uProperties.BackColor = dlg.Color
                Me.BackColor = dlg.Color
            End If
        End Using
    End Sub

    Public Class ColorButton
        Inherits Button

        ''' <summary>The properties the button shows the colour with.</summary>
        Public ReadOnly Property uProperties As Button
            Get
                Return Me
            End Get
        End Property
    End Class
End Class
