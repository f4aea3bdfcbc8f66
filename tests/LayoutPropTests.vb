''' <summary>
''' Drives the layout properties dialog, which frmMain opens modally from cmdLayoutProp, so each
''' test registers its actions with WhenShown before the click that would block. PickPrinter answers
''' the print dialog that the printer buttons open by choosing a combo entry and clicking OK. The
''' tests check four things: the dialog shows frmMain's current values; picking printers fills the
''' driver, status, brand, IP and port labels; values reach frmMain through btnSC but not through
''' btnClose; and the special-character lists insert separator tokens and filter characters.
''' </summary>
Public Class LayoutPropTests
    ''' <summary>Picks a printer in the print dialog that the printer buttons open.</summary>
    Private Shared Sub PickPrinter(ByVal name As String)
        WhenShown("DialogForm", Sub(f)
                                    ' Searches only the top-level controls and their direct
                                    ' children, so a combo box or button nested two levels deep
                                    ' would not be found.
                                    Dim all As IEnumerable(Of Control) = f.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(c.Controls.Cast(Of Control)))
                                    all.OfType(Of ComboBox).First().SelectedItem = name
                                    ' Ampersands are removed because button text may carry a
                                    ' mnemonic marker, such as "&OK".
                                    all.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "OK").PerformClick()
                                End Sub)
    End Sub

    <Fact>
    Sub PrintersAreLookedUpAndValuesKeptOnApplyOnly()
        UI.Run(Sub()
                   Dim main As frmMain = StartWithLayout("Card")
                   main.IDPrinterBrand = ".Datacard"
                   main.Separator = "+"
                   Dim shown As String() = Nothing
                   WhenShown("frmLayoutProp", Sub(f)
                                                  Dim dialog As frmLayoutProp = f
                                                  ' Captured before anything changes, so it shows what
                                                  ' the dialog loaded from frmMain: the ".Datacard"
                                                  ' brand is expected to show without its leading dot,
                                                  ' with chkBrand ticked.
                                                  shown = {dialog.txtSeparator.Text, dialog.cboBrand.Text, dialog.chkBrand.Checked.ToString()}
                                                  ' Registered here, inside the properties dialog's
                                                  ' handler, because btnDPrinter opens the print
                                                  ' dialog modally on the next line.
                                                  PickPrinter("CardPrinter")
                                                  dialog.btnDPrinter.PerformClick()
                                                  ' The driver and status labels come from the chosen
                                                  ' installed printer, and the brand label is derived
                                                  ' from the driver text, as the next test checks.
                                                  Assert.Equal({"Zebra P330i Card Printer", "Online", "Zebra"}, {dialog.lblDriver.Text, dialog.lblPStatus.Text, dialog.lblBrand.Text})
                                                  ' With chkBrand cleared, the value applied to
                                                  ' frmMain is expected to be the bare brand with no
                                                  ' leading dot.
                                                  dialog.chkBrand.Checked = False
                                                  dialog.txtStart.Text = "["
                                                  dialog.txtEnd.Text = "]"
                                                  dialog.txtFixed.Text = "{2}|{3}"
                                                  ' Applied as ";", so the trailing empty token after
                                                  ' the pipe is dropped.
                                                  dialog.txtSeparator.Text = ";|"
                                                  dialog.btnSC.PerformClick()
                                              End Sub)
                   main.cmdLayoutProp.PerformClick()
                   ' Checked only after PerformClick returns, since that returns when the modal
                   ' dialog closes.
                   Assert.Equal({"+", "Datacard", "True"}, shown)
                   Assert.Equal({"CardPrinter", "Zebra", "[", "]", "{2}|{3}", ";"},
                                {main.IDPrinter, main.IDPrinterBrand, main.DataStart, main.DataEnd, main.FixedLength, main.Separator})

                   WhenShown("frmLayoutProp", Sub(f)
                                                  Dim dialog As frmLayoutProp = f
                                                  PickPrinter("CapturePrinter")
                                                  dialog.btnCPrinter.PerformClick()
                                                  Assert.Equal({"127.0.0.1", "9100"}, {dialog.lblIP.Text, dialog.lblPort.Text})
                                                  dialog.txtStart.Text = "<"
                                                  ' Closing discards edits: DataStart keeps the "["
                                                  ' applied earlier rather than the "<" typed, and
                                                  ' TXPrinter is expected as "|None|None" rather than
                                                  ' the printer picked.
                                                  dialog.btnClose.PerformClick()
                                              End Sub)
                   main.cmdLayoutProp.PerformClick()
                   Assert.Equal({"|None|None", "["}, {main.TXPrinter, main.DataStart})
               End Sub)
    End Sub

    <Fact>
    Sub BrandFollowsTheDriverNameInOrder()
        UI.Run(Sub()
                   StartWithLayout("Card")
                   Dim dialog As New frmLayoutProp
                   dialog.Show()
                   ' The list order matters: the first brand rule that matches wins. A driver text
                   ' that names two brands takes the brand of the earlier rule, known model
                   ' prefixes map to their brand, and matching is case-sensitive, so the
                   ' all-lowercase name falls to Generic.
                   For Each pair As String() In {({"NBS Datacard", "NBS"}), ({"DataCard SP35", "Datacard"}), ({"Datacard", "Datacard"}),
                                                 ({"Fargo", "Fargo"}), ({"HDP C30", "Fargo"}), ({"DTC550", "Fargo"}),
                                                 ({"Zebra", "Zebra"}), ({"Eltron P310", "Zebra"}), ({"zebra", "Generic"}), ({"Unidentified", "Generic"})}
                       dialog.lblDriver.Text = pair(0)
                       Assert.Equal(pair(1), dialog.lblBrand.Text)
                   Next
                   ' Setting a printer name that is not installed resets the driver label, which
                   ' in turn sets the brand.
                   dialog.lblDPrinter.Text = "NoSuchPrinter"
                   Assert.Equal("Unidentified", dialog.lblDriver.Text)
                   dialog.Dispose()
               End Sub)
    End Sub

    <Fact>
    Sub SpecialCharactersJoinSeparatorsAsTokensAndFiltersAsCharacters()
        UI.Run(Sub()
                   StartWithLayout("Card")
                   Dim dialog As New frmLayoutProp
                   dialog.Show()
                   ' Moves to the second tab, where the separator and filter lists are.
                   dialog.TabControl1.SelectedIndex = 1
                   dialog.txtSeparator.Text = ""
                   ' Picking from cboSpecialChar appends a token to txtSeparator. With an empty
                   ' box it adds no pipe; after "{Tab}" it adds "|{CRLF}"; after text already
                   ' ending in "|", as in "+|", it adds only "{CR}".
                   dialog.cboSpecialChar.SelectedItem = "Tab Character"
                   Assert.Equal("{Tab}", dialog.txtSeparator.Text)
                   dialog.cboSpecialChar.SelectedItem = "New Line"
                   Assert.Equal("{Tab}|{CRLF}", dialog.txtSeparator.Text)
                   dialog.txtSeparator.Text = "+|"
                   dialog.cboSpecialChar.SelectedItem = "Carriage Return Character"
                   Assert.Equal("+|{CR}", dialog.txtSeparator.Text)

                   dialog.txtFilter.Text = "#"
                   dialog.cboSCFilter.SelectedItem = "Line Feed Character"
                   ' Filters, unlike separators, get the real control character appended, with no
                   ' token and no pipe between entries.
                   dialog.btnAddSpecial.PerformClick()
                   dialog.cboSCFilter.SelectedItem = "Tab Character"
                   dialog.btnAddSpecial.PerformClick()
                   Assert.Equal("#" & vbLf & vbTab, dialog.txtFilter.Text)
                   dialog.Dispose()
               End Sub)
    End Sub
End Class
