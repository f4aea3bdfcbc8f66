Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Public Class CaptureTests
    ''' <summary>
    ''' Adds a text element, takes the last Label on the front face as that element, and sets its
    ''' Tag to a template whose [FieldN] markers each record fills in.
    ''' </summary>
    Private Shared Function Field(ByVal template As String) As Label
        AddText()
        Dim label As Label = gFormFront.Controls.OfType(Of Label).Last()
        label.Tag = template
        Return label
    End Function

    ''' <summary>Sends a record as the capture printer queue does, once the program accepts, in parts a moment apart.</summary>
    Private Shared Sub Send(ByVal port As Integer, ByVal ParamArray parts As String())
        Dim client As TcpClient = Nothing
        ' The program may not accept yet when cmdEnable returns, so connecting is retried until it
        ' succeeds or PumpUntil's limit of 5 runs out. A refused connection surfaces as
        ' SocketException and counts as not yet.
        Assert.True(PumpUntil(Function()
                                  Try
                                      client = New TcpClient("127.0.0.1", port)
                                      Return True
                                  Catch ex As SocketException
                                      Return False
                                  End Try
                              End Function, 5), "nothing accepts on port " & port)
        ' Disposing the client closes the connection after the last part has been written.
        Using client
            For Each part As String In parts
                Dim bytes As Byte() = Encoding.ASCII.GetBytes(part)
                client.GetStream().Write(bytes, 0, bytes.Length)
                ' The pause makes each part likely to arrive as its own read, so a record sent in
                ' several parts checks that the program joins them.
                Threading.Thread.Sleep(300)
            Next
        End Using
    End Sub

    <Fact>
    Sub RecordsSentToTheCapturePrinterPortFillTheCard()
        UI.Run(Sub()
                   Dim main As frmMain = StartWithLayout("Card")
                   Dim label As Label = Field("[Field1]-[Field2]")
                   main.MagTrack1 = "T[Field2]"
                   ' Binding port 0 lets the system choose a free port. The listener is stopped at
                   ' once so the program can bind that same port.
                   Dim free As New TcpListener(IPAddress.Loopback, 0)
                   free.Start()
                   Dim port As Integer = CType(free.LocalEndpoint, IPEndPoint).Port
                   free.Stop()
                   ' The capture printer setting is given as name|host|port.
                   main.TXPrinter = "CapturePrinter|127.0.0.1|" & port
                   SetListenerValues()

                   ' cmdEnable toggles listening: on here, off, on again, and off at the end so
                   ' nothing is left listening.
                   main.cmdEnable.PerformClick()
                   Assert.True(main.Listening)
                   Send(port, "<Ann+Lee>")
                   ' With no separator set by the test, <Ann+Lee> splits on + into Field1 Ann and
                   ' Field2 Lee. So [Field1]-[Field2] becomes Ann-Lee, and track 1's T[Field2]
                   ' becomes TLee.
                   Assert.True(PumpUntil(Function() label.Text = "Ann-Lee"), label.Text)
                   Assert.Equal("TLee", gMagneticStripe.Track1)
                   main.cmdViewRaw.PerformClick()
                   Assert.True(main.txtCapture.Visible)
                   Assert.StartsWith("<Ann+Lee>", main.txtCapture.Text)

                   main.cmdEnable.PerformClick()
                   Assert.False(main.Listening)
                   main.cmdEnable.PerformClick()
                   Send(port, "<Bo+Ng>")
                   Assert.True(PumpUntil(Function() label.Text = "Bo-Ng"), label.Text)
                   ' <Cy and +Po> arrive as two parts, yet they must yield the one record Cy-Po.
                   Send(port, "<Cy", "+Po>")
                   Assert.True(PumpUntil(Function() label.Text = "Cy-Po"), label.Text)
                   main.cmdEnable.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Sub RecordsAreCutSplitFilteredAndTrimmed()
        UI.Run(Sub()
                   Dim main As frmMain = StartWithLayout("Card")
                   Dim label As Label = Field("[Field1]/[Field2]/[Field3]/[Field9]/[Field]")
                   ' Setting txtCapture.Text is expected to process the record at once, so the
                   ' label is read straight after.
                   Dim capture = Function(record As String) As String
                                     main.txtCapture.Text = record
                                     Return label.Text
                                 End Function

                   ' Only the text between < and > is used. The missing Field3 and Field9, and the
                   ' bare [Field], give empty text.
                   Assert.Equal("a/b///", capture("junk<a+b>junk"))
                   ' A record with no < and > pair, or with > before <, changes nothing, so the
                   ' label keeps a/b/// from the record before.
                   Assert.Equal("a/b///", capture("x+y"))
                   Assert.Equal("a/b///", capture(">x+y<"))

                   ' Separators are alternatives joined by |, with {Tab}, {CRLF} and {CR} standing
                   ' for those characters.
                   main.Separator = "+|;|{Tab}"
                   Assert.Equal("a/b/c//", capture("<a+b;c" & vbTab & ">"))
                   main.Separator = "{CRLF}|{CR}"
                   Assert.Equal("a/b/c//", capture("<a" & vbCrLf & "b" & vbCr & "c>"))

                   main.Separator = ""
                   ' With no separator, {2}|{3} cuts 2 and then 3 characters, and the rest becomes
                   ' the next field. abcdefgh gives ab, cde and fgh, and the short record abc
                   ' gives ab and c.
                   main.FixedLength = "{2}|{3}"
                   Assert.Equal("ab/cde/fgh//", capture("<abcdefgh>"))
                   Assert.Equal("ab/c///", capture("<abc>"))

                   main.FixedLength = ""
                   main.Separator = "+"
                   ' The filter characters # and tab are removed and the data markers become { and
                   ' }. {a#b+ c<tab> } becomes ab+ c , which splits into ab and c once the fields
                   ' are trimmed.
                   main.Filters = "#" & vbTab
                   main.DataStart = "{"
                   main.DataEnd = "}"
                   Assert.Equal("ab/c///", capture("{a#b+ c" & vbTab & " }"))

                   ' A bracketed name that is not FieldN also gives empty text, leaving a space
                   ' and then r.
                   label.Tag = "[Name] [Field2]"
                   Assert.Equal(" r", capture("{q+r}"))
                   ' A ] with no [ before it is kept as typed.
                   label.Tag = "1] [Field1]"
                   Assert.Equal("1] s", capture("{s+t}"))
               End Sub)
    End Sub

    <Fact>
    Sub AutoPrintAndUnattendedModePrintEachRecord()
        UI.Run(Sub()
                   Dim main As frmMain = StartWithLayout("Card")
                   main.IDPrinter = "CardPrinter"
                   Field("Record [Field1]").Width = 300
                   ' This record is entered before auto print is switched on. The PDF checked next
                   ' is taken around the later <One>.
                   main.txtCapture.Text = "<Zero>"
                   main.cmdAutoPrint.PerformClick()
                   Dim auto As String = PrintTests.PrintedPdf(Sub() main.txtCapture.Text = "<One>")
                   ' pdftotext with - as its output writes the PDF's text to standard output,
                   ' which is searched for the record.
                   Assert.Contains("Record One", PrintTests.Output("pdftotext", """" & auto & """ -"))

                   ' Clicked again, which toggles auto print before unattended mode is tried.
                   main.cmdAutoPrint.PerformClick()
                   AddCam()
                   Dim seen As New List(Of String)
                   Answer("OK", seen)
                   main.cmdHide.PerformClick()
                   ' A layout holding a camera element refuses unattended mode with this message,
                   ' and the window stays shown.
                   Assert.Equal("Layout have camera object. Cannot set to unattended mode.", seen.Single())
                   Assert.True(main.Visible)

                   ' With the camera element removed, hiding succeeds: the window and its taskbar
                   ' entry go, yet each record still prints.
                   gFormFront.DeleteLayer("Cami1")
                   main.cmdHide.PerformClick()
                   Assert.False(main.Visible)
                   Assert.False(main.ShowInTaskbar)
                   Dim unattended As String = PrintTests.PrintedPdf(Sub() main.txtCapture.Text = "<Two>")
                   Assert.Contains("Record Two", PrintTests.Output("pdftotext", """" & unattended & """ -"))

                   main.tsmenuShow.PerformClick()
                   Assert.True(main.Visible)
               End Sub)
    End Sub
End Class
