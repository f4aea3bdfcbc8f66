Imports System.IO

''' <summary>
''' Checks the config file round trip. At start, the program is expected to reopen the layout and
''' modes the config names; at quit, it is expected to write them back. The first test saves a
''' layout and wipes state while keeping files. It then writes a config naming that layout and an
''' open mode, shows a new frmMain and checks the menus, title, restored item and mode switches. The
''' second test sets auto print and a camera zoom, quits through the menu, and reads the config back
''' with clsXML.
''' </summary>
Public Class StartTests
    <Fact>
    Sub StartReopensTheLayoutAndModesNamedInTheConfig()
        UI.Run(Sub()
                   StartWithLayout("Saved")
                   AddText()
                   SaveLayout(False)
                   Fresh(keepFiles:=True)
                   ' The open mode's dotted parts are expected to map as follows: Stopped means
                   ' not listening, AP_On ticks auto print, and ViewRaw_On shows the capture box.
                   File.WriteAllText(Path.Combine(AppDir, "CapturePrint.cfg"),
                       "<CapturePrint><Me><key>Layout</key><value>Saved</value></Me>" &
                       "<Me><key>OpenMode</key><value>Open.Stopped.AP_On.ViewRaw_On</value></Me></CapturePrint>")

                   SetGlobalVariables()
                   Dim main As frmMain = CapturePrint.My.MyProject.Forms.frmMain
                   main.Show()

                   Assert.Equal({"File", "Layout", "Face", "Text", "Image", "Camera", "Magnetic Tracks"},
                                main.MainMenu1.Items.Cast(Of ToolStripItem).Skip(1).Select(Function(i) i.Text.Replace("&", "")))
                   Assert.True(main.ToolStrip1.Visible)
                   Assert.Contains("(Saved)", main.Text)
                   Assert.True(gFormFront.Controls.ContainsKey("Text1"))
                   Assert.True(main.cmdAutoPrint.Checked)
                   Assert.True(main.txtCapture.Visible)
                   Assert.False(main.Listening)
               End Sub)
    End Sub

    <Fact>
    Sub QuitKeepsLayoutAndModesInTheConfig()
        UI.Run(Sub()
                   Dim main As frmMain = StartWithLayout("Kept")
                   main.cmdAutoPrint.Checked = True
                   gCameraZoom = "2X"
                   main.tsmenuQuit.PerformClick()

                   Dim cfg As New clsXML
                   cfg.XMLPath = Path.Combine(AppDir, "CapturePrint.cfg")
                   cfg.LoadXML("CapturePrint")
                   Assert.Equal("Kept", cfg("Layout"))
                   Assert.Equal("2X", cfg("CameraZoom"))
                   ' ViewRaw_Off is expected here because this test never turned the raw view on.
                   Assert.Equal("Open.Stopped.AP_On.ViewRaw_Off", cfg("OpenMode"))
               End Sub)
    End Sub
End Class
