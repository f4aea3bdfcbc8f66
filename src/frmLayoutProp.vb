' Edits the layout's printer and data-parsing settings, which are held as shared properties on
' frmMain: Load copies them into the controls and btnSC writes them back. Picking the capture
' printer runs two WMI queries that resolve its TCP/IP host and port. Picking the ID printer looks
' up its driver and state, and a driver change re-derives the brand label. When the capture IP or
' port labels change, saving also saves the layout and restarts the application.
Imports System.Drawing.Printing

Public Class frmLayoutProp
    ''' <summary>
    ''' Set by the IP and port label TextChanged handlers and reset at the end of Load, so it
    ''' records only edits made after the form opened.
    ''' </summary>
    Private m_bPrinterCanged As Boolean

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnCPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCPrinter.Click
        ' Make an instance of the PrintDialog class.
        Dim newDlg1 As System.Windows.Forms.PrintDialog = _
           New System.Windows.Forms.PrintDialog()
        ' Get a PrinterSettings.
        newDlg1.PrinterSettings = New PrinterSettings
        ' Show the dialog. Set the printer name in the label 
        ' if OK was pressed.
        If newDlg1.ShowDialog() = DialogResult.OK Then
            ' Only the IP and port labels, which GetIPInfo sets, raise the restart flag; the
            ' printer name label does not.
            Me.lblCPrinter.Text = newDlg1.PrinterSettings.PrinterName
            GetIPInfo(lblCPrinter.Text)
        End If
    End Sub

    Private Sub btnDPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDPrinter.Click
        ' Make an instance of the PrintDialog class.
        Dim newDlg2 As System.Windows.Forms.PrintDialog = _
           New System.Windows.Forms.PrintDialog()
        ' Get a PrinterSettings.
        newDlg2.PrinterSettings = New PrinterSettings
        ' Show the dialog. Set the printer name in the label 
        ' if OK was pressed.
        If newDlg2.ShowDialog() = DialogResult.OK Then
            Me.lblDPrinter.Text = newDlg2.PrinterSettings.PrinterName
        End If
    End Sub

    Private Sub frmLayoutProp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strVal As String = frmMain.TXPrinter
        Dim arrTX() As String = strVal.Split("|"c)
        If arrTX.Length = 3 Then
            Me.lblCPrinter.Text = arrTX(0)
            Me.lblIP.Text = arrTX(1)
            Me.lblPort.Text = arrTX(2)
        End If
        ' Setting this label fires lblDPrinter_TextChanged, which fills the driver, status and
        ' brand labels.
        Me.lblDPrinter.Text = frmMain.IDPrinter
        Me.txtFilter.Text = frmMain.Filters
        Me.txtStart.Text = frmMain.DataStart
        txtSeparator.Text = frmMain.Separator
        Me.txtFixed.Text = frmMain.FixedLength
        Me.txtEnd.Text = frmMain.DataEnd
        ' A leading "." marks a brand chosen by hand; Replace strips every dot, so ".Zebra" shows
        ' as "Zebra" with the box ticked.
        If frmMain.IDPrinterBrand.StartsWith(".") Then
            chkBrand.Checked = True
            cboBrand.Text = frmMain.IDPrinterBrand.Replace(".", "")
        Else
            chkBrand.Checked = False
            cboBrand.Text = ""
        End If
        ' Filling lblIP and lblPort above fired their TextChanged handlers, so the flag is cleared
        ' here to ignore those loads.
        m_bPrinterCanged = False
    End Sub

    Private Sub btnSC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSC.Click
        ' Rebuilds the three-part string that Load splits on "|".
        frmMain.TXPrinter = lblCPrinter.Text & "|" & lblIP.Text & "|" & lblPort.Text
        frmMain.IDPrinter = Me.lblDPrinter.Text
        If chkBrand.Checked Then
            frmMain.IDPrinterBrand = "." & cboBrand.Text
        Else
            ' Without the manual override, the brand derived from the driver name is stored with
            ' no "." prefix, so Load shows the box unticked.
            frmMain.IDPrinterBrand = Me.lblBrand.Text
        End If
        frmMain.Filters = Me.txtFilter.Text
        frmMain.DataStart = txtStart.Text
        txtSeparator.Text = Trim(txtSeparator.Text)
        ' The special-character combo joins tokens with "|", so one trailing separator is removed;
        ' "{Tab}|" is stored as "{Tab}".
        If txtSeparator.Text.EndsWith("|") Then
            frmMain.Separator = txtSeparator.Text.Substring(0, txtSeparator.Text.Length - 1)
        Else
            frmMain.Separator = txtSeparator.Text
        End If
        frmMain.FixedLength = txtFixed.Text
        frmMain.DataEnd = txtEnd.Text
        Me.Close()
        ' Runs after Close; the layout is saved without the usual argument and the application
        ' restarts so the new capture port takes effect.
        If m_bPrinterCanged Then
            Dim strMsg As String = "Printer Capture Printer info changed." & vbCrLf & "Application must save current layout then restart."
            Dim lRet As MsgBoxResult = MsgBox(strMsg, MsgBoxStyle.OkOnly, "Warning")
            modLayout.SaveLayout(False)
            Application.Restart()
        End If
    End Sub

    ''' <summary>
    ''' First finds the printer's port name by exact name match in Win32_Printer, then looks that
    ''' port up in Win32_TCPIPPrinterPort for host and port number.
    ''' </summary>
    Private Sub GetIPInfo(ByVal Printername As String)
        Dim psCollctions As Management.ManagementObjectCollection
        Dim po As Management.ManagementObject
        Dim Portname As String = ""
        Dim strIP As String = ""
        Dim strPort As String = ""
        Dim pSearcher1 As New Management.ManagementObjectSearcher("SELECT * FROM Win32_Printer")
        psCollctions = pSearcher1.Get()
        For Each po In psCollctions
            If po("Name").ToString = Printername Then
                Portname = po("PortName").ToString
                Exit For
            End If
        Next
        ' Shows "None" for both labels when the printer is not found, and also for a port missing
        ' from the TCP/IP list, such as a local port.
        If Portname = "" Then
            lblIP.Text = "None"
            lblPort.Text = "None"
        Else
            Dim pSearcher2 As New Management.ManagementObjectSearcher("Select * from Win32_TCPIPPrinterPort")
            psCollctions = pSearcher2.Get()
            Dim poh As Management.ManagementObject
            For Each poh In psCollctions
                If poh("Name").ToString = Portname Then
                    strIP = poh("HostAddress").ToString
                    strPort = poh("PortNumber").ToString
                    Exit For
                End If
            Next
            If strIP = "" Or strPort = "" Then
                lblIP.Text = "None"
                lblPort.Text = "None"
            Else
                lblIP.Text = strIP
                lblPort.Text = strPort
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends a brace placeholder, not the real character, to the separator list, adding "|"
    ''' between tokens; "," followed by Tab gives ",|{Tab}".
    ''' </summary>
    Private Sub cboSpecialChar_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSpecialChar.SelectedIndexChanged
        If Me.cboSpecialChar.Text <> "" Then
            Dim strTemp As String = ""
            Select Case cboSpecialChar.Text
                Case "Tab Character"
                    strTemp = "{Tab}"
                Case "Carriage Return Character"
                    strTemp = "{CR}"
                Case "Line Feed Character"
                    strTemp = "{LF}"
                Case "New Line"
                    strTemp = "{CRLF}"
            End Select
            ' An unlisted combo value leaves strTemp empty, so only a "|" may be added.
            If txtSeparator.Text.Length = 0 Then
                txtSeparator.Text = strTemp
            Else
                If txtSeparator.Text.EndsWith("|") Then
                    txtSeparator.Text = txtSeparator.Text & strTemp
                Else
                    txtSeparator.Text = txtSeparator.Text & "|" & strTemp
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Unlike the separator field, the filter receives the actual control character.
    ''' </summary>
    Private Sub btnAddSpecial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSpecial.Click

        If Me.cboSCFilter.Text <> "" Then
            Me.txtFilter.Text = Me.txtFilter.Text & ""
            Select Case cboSCFilter.Text
                Case "Tab Character"
                    Me.txtFilter.Text = Me.txtFilter.Text & vbTab
                Case "Carriage Return Character"
                    Me.txtFilter.Text = Me.txtFilter.Text & vbCr
                Case "Line Feed Character"
                    Me.txtFilter.Text = Me.txtFilter.Text & vbLf
            End Select
        End If
    End Sub

    Private Sub lblIP_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblIP.TextChanged
        m_bPrinterCanged = True
    End Sub

    Private Sub lblPort_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblPort.TextChanged
        m_bPrinterCanged = True
    End Sub

    ''' <summary>
    ''' Scans Win32_Printer for the chosen ID printer; if none matches, the driver and status labels
    ''' keep their old text.
    ''' </summary>
    Private Sub lblDPrinter_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDPrinter.TextChanged
        Dim psCollctions As Management.ManagementObjectCollection
        Dim pSearcher1 As New Management.ManagementObjectSearcher("SELECT * FROM Win32_Printer")
        psCollctions = pSearcher1.Get()
        For Each po As Management.ManagementObject In psCollctions
            If po("Name").ToString = lblDPrinter.Text Then
                ' Changing the driver label fires lblDriver_TextChanged, which refreshes the
                ' brand.
                lblDriver.Text = po("DriverName").ToString
                ' An offline printer reports "Offline" and skips the state lookup.
                If CBool(po("WorkOffline")) Then
                    lblPStatus.Text = "Offline"
                    Exit Sub
                End If
                Try
                    ' Only the listed PrinterState values get a name; anything else, or a
                    ' conversion failure caught below, shows "Unknown".
                    Dim lRet As Integer = CInt(po("PrinterState"))
                    Dim strState As String = ""
                    Select Case lRet
                        Case 0
                            strState = "Online"
                        Case 4194432
                            strState = "LidOpen"
                        Case 144
                            strState = "OutOfPaper"
                        Case 4194448
                            strState = "OutOfPaperLidOpen"
                        Case 1024
                            strState = "Printing"
                        Case 32768
                            strState = "Initializing"
                        Case 160
                            strState = "ManualFeedInProgress"
                        Case Else
                            strState = "Unknown"
                    End Select
                    lblPStatus.Text = strState
                Catch ex As Exception
                    lblPStatus.Text = "Unknown"
                End Try
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Tests run in order and the first match wins, so a driver name containing both "NBS" and
    ''' "Zebra" gives "NBS"; matches are case-sensitive apart from the two Datacard spellings.
    ''' </summary>
    Private Function Brand() As String
        If Me.lblDriver.Text.Contains("NBS") Then
            Return "NBS"
        ElseIf Me.lblDriver.Text.Contains("Datacard") Or Me.lblDriver.Text.Contains("DataCard") Then
            Return "Datacard"
        ElseIf Me.lblDriver.Text.Contains("Fargo") Or Me.lblDriver.Text.Contains("C30") Or Me.lblDriver.Text.Contains("DTC") Then
            Return "Fargo"
        ElseIf Me.lblDriver.Text.Contains("Zebra") Or Me.lblDriver.Text.Contains("Eltron") Then
            Return "Zebra"
        Else
            Return "Generic"
        End If
    End Function
    Private Sub lblDriver_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDriver.TextChanged
        Me.lblBrand.Text = Brand()
    End Sub
End Class
