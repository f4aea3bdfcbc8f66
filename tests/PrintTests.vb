Imports System.IO
Imports System.Reflection

''' <summary>
''' Prints through the program to the installed printer named CardPrinter, which is expected to drop
''' a PDF in the PDF folder of the user profile. The PDF is then inspected with the pdfinfo,
''' pdftotext and pdftoppm commands. PrintedPdf lists the PDFs already there, runs the print action,
''' then pumps UI messages until a new file appears that pdfinfo reports pages for. Pages, WordSpans
''' and PrintedPage then read the page count, each word's horizontal extent and a 100 dpi raster.
''' The tests cover text filled from captured fields, placement in 1/100-inch units, page
''' orientation, stripe-failure messages per brand, refusals without a valid printer, and track
''' cutting and sentinels through reflection into modPrint.
''' </summary>
Public Class PrintTests
    Private Shared ReadOnly PdfDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")

    ''' <summary>Runs a command and gives back what it printed.</summary>
    Friend Shared Function Output(ByVal command As String, ByVal args As String) As String
        ' Standard output is read to its end before WaitForExit, so a child that fills the pipe
        ' cannot stall both processes; standard error is not read.
        Using p As Process = Process.Start(New ProcessStartInfo(command, args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
            Dim text As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return text
        End Using
    End Function

    ''' <summary>Does the print action and waits for the card printer's PDF that it makes.</summary>
    Friend Shared Function PrintedPdf(ByVal print As Action) As String
        Directory.CreateDirectory(PdfDir)
        ' The earlier listing is needed so that a PDF left by a previous print is not taken for
        ' this one.
        Dim before As String() = Directory.GetFiles(PdfDir, "*.pdf")
        print()
        Dim pdf As String = Nothing
        Assert.True(PumpUntil(Function()
                                  pdf = Directory.GetFiles(PdfDir, "*.pdf").Except(before).FirstOrDefault()
                                  ' A new file alone is not enough: it may still be half written,
                                  ' so the wait also requires pdfinfo to report a "Pages:" line.
                                  ' It gives up after 60 seconds, which fails the assertion.
                                  Return pdf IsNot Nothing AndAlso Output("pdfinfo", """" & pdf & """").Contains("Pages:")
                              End Function, 60), "no PDF came out of the card printer")
        Return pdf
    End Function

    Friend Shared Function Pages(ByVal pdf As String) As Integer
        Dim info As String = Output("pdfinfo", """" & pdf & """")
        ' Takes the first "Pages:" line and drops its six characters, so "Pages:          2" gives
        ' 2.
        Return CInt(info.Split({vbLf}, StringSplitOptions.None).First(Function(l) l.StartsWith("Pages:")).Substring(6).Trim())
    End Function

    ''' <summary>Where each word of a PDF lies across its page, in points (1/72 inch).</summary>
    Private Shared Function WordSpans(ByVal pdf As String) As Dictionary(Of String, Double())
        Dim spans As New Dictionary(Of String, Double())
        ' pdftotext -bbox writes one element per word with xMin, yMin, xMax and yMax attributes.
        ' The pattern keeps xMin, xMax and the word text and ignores y.
        For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(Output("pdftotext", "-bbox """ & pdf & """ -"), "xMin=""([\d.]+)"" yMin=""[\d.]+"" xMax=""([\d.]+)""[^>]*>([^<]+)<")
            ' Keyed by word text, so a word that appears twice keeps the span of its last match.
            ' Invariant culture is used because the numbers always use "." as the decimal mark.
            spans(m.Groups(3).Value) = {Double.Parse(m.Groups(1).Value, Globalization.CultureInfo.InvariantCulture), Double.Parse(m.Groups(2).Value, Globalization.CultureInfo.InvariantCulture)}
        Next
        Return spans
    End Function

    <Fact>
    Sub CardPrintsFrontAndBackWithTheCurrentFieldValues()
        UI.Run(Sub()
                   Dim main As frmMain = StartWithLayout("Card")
                   main.IDPrinter = "CardPrinter"
                   AddText()
                   gFormFront.Controls("Text1").Tag = "Name [Field1]"
                   gFormFront.Controls("Text1").SetBounds(120, 80, 200, 30)
                   ' The capture text is split into fields by the new layout's delimiters, which
                   ' the test expects to be "<", "+" and ">". Here Field1 becomes "Alice", so the
                   ' tag prints "Name Alice".
                   main.txtCapture.Text = "<Alice+Smith>"
                   Dim front As String = PrintedPdf(Sub() main.cmdPrint.PerformClick())
                   Assert.Equal(1, Pages(front))
                   Assert.Contains("Name Alice", Output("pdftotext", """" & front & """ -"))

                   ' Adds a back face, so cmdBtnPrint prints two pages with the front first, as
                   ' the IndexOf check confirms.
                   main.cmdNewPage.PerformClick()
                   gFocusFace = "Back"
                   AddText()
                   gFormBack.Controls("Text1").Tag = "Surname [Field2]"
                   gFormBack.Controls("Text1").SetBounds(150, 100, 200, 30)
                   CType(gFormBack.Controls("Text1"), Label).TextAlign = ContentAlignment.MiddleRight
                   main.txtCapture.Text = "<Bob+Jones>"
                   Dim both As String = PrintedPdf(Sub() main.cmdBtnPrint.PerformClick())
                   Assert.Equal(2, Pages(both))
                   Dim text As String = Output("pdftotext", """" & both & """ -")
                   Assert.True(text.IndexOf("Name Bob") < text.IndexOf("Surname Jones"), text)
                   ' A page unit of 1/100 inch is 0.72 point: centred on 220, and ending at 350.
                   Dim spans As Dictionary(Of String, Double()) = WordSpans(both)
                   ' The front label spans 120 to 320, so its centre is at 220, which is 158.4
                   ' points. The back label is right-aligned and ends at 150 + 200 = 350, which is
                   ' 252 points; each is checked within 3 points.
                   Assert.InRange((spans("Name")(0) + spans("Bob")(1)) / 2, 220 * 0.72 - 3, 220 * 0.72 + 3)
                   Assert.InRange(spans("Jones")(1), 350 * 0.72 - 3, 350 * 0.72 + 3)
               End Sub)
    End Sub

    ''' <summary>The first printed page at 100 dpi, one pixel per 1/100 inch.</summary>
    Private Shared Function PrintedPage(ByVal pdf As String) As Bitmap
        ' Strips the extension, and pdftoppm -singlefile then writes the image to that path with
        ' ".png" appended.
        Dim png As String = Path.ChangeExtension(pdf, Nothing)
        Output("pdftoppm", "-r 100 -png -singlefile """ & pdf & """ """ & png & """")
        Return New Bitmap(png & ".png")
    End Function

    <Fact>
    Sub PicturesPrintAtTheirPlaceOnAPageOfTheFrontsOrientation()
        UI.Run(Sub()
                   Dim main As frmMain = StartWithLayout("Card")
                   main.IDPrinter = "CardPrinter"
                   Dim blue As New Bitmap(10, 6)
                   Dim red As New Bitmap(8, 6)
                   Graphics.FromImage(blue).Clear(Color.Blue)
                   Graphics.FromImage(red).Clear(Color.Red)
                   gFormFront.BackgroundImage = blue
                   AddImage()
                   Dim picture As PictureBox = gFormFront.Controls.OfType(Of PictureBox).First()
                   picture.Image = red
                   picture.SetBounds(60, 40, 80, 60)
                   Dim page As Bitmap = PrintedPage(PrintedPdf(Sub() main.cmdPrint.PerformClick()))
                   ' Red from 60,40 to 140,100 on a blue card 375 by 225, white beyond it.
                   Dim seen As String = String.Join(" ", {New Point(63, 43), New Point(137, 97), New Point(143, 103), New Point(372, 222), New Point(378, 228)}.Select(Function(p) page.GetPixel(p.X, p.Y).Name))
                   Assert.Equal("ffff0000 ffff0000 ff0000ff ff0000ff ffffffff", seen)
                   ' The page orientation is expected to follow the front face's Tag: Landscape
                   ' gives a wide page, and after "Portrait" and SetOrientation it gives a tall
                   ' one.
                   Assert.True(page.Width > page.Height, "a Landscape front printed on a portrait page")

                   gFormFront.Tag = "Portrait"
                   gFormFront.SetOrientation()
                   page = PrintedPage(PrintedPdf(Sub() main.cmdPrint.PerformClick()))
                   Assert.True(page.Width < page.Height, "a Portrait front printed on a landscape page")
               End Sub)
    End Sub

    <Fact>
    Sub CardsWithTracksPrintOnZebraAndNbsAndPrintingGoesOn()
        UI.Run(Sub()
                   Dim main As frmMain = StartWithLayout("Card")
                   main.IDPrinter = "CardPrinter"
                   main.MagTrack1 = "[Field1]"
                   main.MagTrack2 = "[Field2]"
                   AddText()
                   gFormFront.Controls("Text1").Tag = "[Field1]"
                   ' Nothing here can encode a stripe (no gdi32), and whoever prints is told so.
                   Dim seen As New List(Of String)
                   ' The first brand is repeated after the other one, to show that printing still
                   ' works after the other brand's path has run.
                   For Each brand As String In {"Zebra", "NBS", "Zebra"}
                       main.IDPrinterBrand = brand
                       main.txtCapture.Text = "<" & brand & "+1234>"
                       ' A reply is queued before every print because each print raises the
                       ' stripe-failure message box modally.
                       Answer("OK", seen)
                       Dim pdf As String = PrintedPdf(Sub() main.cmdPrint.PerformClick())
                       GC.Collect()
                       GC.WaitForPendingFinalizers()
                       Assert.Contains(brand, Output("pdftotext", """" & pdf & """ -"))
                   Next
                   ' One failure message per print, each followed by a PDF, shows that a stripe
                   ' failure does not stop the card from printing.
                   Assert.Equal(3, seen.Where(Function(m) m.StartsWith("Encode magnetic stripe failed.")).Count())
               End Sub)
    End Sub

    <Fact>
    Sub NoPrintWithoutAnInstalledIdPrinter()
        UI.Run(Sub()
                   Dim main As frmMain = StartWithLayout("Card")
                   Dim seen As New List(Of String)
                   ' Queued before each click: the first print has no ID printer set, and the
                   ' second names one that is not installed. Each is expected to give a message
                   ' instead of a print.
                   Answer("OK", seen)
                   main.cmdPrint.PerformClick()
                   main.IDPrinter = "NoSuchPrinter"
                   Answer("OK", seen)
                   main.cmdPrint.PerformClick()
                   Assert.Contains("An ID printer name is required", seen(0))
                   Assert.Contains("Printer NoSuchPrinter is not valid", seen(1))
               End Sub)
    End Sub

    <Fact>
    Sub TracksAreCutToTheirLengthsAndWrappedInTheBrandsSentinels()
        UI.Run(Sub()
                   Dim main As frmMain = StartWithLayout("Card")
                   main.MagTrack1 = "[Field1]"
                   main.MagTrack2 = "[Field2]"
                   main.MagTrack3 = "[Field3]"
                   ' Setting the capture text is expected to fill gMagneticStripe at once. Fields
                   ' of 80, 40 and 110 characters are cut to 74, 35 and 102.
                   main.txtCapture.Text = "<" & New String("a"c, 80) & "+" & New String("2"c, 40) & "+" & New String("3"c, 110) & ">"
                   Assert.Equal({74, 35, 102}, {gMagneticStripe.Track1.Length, gMagneticStripe.Track2.Length, gMagneticStripe.Track3.Length})

                   gMagneticStripe = New MagneticValues With {.Track1 = "ab1", .Track2 = "22", .Track3 = ""}
                   Dim print As Type = GetType(frmMain).Assembly.GetType("CapturePrint.modPrint")
                   Dim magCode As FieldInfo = print.GetField("m_MagCode", BindingFlags.Static Or BindingFlags.NonPublic)
                   ' m_MagCode is reset first, so each MagSentinel call writes into a fresh value.
                   magCode.SetValue(Nothing, New MagneticValues)
                   Dim sentinel As MethodInfo = print.GetMethod("MagSentinel", BindingFlags.Static Or BindingFlags.NonPublic)
                   sentinel.Invoke(Nothing, {"Generic"})
                   Dim generic As MagneticValues = magCode.GetValue(Nothing)
                   ' With "Generic", track text is upper-cased and wrapped, and the empty third
                   ' track comes back as Nothing, not as an empty string.
                   Assert.Equal({"~1%AB1?", "~2;22?", Nothing}, {generic.Track1, generic.Track2, generic.Track3})
                   sentinel.Invoke(Nothing, {"Zebra"})
                   Dim zebra As MagneticValues = magCode.GetValue(Nothing)
                   ' The second call reads the same gMagneticStripe, so both brands wrap the same
                   ' "ab1" and "22" values.
                   Assert.Equal({"${1AB1}$", "${222}$"}, {zebra.Track1, zebra.Track2})
               End Sub)
    End Sub
End Class
