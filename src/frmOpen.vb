' Lets the user pick a saved layout by name. On load it fills the list with the base names of the
' .layout files in the Layouts folder under gAppPath. OK or a double-click stores the chosen name
' in gLayout2Open and closes with DialogResult.OK.
Imports System.IO

Public Class frmOpen

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' With an empty list Text is an empty string, so gLayout2Open becomes "".
        gLayout2Open = lstLayout.Text
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmOpen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Plain concatenation, so gAppPath must already end with a path separator.
        Dim strLayoutPath As String = gAppPath & "Layouts"
        Dim strLayout As String
        Dim strFile As String

        lstLayout.Items.Clear()

        'Grab all layouts in the Layout folder
        For Each strFile In Directory.GetFiles(strLayoutPath, "*.layout")

            ' Keeps only the file name after the last separator.
            strLayout = Path.GetFileName(strFile)

            lstLayout.Items.Add(Path.GetFileNameWithoutExtension(strLayout))

        Next

        If lstLayout.Items.Count > 0 Then
            lstLayout.SelectedIndex = 0
        End If

    End Sub

    Private Sub lstLayout_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLayout.DoubleClick
        ' Reuses the OK path; that handler ignores its arguments, so Nothing is passed.
        OK_Button_Click(Nothing, Nothing)
    End Sub
End Class
