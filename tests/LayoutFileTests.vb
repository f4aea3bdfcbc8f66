Imports System.IO

''' <summary>
''' Checks that a saved layout reopens unchanged after the program state is wiped, and that Save As
''' and the Open dialog handle layouts by name. Describe turns a face into newline-joined text: its
''' tag, size and background size, then each control's name and bounds, plus styling for labels and
''' image size for "Imag" boxes, so a face before and after a round trip compares as one string.
''' Fill puts items on one face through the add routines and sets every property Describe reads to a
''' non-default value, so any property the save drops shows up as a mismatch. Each test runs on the
''' single UI thread through UI.Run and starts from StartWithLayout, which resets globals and files.
''' </summary>
Public Class LayoutFileTests
    ''' <summary>What a face shows, written out so two faces can be compared.</summary>
    Private Shared Function Describe(ByVal face As frmLayout) As String
        Dim parts As New List(Of String) From {face.Tag, face.Size.ToString(), If(face.BackgroundImage Is Nothing, "-", face.BackgroundImage.Size.ToString())}
        For Each c As Control In face.Controls
            Dim item As String = c.Name & " " & c.Bounds.ToString()
            If TypeOf c Is Label Then
                Dim l As Label = c
                item &= " " & CStr(l.Tag) & " " & Font2String(l.Font) & " " & l.ForeColor.ToArgb & " " & l.BackColor.ToArgb & " " & l.TextAlign.ToString()
            ElseIf TypeOf c Is PictureBox AndAlso c.Name.StartsWith("Imag") Then
                item &= " " & If(CType(c, PictureBox).Image Is Nothing, "-", CType(c, PictureBox).Image.Size.ToString())
            End If
            parts.Add(item)
        Next
        Return String.Join(vbLf, parts)
    End Function

    Private Shared Sub Fill(ByVal face As String, ByVal text As String)
        gFocusFace = face
        Dim form As frmLayout = If(face = "Front", gFormFront, gFormBack)
        AddCam()
        AddText()
        AddImage()
        Dim label As Label = form.Controls.OfType(Of Label).First()
        label.Tag = text
        label.Font = New Font("DejaVu Serif", 8.25F, FontStyle.Italic)
        label.ForeColor = Color.FromArgb(200, 30, 40)
        label.BackColor = Color.White
        label.TextAlign = ContentAlignment.MiddleRight
        label.SetBounds(10, 20, 150, 30)
        Dim image As PictureBox = form.Controls.OfType(Of PictureBox).First(Function(p) p.Name.StartsWith("Imag"))
        image.Image = New Bitmap(60, 40)
        image.SetBounds(170, 20, 60, 40)
        form.Controls.OfType(Of PictureBox).First(Function(p) p.Name.StartsWith("Cami")).SetBounds(20, 80, 90, 110)
        form.BackgroundImage = New Bitmap(375, 225)
    End Sub

    <Fact>
    Sub SavedLayoutReopensIdenticalWithEveryElementOnBothFaces()
        UI.Run(Sub()
                   ' A culture whose decimal mark is a comma, and whose list separator is not.
                   Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                   Dim main As frmMain = StartWithLayout("Round")
                   main.cmdNewPage.PerformClick()
                   Fill("Front", "Name [Field1]")
                   Fill("Back", "[Field2] [Field3]")
                   gFormBack.Tag = "Portrait"
                   gFormBack.SetOrientation()
                   main.TXPrinter = "CapturePrinter|127.0.0.1|9100"
                   main.IDPrinter = "CardPrinter"
                   main.IDPrinterBrand = ".NBS"
                   main.Filters = "#" & vbTab
                   main.DataStart = "{"
                   main.Separator = ";|{CRLF}"
                   main.FixedLength = "{3}|{4}"
                   main.DataEnd = "}"
                   main.MagTrack1 = "[Field1]"
                   main.MagTrack2 = "2[Field2]"
                   main.MagTrack3 = "3"
                   Dim front As String = Describe(gFormFront)
                   Dim back As String = Describe(gFormBack)
                   SaveLayout(False)
                   Assert.True(File.Exists(Path.Combine(AppDir, "Layouts", "Round.layout")))

                   Fresh(keepFiles:=True)
                   SetGlobalVariables()
                   gLayout2Open = "Round"
                   main = CapturePrint.My.MyProject.Forms.frmMain
                   main.Show()

                   Assert.Equal(front, Describe(gFormFront))
                   Assert.Equal(back, Describe(gFormBack))
                   Assert.True(main.BackFace)
                   Assert.Equal({"CapturePrinter|127.0.0.1|9100", "CardPrinter", ".NBS", "#" & vbTab, "{", ";|{CRLF}", "{3}|{4}", "}", "[Field1]", "2[Field2]", "3"},
                                {main.TXPrinter, main.IDPrinter, main.IDPrinterBrand, main.Filters, main.DataStart, main.Separator, main.FixedLength, main.DataEnd, main.MagTrack1, main.MagTrack2, main.MagTrack3})
                   Assert.Equal("127.0.0.1", gIP)
               End Sub)
    End Sub

    <Fact>
    Sub SaveAsAsksBeforeReplacingAndOpenListsLayoutsByName()
        UI.Run(Sub()
                   Dim main As frmMain = StartWithLayout("First")
                   SaveLayout(False)
                   Dim seen As New List(Of String)
                   Answer("OK", seen)
                   SaveAsLayout("Second")
                   Assert.Equal("Second", gCurrLayout)
                   Assert.Equal("Second successfully saved.", seen.Single())

                   Answer("No", seen)
                   SaveAsLayout("First")
                   Assert.Contains("Do you want to replace?", seen.Last())
                   Assert.Equal("Second", gCurrLayout)

                   Dim listed As String() = Nothing
                   WhenShown("frmOpen", Sub(f)
                                            Dim dialog As frmOpen = f
                                            listed = dialog.lstLayout.Items.Cast(Of String).OrderBy(Function(n) n).ToArray()
                                            dialog.lstLayout.SelectedItem = "First"
                                            dialog.OK_Button.PerformClick()
                                        End Sub)
                   main.mnuOpen.PerformClick()
                   Assert.Equal({"First", "Second"}, listed)
                   Assert.Equal("First", gCurrLayout)
                   Assert.Contains("(First)", main.Text)
               End Sub)
    End Sub
End Class
