' Prints one ID card from a front and a back design form through System.Drawing.Printing, then
' writes magnetic stripe data by a means chosen from the printer brand. printSingleCard builds a
' new PrintDocument, sets the module state and starts the job. PrintPage draws the form that
' m_strFace names, recursing through its controls via DrawControl and DrawPictureBox and scaling
' text and images from 1/100 inch into points. On a duplex job it asks for a back page first, and
' it encodes the stripe only on the last page. Datacard tracks go to EncodeMagstripe, NBS tracks
' are written in track-named fonts, and any other brand gets sentinel-wrapped strings built by
' MagSentinel.
Imports System.Collections
Imports System.Security.Cryptography
Imports System.Xml.Serialization
Imports System.Drawing.Printing.PrintDocument
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Drawing.Font
Imports System.Drawing
Imports System.Windows
Imports System.ComponentModel.Design
Imports System.Management
Imports System.Runtime.InteropServices


Module modPrint

    ''' <summary>
    ''' The face the next PrintPage call draws. printSingleCard sets it to "Front" before each job,
    ''' PrintPage moves it to "Back", and QueryPageSettings reads it for orientation.
    ''' </summary>
    Dim m_strFace As String
    ''' <summary>
    ''' Sentinel-wrapped tracks built by MagSentinel and read by the Case Else branch of PrintPage.
    ''' A track here is rebuilt only when its source in gMagneticStripe is non-empty.
    ''' </summary>
    Dim m_MagCode As gGlobalVars.MagneticValues

    ''' <summary>
    ''' Set from frmMain.BackFace on each print. bDuplexed becomes its inverse and decides whether
    ''' PrintPage asks for a back page.
    ''' </summary>
    Dim bFaceOnly As Boolean = True
    Dim bDuplexed As Boolean = False

    ''' <summary>
    ''' WithEvents lets the Handles clauses below bind to each new PrintDocument assigned here.
    ''' </summary>
    Friend WithEvents PrintDoc1 As PrintDocument

    ''' <summary>
    ''' ANSI entry point. Each call in this module writes a track string at (10, 10) on the printer
    ''' HDC.
    ''' </summary>
    Declare Function ExtTextOut Lib "gdi32" Alias "ExtTextOutA" (ByVal hDC As Integer, ByVal x As Integer, ByVal y As Integer, ByVal wOptions As Integer, ByRef lpRect As RECT, ByVal lpString As String, ByVal nCount As Integer, ByVal lpDX As IntPtr) As Integer
    ''' <summary>
    ''' Returns the object that was selected before. The NBS branch keeps that value to restore it
    ''' or to delete it.
    ''' </summary>
    <DllImport("Gdi32.dll")> Public Function SelectObject(ByVal hdc As IntPtr, ByVal hObject As IntPtr) As IntPtr
    End Function
    ''' <summary>
    ''' Only lfFaceName is filled before this call, so every other LOGFONT field stays zero.
    ''' </summary>
    Private Declare Function CreateFontIndirect Lib "gdi32" Alias "CreateFontIndirectA" (ByRef lpLogFont As LOGFONT) As Integer
    Private Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer

    Private Declare Function EncodeMagstripe Lib "ICE_API" Alias "_EncodeMagstripe@20" (ByVal hdc As Integer, ByRef ptrack1 As TRACKDATA, ByRef ptrack2 As TRACKDATA, ByRef ptrack3 As TRACKDATA, ByRef reserved As Integer) As Integer

    ''' <summary>
    ''' Laid out as the ANSI LOGFONT. The face name is marshalled inline as a fixed 32-character
    ''' buffer.
    ''' </summary>
    Private Structure LOGFONT
        Dim lfHeight As Integer
        Dim lfWidth As Integer
        Dim lfEscapement As Integer
        Dim lfOrientation As Integer
        Dim lfWeight As Integer
        Dim lfItalic As Byte
        Dim lfUnderline As Byte
        Dim lfStrikeOut As Byte
        Dim lfCharSet As Byte
        Dim lfOutPrecision As Byte
        Dim lfClipPrecision As Byte
        Dim lfQuality As Byte
        Dim lfPitchAndFamily As Byte
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)> Dim lfFaceName As String
    End Structure

    Public Structure RECT
        Dim Left As Integer
        Dim Top As Integer
        Dim Right As Integer
        Dim Botton As Integer
    End Structure

    ''' <summary>
    ''' One track for EncodeMagstripe. szTrackData is marshalled inline as 128 chars, and nLength
    ''' holds the count before padding.
    ''' </summary>
    Public Structure TRACKDATA
        Dim nLength As Integer
        <VBFixedString(128), MarshalAs(UnmanagedType.ByValArray, SizeConst:=128)> Public szTrackData() As Char
    End Structure

    ''' <summary>
    ''' Print runs the job synchronously, raising QueryPageSettings and PrintPage for each page. For
    ''' that reason m_strFace, bDuplexed and the orientation are all set before it.
    ''' </summary>
    Sub printSingleCard()
        If frmMain.IDPrinter = "" Then
            MsgBox("An ID printer name is required a the layout properties.")
        Else
            bFaceOnly = Not frmMain.BackFace

            If PrintDoc1 IsNot Nothing Then PrintDoc1.Dispose()
            PrintDoc1 = New PrintDocument
            PrintDoc1.DocumentName = "PrintCard"
            ' Only an installed name is set: Mono throws on any other instead of leaving the
            ' settings invalid.
            Dim bInstalled As Boolean = Printing.PrinterSettings.InstalledPrinters.Cast(Of String).Contains(frmMain.IDPrinter)
            If bInstalled Then PrintDoc1.PrinterSettings.PrinterName = frmMain.IDPrinter
            If bInstalled AndAlso PrintDoc1.PrinterSettings.IsValid Then
                ' Example: BackFace True gives bFaceOnly False and bDuplexed True, so the job has
                ' two pages.
                bDuplexed = Not bFaceOnly
                m_strFace = "Front"
                ' The page takes the front's orientation here: Mono keeps this one for the whole job
                ' and ignores the one QueryPageSettings sets.
                PrintDoc1.DefaultPageSettings.Landscape = (gFormFront.Tag = "Landscape")
                PrintDoc1.Print()
            Else
                MsgBox("Printer " & frmMain.IDPrinter & " is not valid. Select a valid one in the design mode. Print Canceled")
            End If

        End If
    End Sub
    ''' <summary>
    ''' Called once per page. It draws the current face and then either requests the back page or,
    ''' on the last page, encodes the stripe and ends the job.
    ''' </summary>
    Private Sub PrintDoc1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDoc1.PrintPage
        Dim frm As Form

        If m_strFace = "Back" Then
            frm = gFormBack
        Else
            frm = gFormFront
        End If

        If Not frm.BackgroundImage Is Nothing Then
            ' The first rectangle is the destination, sized to the form in points, as DrawPictureBox
            ' places pictures. The whole background image is stretched into it.
            Dim sr As RectangleF = New RectangleF(0, 0, frm.Width * 0.72F, frm.Height * 0.72F)
            Dim dr As RectangleF = New RectangleF(0, 0, frm.BackgroundImage.Width, frm.BackgroundImage.Height)
            ' Point units hold only around this draw, and Display is restored afterwards, so
            ' DrawControl starts in the unit it expects.
            e.Graphics.PageUnit = GraphicsUnit.Point
            e.Graphics.DrawImage(frm.BackgroundImage, sr, dr, GraphicsUnit.Pixel)
            e.Graphics.PageUnit = GraphicsUnit.Display
        End If

        ' Controls(0) is the top of the z-order. Going from the last index down paints
        ' back-to-front, so the topmost control ends on top.
        For i As Integer = frm.Controls.Count - 1 To 0 Step -1
            DrawControl(frm.Controls(i), e.Graphics, 0, 0, e)
        Next

        Dim rcEmpty As RECT

        ' On a duplex job the front page returns here before any encoding, so the stripe is
        ' written once, on the back page. A single-face job encodes on the front.
        If bDuplexed And m_strFace = "Front" Then
            e.HasMorePages = True
            m_strFace = "Back"
            Exit Sub
        End If

        ' Any exception from the encoding is caught below. It is reported only when some track
        ' holds data; otherwise the page ends without a message.
        Try
            ' Dots are removed before the match, so a brand written with dots still meets one of
            ' the cases below.
            Dim strMagCodeCompanyBrand As String = frmMain.IDPrinterBrand.Replace(".", "")

            Select Case strMagCodeCompanyBrand
                Case "Datacard"
                    SendPassThroughDataCard(e.Graphics, gMagneticStripe.Track1, gMagneticStripe.Track2, gMagneticStripe.Track3)
                Case "NBS"
                    ' Each non-empty track is written while a font whose face name names that
                    ' track is selected into the DC.
                    Dim hdc As IntPtr = e.Graphics.GetHdc

                    Try
                        Dim lf2 As New LOGFONT
                        Dim font As IntPtr
                        Dim hFont As IntPtr
                        Dim r1 As Integer
                        Dim ptrFontTrack As IntPtr

                        lf2.lfFaceName = "Track 1 - Magnetic stripe"
                        font = CreateFontIndirect(lf2)
                        ' hFont keeps the DC's original font so it can be selected back at the
                        ' end.
                        hFont = SelectObject(hdc, font)

                        If gMagneticStripe.Track1.Length > 0 Then
                            ExtTextOut(hdc, 10, 10, 2, rcEmpty, gMagneticStripe.Track1, gMagneticStripe.Track1.Length, IntPtr.Zero)
                        End If

                        If gMagneticStripe.Track2.Length > 0 Then
                            lf2.lfFaceName = "Track 2 - Magnetic stripe"
                            font = CreateFontIndirect(lf2)
                            ptrFontTrack = SelectObject(hdc, font)
                            ' The track font selected before is done with.
                            DeleteObject(CInt(ptrFontTrack))
                            ExtTextOut(hdc, 10, 10, 2, rcEmpty, gMagneticStripe.Track2, gMagneticStripe.Track2.Length, IntPtr.Zero)
                        End If

                        If gMagneticStripe.Track3.Length > 0 Then
                            lf2.lfFaceName = "Track 3 - Magnetic stripe"
                            font = CreateFontIndirect(lf2)
                            ptrFontTrack = SelectObject(hdc, font)
                            ' The track font selected before is done with.
                            DeleteObject(CInt(ptrFontTrack))
                            ExtTextOut(hdc, 10, 10, 2, rcEmpty, gMagneticStripe.Track3, gMagneticStripe.Track3.Length, IntPtr.Zero)
                        End If

                        ' Selecting the original font back takes the last track font out of the
                        ' DC. GDI does not delete an object while it is selected, so this must
                        ' come before the DeleteObject below.
                        r1 = CInt(SelectObject(hdc, hFont))

                        r1 = DeleteObject(CInt(font))
                    Finally
                        ' The HDC is released even when the gdi32 calls throw, as in SendPassThroughDataCard.
                        e.Graphics.ReleaseHdc(hdc)
                    End Try


                ' Zebra and every other brand write sentinel-wrapped strings. MagSentinel must run
                ' first, since it fills m_MagCode.
                Case Else
                    If strMagCodeCompanyBrand = "Zebra" Then
                        MagSentinel("Zebra")
                    Else
                        MagSentinel("Generic")
                    End If

                    Dim hdc As IntPtr = e.Graphics.GetHdc

                    Try
                        'Write track values
                        If gMagneticStripe.Track1.Length > 0 Then
                            ExtTextOut(hdc, 10, 10, 2, rcEmpty, m_MagCode.Track1, m_MagCode.Track1.Length, IntPtr.Zero)
                        End If
                        If gMagneticStripe.Track2.Length > 0 Then
                            ExtTextOut(hdc, 10, 10, 2, rcEmpty, m_MagCode.Track2, m_MagCode.Track2.Length, IntPtr.Zero)
                        End If
                        If gMagneticStripe.Track3.Length > 0 Then
                            ExtTextOut(hdc, 10, 10, 2, rcEmpty, m_MagCode.Track3, m_MagCode.Track3.Length, IntPtr.Zero)
                        End If
                    Finally
                        e.Graphics.ReleaseHdc(hdc)
                    End Try

            End Select
            ' Set after encoding so the job ends with this page.
            e.HasMorePages = False

        Catch ex As Exception
            ' A card with track data is out without its stripe: whoever prints it is told.
            If gMagneticStripe.Track1 & gMagneticStripe.Track2 & gMagneticStripe.Track3 <> "" Then
                ErrorLog("PrintPage !" & ex.Message)
                MsgBox("Encode magnetic stripe failed. " & ex.Message)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Raised before each page. It sets orientation from the Tag of the face about to print.
    ''' m_strFace already reads "Back" when the second page is queried, because PrintPage changed it
    ''' at the end of the first.
    ''' </summary>
    Private Sub PrintDoc1_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles PrintDoc1.QueryPageSettings
        If m_strFace = "Back" Then
            If gFormBack.Tag = "Landscape" Then
                e.PageSettings.Landscape = True
            Else
                e.PageSettings.Landscape = False
            End If
        Else
            If gFormFront.Tag = "Landscape" Then
                e.PageSettings.Landscape = True
            Else
                e.PageSettings.Landscape = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws one control at its page position, then recurses into its children with the offsets
    ''' increased by this control's Left and Top. Only Labels and PictureBoxes draw themselves; any
    ''' other type draws just its children. Example: a Label at (10, 20) inside a Panel at (100, 50)
    ''' lands at (110, 70).
    ''' </summary>
    Private Sub DrawControl(ByVal ctl As Control, ByVal gr As Graphics, ByVal x_off As Integer, ByVal y_off As Integer, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim l As Integer = x_off + ctl.Left
        Dim t As Integer = y_off + ctl.Top
        Dim w As Integer = ctl.Width
        Dim h As Integer = ctl.Height

        Select Case TypeName(ctl)
            Case "Label"
                Dim brush As Brush
                Dim rect As RectangleF

                Dim lbl As Label

                lbl = DirectCast(ctl, Label)

                brush = New SolidBrush(lbl.BackColor)

                ' The border and the fill use the Display unit, so l, t, w and h go in unscaled.
                If lbl.BorderStyle <> BorderStyle.None Then
                    gr.DrawRectangle(Pens.Black, l, t, w, h)
                End If

                ' A white background is not filled, which leaves whatever is already drawn beneath
                ' the label showing.
                If lbl.BackColor <> Color.White Then
                    gr.FillRectangle(brush, l, t, w, h)
                End If

                ' The text is placed in points, 0.72 of the page's 1/100 inch: Mono's print Graphics
                ' takes a text rectangle in 1/100 inch as if it were in points, and clips the text away.
                rect = New RectangleF(l * 0.72F, t * 0.72F, w * 0.72F, h * 0.72F)

                ' The background brush is done with, and a new one in ForeColor draws the text.
                brush.Dispose()
                brush = New SolidBrush(lbl.ForeColor)

                Dim frmt As New StringFormat

                ' Only the three Middle alignments are mapped, centred up and down as on screen. Any
                ' other TextAlign keeps the StringFormat default, which is Near.
                Select Case lbl.TextAlign
                    Case ContentAlignment.MiddleCenter : frmt.Alignment = StringAlignment.Center : frmt.LineAlignment = StringAlignment.Center
                    Case ContentAlignment.MiddleLeft : frmt.Alignment = StringAlignment.Near : frmt.LineAlignment = StringAlignment.Center
                    Case ContentAlignment.MiddleRight : frmt.Alignment = StringAlignment.Far : frmt.LineAlignment = StringAlignment.Center
                End Select

                ' rect is already in points, so the Point unit is set only around DrawString.
                gr.PageUnit = GraphicsUnit.Point
                gr.DrawString(lbl.Text, lbl.Font, brush, rect, frmt)
                gr.PageUnit = GraphicsUnit.Display
                brush.Dispose()

            Case "PictureBox"
                Dim pb As PictureBox
                pb = DirectCast(ctl, PictureBox)
                If pb.BorderStyle <> BorderStyle.None Then
                    gr.DrawRectangle(Pens.Black, l, t, w, h)
                End If
                DrawPictureBox(pb, gr, l, t, w, h)

        End Select

        ' Children are positioned from this control's page position, so nested containers add up
        ' their offsets.
        If ctl.Controls.Count > 0 Then
            x_off = x_off + ctl.Left
            y_off = y_off + ctl.Top

            For i As Integer = ctl.Controls.Count - 1 To 0 Step -1
                DrawControl(ctl.Controls(i), gr, x_off, y_off, e)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Works out a destination box in page units and a source area in image pixels from the
    ''' PictureBox's SizeMode. It then draws with the destination scaled into points, as for labels.
    ''' A PictureBox without an Image draws nothing.
    ''' </summary>
    Private Sub DrawPictureBox(ByVal ctl As Control, ByVal gr As Graphics, ByVal l As Integer, ByVal t As Integer, ByVal w As Integer, ByVal h As Integer)
        Dim pb As PictureBox = DirectCast(ctl, PictureBox)
        Dim rDst As RectangleF
        Dim rSrc As RectangleF
        If Not pb.Image Is Nothing Then
            ' Any SizeMode without a case here, such as Zoom, leaves rDst and rSrc at their zero
            ' default, so nothing visible is drawn.
            Select Case pb.SizeMode
                ' The whole image is stretched into the control's box.
                Case PictureBoxSizeMode.AutoSize, PictureBoxSizeMode.StretchImage
                    rDst = New RectangleF(l, t, w, h)
                    rSrc = New RectangleF(0, 0, pb.Image.Width, pb.Image.Height)
                Case PictureBoxSizeMode.CenterImage
                    rDst = New RectangleF()
                    rSrc = New RectangleF()
                    ' Example: with a box 100 wide and an image 160 wide, dw is -30, so image
                    ' pixels 30 to 130 fill the box. With a box 200 wide and the same image, dw is
                    ' 20, so the whole image is drawn 20 right of l.
                    Dim dw As Integer = (w - pb.Image.Width) \ 2
                    Dim dh As Integer = (h - pb.Image.Height) \ 2
                    If dw < 0 Then
                        rDst.X = l
                        rDst.Width = w
                        rSrc.X = -dw
                        rSrc.Width = w
                    Else
                        rDst.X = l + dw
                        rDst.Width = pb.Image.Width
                        rSrc.X = 0
                        rSrc.Width = pb.Image.Width
                    End If
                    If (dh < 0) Then
                        rDst.Y = t
                        rDst.Height = h
                        rSrc.Y = -dh
                        rSrc.Height = h
                    Else
                        rDst.Y = t + dh
                        rDst.Height = pb.Image.Height
                        rSrc.Y = 0
                        rSrc.Height = pb.Image.Height
                    End If
                ' The image's top-left w by h area is drawn 1:1 into the box.
                Case PictureBoxSizeMode.Normal
                    rDst = New RectangleF(l, t, w, h)
                    rSrc = New RectangleF(0, 0, w, h)
            End Select
            ' The destination is placed in points, as the text in DrawControl: Mono's print Graphics
            ' takes it in 1/100 inch as if it were in points.
            rDst = New RectangleF(rDst.X * 0.72F, rDst.Y * 0.72F, rDst.Width * 0.72F, rDst.Height * 0.72F)
            gr.PageUnit = GraphicsUnit.Point
            gr.DrawImage(pb.Image, rDst, rSrc, GraphicsUnit.Pixel)
            gr.PageUnit = GraphicsUnit.Display
        End If
    End Sub

    ''' <summary>
    ''' Builds m_MagCode from gMagneticStripe using a backtick-separated template of nine parts.
    ''' Parts 0, 3 and 6 go before tracks 1 to 3, and parts 2, 5 and 8 go after them.
    ''' </summary>
    Private Sub MagSentinel(ByVal strBrand As String)
        '%  Corresponds to Track 1 Start Sentinel  on some models
        '$  Corresponds to Track2 Start Sentinel  on some models
        '# Corresponds to Track3 Start Sentinel   on some models
        Dim SentinelArray() As String
        Dim strEncrpytedPIN As String
        Dim strSentinel As Object = "~1%`^`?`~2;`=`?`~3;`=`?"

        If strBrand = "Zebra" Then
            strSentinel = "${1`^`}$`${2`^`}$`${3`^`}$"
        End If

        ' Split on the backtick, the default template gives "~1%", "^", "?", "~2;", "=", "?",
        ' "~3;", "=", "?".
        SentinelArray = strSentinel.Split("`")

        strEncrpytedPIN = ""

        If gMagneticStripe.Track1.Length > 0 Then
            ' Only track 1 is upper-cased. Example: track 1 "ab12" becomes "~1%AB12?" with the
            ' default template and "${1AB12}$" with Zebra's.
            m_MagCode.Track1 = SentinelArray(0) & UCase(gMagneticStripe.Track1) & SentinelArray(2)
        End If


        If gMagneticStripe.Track2.Length > 0 Then
            m_MagCode.Track2 = SentinelArray(3) & gMagneticStripe.Track2 & SentinelArray(5)
        End If

        If gMagneticStripe.Track3.Length > 0 Then
            m_MagCode.Track3 = SentinelArray(6) & gMagneticStripe.Track3 & SentinelArray(8)
        End If


    End Sub

    ''' <summary>
    ''' Hands the three tracks to EncodeMagstripe on the printer's HDC and returns True when that
    ''' call returns non-zero. The HDC is released in Finally so the Graphics can be used again even
    ''' if the call throws.
    ''' </summary>
    Public Function SendPassThroughDataCard(ByVal inGraphics As Graphics, ByVal T1 As String, ByVal T2 As String, ByVal T3 As String) As Boolean
        Dim bRet As Boolean = False
        Dim hdc As IntPtr = inGraphics.GetHdc

        Try

            Dim track1 As TRACKDATA
            ' Each track is padded with nulls to the 128 chars of the marshalled buffer, while
            ' nLength keeps the unpadded count. Example: "1234" gives nLength 4 and 124 trailing
            ' nulls.
            track1.szTrackData = T1.PadRight(128, ChrW(0))
            track1.nLength = T1.Length
            Dim track2 As TRACKDATA
            track2.szTrackData = T2.PadRight(128, ChrW(0))
            track2.nLength = T2.Length
            Dim track3 As TRACKDATA
            track3.szTrackData = T3.PadRight(128, ChrW(0))
            track3.nLength = T3.Length

            bRet = EncodeMagstripe(hdc, track1, track2, track3, 0) <> 0
        Finally
            inGraphics.ReleaseHdc(hdc)
        End Try

        Return bRet
    End Function


End Module
