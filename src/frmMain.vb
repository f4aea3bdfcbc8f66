Imports CapturePrint.modMain
Imports CapturePrint.gGlobalVars
Imports System.Threading
Imports System.Net.Sockets
Imports System.Net
Imports System.Text

''' <summary>
''' Main window that receives one record per TCP connection. It shows the record in txtCapture,
''' splits it into arFields, redraws the front and back faces and can print the card. It also hosts
''' the layout editing commands.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' True after a back face is created and false after it is deleted, so it follows gFormBack's
    ''' lifetime only through these two buttons.
    ''' </summary>
    Public BackFace As Boolean
    Public MagTrack1 As String = ""
    Public MagTrack2 As String = ""
    Public MagTrack3 As String = ""
    Public TXPrinter As String = ""
    Public IDPrinter As String = ""
    Public IDPrinterBrand As String = ""
    ''' <summary>
    ''' Each character of this string is removed from every parsed field, wherever it occurs.
    ''' </summary>
    Public Filters As String = ""
    ''' <summary>
    ''' CleanData finds only the first occurrence of DataStart and of DataEnd, so text before the
    ''' first start marker and after the first end marker is ignored.
    ''' </summary>
    Public DataStart As String = "<"
    ''' <summary>
    ''' A list of separators divided by "|". Each entry is either literal text or one of {Tab},
    ''' {CR}, {LF} or {CRLF}, for example "{Tab}|,".
    ''' </summary>
    Public Separator As String = "+"
    ''' <summary>
    ''' Field widths divided by "|", optionally in braces, for example "{3}|{2}". When it is empty,
    ''' no fixed-width splitting happens.
    ''' </summary>
    Public FixedLength As String = ""
    Public DataEnd As String = ">"

    Private TCPListener As TcpListener
    Private TCPClient As TcpClient
    ''' <summary>
    ''' Created with the form. Load starts it once, and StartListening replaces it after it has run.
    ''' </summary>
    Private ServerThread As New Thread(AddressOf CheckMessages)
    Private Delegate Sub MessageDelegate(ByVal Message As String)
    ''' <summary>
    ''' Shared between the UI thread, which sets it in StartListening and StopListening, and the
    ''' accept loop, which checks it before each connection.
    ''' </summary>
    Public Listening As Boolean = False

    ''' <summary>
    ''' The fields of the last record, filled by CleanData. It is reset to Nothing at the start of
    ''' each parse.
    ''' </summary>
    Public arFields() As String

    ' Runs on closing (Quit, or Application.Exit on a restart) rather than on Disposed: by then the
    ' default instance that SaveXMLConfig reads may already count as disposed and be made anew.
    Private Sub frmMain_FormClosing(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.FormClosing
        ' The configuration is saved before the listener is stopped. Any failure in either step is
        ' swallowed so the form still closes.
        Try
            SaveXMLConfig()
            StopListening()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Mono raises Load again whenever the window is made anew, as hiding from the taskbar
        ' does; the server thread, started below, shows that Load has run.
        If ServerThread.ThreadState <> Threading.ThreadState.Unstarted Then Exit Sub
        ' A layout named before the form loaded, such as one given at startup, is opened before
        ' listening can begin.
        If gLayout2Open <> "" Then LoadLayout()

        'First Start Listening
        If gOpenMode.Contains("Listening") = True Then
            ' Checking the box raises CheckStateChanged, which calls StartListening and sets
            ' Listening before the server thread starts below. If it is left unchecked, the thread
            ' finds Listening false and ends at once.
            cmdEnable.Checked = True
        End If

        If gOpenMode.Contains("Hide") = True Then
            ' ShowMe refuses to hide the window if the layout has a camera object, so this start
            ' mode can leave the window visible.
            ShowMe(False)
        End If

        ' The thread starts only after listening may have been switched on above. StartListening
        ' relies on this: it replaces the thread only when the thread is no longer unstarted.
        ServerThread.Start()

        If gOpenMode.Contains("AP_On") = True Then
            cmdAutoPrint.Checked = True
        End If

        If gOpenMode.Contains("ViewRaw_On") = True Then
            cmdViewRaw.Checked = True
        End If

        ' The raw record box starts visible only when the ViewRaw_On mode was given.
        txtCapture.Visible = cmdViewRaw.Checked

    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        Dim strTemp As String
        strTemp = GetInput("Enter new layout name...", True, True)
        ' An empty name skips creation.
        If strTemp <> "" Then
            CreateNewLayout(strTemp)
        End If
    End Sub


    Private Sub cmdNewPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNewPage.Click
        ' A back face can only be added once a front face exists.
        If gFormFront IsNot Nothing Then
            CreateBackFace()
            BackFace = True
        End If
    End Sub

    Private Sub btnAddText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddText.Click
        AddText("New")
    End Sub

    Private Sub btnAddImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddImage.Click
        AddImage("New")
    End Sub

    Private Sub btnAddCamera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCamera.Click
        AddCam("New")
    End Sub

    Private Sub cmdLayoutProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLayoutProp.Click
        If gCurrLayout = "" Then Exit Sub

        frmLayoutProp.ShowDialog()
    End Sub

    Private Sub cmdFaceProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFaceProp.Click
        If gCurrLayout = "" Then Exit Sub

        frmFaceProp.ShowDialog()

    End Sub

    Private Sub cmdMagTrack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMagTrack.Click
        If gCurrLayout = "" Then Exit Sub

        frmMagProp.ShowDialog()

    End Sub

    Private Sub cmdDeletePage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDeletePage.Click
        If gFormBack IsNot Nothing Then
            gFormBack.Dispose()
            BackFace = False
        End If
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        SaveLayout(True)
    End Sub

    Private Sub cmdSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveAs.Click
        Dim strTemp As String
        strTemp = GetInput("Enter new layout name...", True, True)
        If strTemp <> "" Then
            SaveAsLayout(strTemp)
        End If

    End Sub

    Private Sub mnuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpen.Click

        ' The name is cleared first so a value left from an earlier open is never reloaded when
        ' the dialog is cancelled.
        gLayout2Open = ""

        Dim myresult As DialogResult
        myresult = frmOpen.ShowDialog

        If myresult = Windows.Forms.DialogResult.OK And gLayout2Open <> "" Then
            LoadLayout()
        End If

    End Sub

    Private Sub cmdTextProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTextProp.Click
        ' The focused object's name carries its kind, so the matching property dialog opens only
        ' for that kind.
        If gFocusObject.Contains("Text") Then
            frmTextProp.ShowDialog()
        End If
    End Sub
    Private Sub cmdImageProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImageProp.Click
        If gFocusObject.Contains("Image") Then
            frmImageProp.ShowDialog()
        End If
    End Sub
    Private Sub cmdCamProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCamProp.Click
        If gFocusObject.Contains("Cami") Then
            frmPic.ShowDialog()
        End If
    End Sub
    Private Sub cmdEnable_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEnable.CheckStateChanged
        If cmdEnable.CheckState = CheckState.Checked Then
            ' The Listening guard keeps a second listener and thread from being created when the
            ' state is set again to what it already is.
            If Not Listening Then
                StartListening()
            End If
        Else
            If Listening Then
                StopListening()
            End If
        End If
    End Sub

    Private Sub cmdHide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHide.Click
        ShowMe(False)
    End Sub

    Private Sub cmdBringToFront_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBringToFront.Click
        If gFocusObject.Contains("Text") Or gFocusObject.Contains("Image") Or gFocusObject.Contains("Cami") Then
            ' The face whose panel is visible receives the command, and the focus is then cleared
            ' so the command cannot repeat on a stale object.
            If gFormFront.pnlFace.Visible = True Then
                gFormFront.Bring2Front(gFocusObject)
            Else
                gFormBack.Bring2Front(gFocusObject)
            End If
            gFocusObject = ""
        End If
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        If gFocusObject.Contains("Text") Or gFocusObject.Contains("Image") Or gFocusObject.Contains("Cami") Then
            If gFormFront.pnlFace.Visible = True Then
                gFormFront.DeleteLayer(gFocusObject)
            Else
                gFormBack.DeleteLayer(gFocusObject)
            End If
            gFocusObject = ""
        End If
    End Sub

    Private Sub cmdViewRaw_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewRaw.Click
        txtCapture.Visible = cmdViewRaw.Checked

    End Sub

    ''' <summary>
    ''' Each received record enters here, because GetMessage writes it into the box on the UI
    ''' thread.
    ''' </summary>
    Private Sub txtCapture_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCapture.TextChanged
        'Clean Data
        If txtCapture.Text = "" Then Exit Sub

        ' Both faces are redrawn from arFields only when the record parsed. A record without valid
        ' markers changes nothing and prints nothing.
        If CleanData(txtCapture.Text) = True Then
            gFormFront.RenderDB()
            If gFormBack IsNot Nothing Then
                gFormBack.RenderDB()
            End If
        Else

            Exit Sub
        End If

        ' A hidden window always prints each record. A visible one prints only when auto-print is
        ' checked.
        If Not Me.Visible Then
            'We are in unattended mode
            printSingleCard()
        Else
            If cmdAutoPrint.CheckState = CheckState.Checked Then
                printSingleCard()
            End If
        End If


    End Sub

    Private Sub tsmenuQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmenuQuit.Click
        Me.Close()
    End Sub

    Private Sub tsmenuShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmenuShow.Click
        ShowMe(True)

    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        printSingleCard()
    End Sub

    Private Sub cmdBtnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBtnPrint.Click
        printSingleCard()
    End Sub

    Private Sub ShowMe(ByVal bShow As Boolean)
        If bShow Then
            ' Taskbar presence is restored before the window is made visible.
            Me.ShowInTaskbar = True
            Me.Visible = True
            Me.WindowState = FormWindowState.Normal
        Else
            'Make sure there are no cameras
            If Check4Cam() Then
                MsgBox("Layout have camera object. Cannot set to unattended mode.")
                Exit Sub
            Else
                Me.ShowInTaskbar = False
                Me.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on ServerThread. Each pass waits for one connection, reads the whole record, hands it
    ''' to the UI thread and closes the client.
    ''' </summary>
    Private Sub CheckMessages()
        Try
            While Listening

                TCPListener.Start()
                ' This blocks until a sender connects. StopListening stops the listener, which
                ' makes this call throw a SocketException; that exception is caught silently and
                ' ends the thread.
                TCPClient = TCPListener.AcceptTcpClient()

                Dim Stream As NetworkStream
                Stream = TCPClient.GetStream

                ' The sender closes the connection after the record, which may come in several
                ' segments, so everything up to the close is read.
                Dim msRecord As New IO.MemoryStream
                Stream.CopyTo(msRecord)
                Dim strBuffer() As Byte = msRecord.ToArray()
                System.Windows.Forms.Application.DoEvents()

                Dim strTmp As String
                ' Bytes are decoded as ASCII, so any byte above 127 becomes "?" in the record.
                strTmp = ASCIIEncoding.ASCII.GetString(strBuffer)
                Dim args(0) As Object
                args(0) = strTmp
                ' Invoke waits for GetMessage to return, and with it the parse, redraw and any
                ' printing triggered by TextChanged. The next connection is therefore accepted
                ' only after the current record is fully handled.
                Me.Invoke(New MessageDelegate(AddressOf GetMessage), args)
                System.Array.Clear(strBuffer, 0, strBuffer.Length)
                System.Windows.Forms.Application.DoEvents()
                TCPClient.Close()
                ' The listener stays open between records, so a sender that connects meanwhile waits
                ' its turn instead of being refused.
                If Not Listening Then TCPListener.Stop()

            End While
        Catch sockEx As SocketException

        Catch ex As Exception
            ' Any other error is logged and the thread ends.
            ErrorLog("CheckMessages !" & ex.Message)
        End Try
    End Sub

    Private Sub GetMessage(ByVal Message As String)

        Try
            ' Clearing first makes the next assignment raise TextChanged even when a record
            ' repeats the previous one exactly. The empty text itself is ignored by the handler.
            Me.txtCapture.Text = ""
            Me.txtCapture.Text = Message
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub StartListening()
        Try
            ' Without a configured address nothing listens, and Listening stays false.
            If gIP = "" Then
                Listening = False
                Exit Sub
            End If

            Listening = True

            Dim ipAdd As IPAddress
            ' A malformed address makes Parse throw. The message is then shown and logged.
            ipAdd = IPAddress.Parse(gIP)

            Dim LocalEndPoint As New IPEndPoint(ipAdd, gPort)
            TCPListener = New TcpListener(LocalEndPoint)
            ' Load starts the first thread. Once started, a thread ends when it finds listening
            ' stopped and cannot start again, so a new one accepts from here on.
            If ServerThread.ThreadState <> Threading.ThreadState.Unstarted Then
                ServerThread = New Thread(AddressOf CheckMessages)
                ServerThread.Start()
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
            ErrorLog("StartListening !" & ex.Message)
        End Try
    End Sub

    Private Sub StopListening()
        Try
            Listening = False
            ' Stopping the listener releases a thread blocked in AcceptTcpClient.
            TCPListener.Stop()
        Catch ex As Exception
            ErrorLog("StopListening !" & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Returns True and fills arFields when the record holds a start marker before an end marker.
    ''' For example, with "&lt;", "+" and "&gt;", the input "xx&lt;A+B&gt;yy" gives iStart 3 and
    ''' iEnd 7. Substring(3, 3) yields "A+B", and the split yields "A" and "B".
    ''' </summary>
    Private Function CleanData(ByVal strInput As String) As Boolean

        Dim iStart As Integer = 0
        Dim iEnd As Integer = 0
        Dim strBuffer As String = ""
        Dim cTemp As Char = Nothing

        arFields = Nothing

        Try
            iStart = InStr(strInput, DataStart)
            iEnd = InStr(strInput, DataEnd)

            ' InStr is 1-based and returns 0 when the marker is absent. With neither marker, both
            ' values are 0 and the record is rejected. With only the end marker, the text from the
            ' beginning up to it is used.
            If iStart < iEnd Then
                strBuffer = strInput.Substring(iStart, (iEnd - iStart - 1))

                ' Fixed widths are applied before the separators, so the "|" characters they
                ' insert become field breaks too.
                strBuffer = doFixedLength(strBuffer)
                If Separator.Length > 0 Then
                    Dim arSplit() As String = Me.Separator.Split(New Char() {CChar("|")})
                    Dim strSeparator As String = ""

                    For i As Integer = 0 To arSplit.Length - 1
                        Select Case arSplit(i)
                            Case "{Tab}"
                                strSeparator = vbTab
                            Case "{CR}"
                                strSeparator = vbCr
                            Case "{LF}"
                                strSeparator = vbLf
                            Case "{CRLF}"
                                strSeparator = vbCrLf
                            Case Else
                                strSeparator = arSplit(i)
                        End Select

                        ' Every separator becomes "|", and the buffer is then split on "|". A
                        ' literal "|" in the data therefore also starts a new field.
                        strBuffer = strBuffer.Replace(strSeparator, "|")
                    Next
                End If

                arFields = strBuffer.Split(New Char() {CChar("|")})

                'Remove Filters
                For i As Integer = 0 To arFields.Length - 1
                    For j As Integer = 0 To Filters.Length - 1
                        cTemp = Filters.Substring(j, 1)
                        arFields(i) = arFields(i).Replace(cTemp, "")
                    Next
                    'Trim
                    arFields(i) = arFields(i).Trim()
                Next

                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' Any exception during parsing is reported as a rejected record.
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Inserts "|" at cumulative widths. For "{3}|{2}" and "ABCDEFG", the first insert is at 3,
    ''' giving "ABC|DEFG". The second is at 5+1, giving "ABC|DE|FG". The added i skips the pipes
    ''' already inserted.
    ''' </summary>
    Private Function doFixedLength(ByVal strInput As String) As String
        If FixedLength.Length = 0 Then Return (strInput)
        Dim strTmp As String = strInput
        Dim iCount As Integer = 0
        Dim strSplit As String = FixedLength
        strSplit = strSplit.Replace("{", "")
        strSplit = strSplit.Replace("}", "")
        Dim arSplit() As String = strSplit.Split(New Char() {CChar("|")})

        If arSplit.Length = 0 Then Return strTmp
        Dim i As Integer
        Try
            For i = 0 To arSplit.Length - 1
                ' Prefixing "0" turns an empty width into 0. A non-numeric width throws, and the
                ' string split so far is returned.
                iCount += CInt("0" & arSplit(i))
                ' Splitting stops once the cumulative width reaches the input length, so no
                ' trailing "|" is added.
                If iCount >= strInput.Length Then Exit For
                strTmp = strTmp.Insert(iCount + i, "|")
            Next
        Catch ex As Exception
        End Try
        Return strTmp
    End Function

End Class
