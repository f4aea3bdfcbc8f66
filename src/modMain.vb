' Starts the application and holds shared helpers. Main checks the licence and fills the global
' paths and start-up settings from a .cfg file named after the executable, then runs frmMain.
' SaveXMLConfig writes the camera zoom, the last layout and an OpenMode string back to that file.
' The remaining functions turn fonts, colours, points and images into strings and back for the
' layout files, log errors to ers.log, and derive gIP and gPort from frmMain.TXPrinter.
Imports System.ComponentModel
Imports System.IO
Imports EMngr

Module modMain

    ''' <summary>
    ''' WinForms needs a single-threaded apartment for its COM-based dialogs. A licence check that
    ''' fails or throws ends the process at once with End, before any form is shown.
    ''' </summary>
    <STAThread()>
    Public Sub Main()
        Try
            Dim objSec As New Verifier
            If objSec.VerifyLic(Application.StartupPath) Then
                gLicMode = objSec.LicMode
            Else
                End
            End If
            SetGlobalVariables()
        Catch ex As Exception
            End
        End Try
        ' Visual styles are turned on before frmMain's default instance is created and run, so its
        ' controls use them.
        Application.EnableVisualStyles()
        Application.Run(frmMain)
    End Sub

    Public Sub SetGlobalVariables()
        Try

            gAppPath = Application.StartupPath
            ' A trailing separator lets later code join file names directly onto gAppPath; the
            ' system's own keeps those names good for the picture files read and written natively.
            If Not gAppPath.EndsWith(Path.DirectorySeparatorChar) Then gAppPath += Path.DirectorySeparatorChar
            LoadXMLConfig()
            ' A layout name from the config is cleared when its file no longer exists under
            ' Layouts, so an empty gLayout2Open means there is nothing to reopen.
            gLayout2Open = myConfig("Layout")
            If gLayout2Open <> "" Then
                If Not File.Exists(gAppPath & "Layouts\" & gLayout2Open & ".layout") Then gLayout2Open = ""
            End If
            gOpenMode = myConfig("OpenMode")

        Catch ex As Exception
            ErrorLog("SetGlobalVariables !" & ex.Message)
        End Try
    End Sub

    Public Sub LoadXMLConfig()
        Try
            Dim strFileName As String
            Dim strConfigFile As String
            ' Dir returns only the file name of the running assembly, and dropping its last four
            ' characters removes the extension. For example, App.exe gives App, and the config
            ' file is App.cfg beside it.
            strFileName = Dir(System.Reflection.Assembly.GetExecutingAssembly.Location)
            strFileName = Left(strFileName, Len(strFileName) - 4)

            strConfigFile = gAppPath & strFileName & ".cfg"
            myConfig.XMLPath = strConfigFile
            If File.Exists(strConfigFile) Then
                myConfig.LoadXML(strFileName)
            Else
                ' False is passed when there is no file to read, as SaveLayout does after deleting
                ' the old layout.
                myConfig.LoadXML(strFileName, False)
            End If
        Catch ex As Exception
            ErrorLog("LoadXMLConfig !" & ex.Message)
        End Try
    End Sub


    Public Sub SaveXMLConfig()
        Try
            myConfig("CameraZoom") = gCameraZoom
            myConfig("Layout") = gCurrLayout

            ' OpenMode is built from four dot-separated parts. For example, a visible window that
            ' is listening, with auto-print off and raw view on, gives
            ' Open.Listening.AP_Off.ViewRaw_On.
            If Not frmMain.ShowInTaskbar Then
                gOpenMode = "Hide"
            Else
                gOpenMode = "Open"
            End If
            If frmMain.Listening Then
                gOpenMode &= ".Listening"
            Else
                gOpenMode &= ".Stopped"
            End If
            If frmMain.cmdAutoPrint.Checked Then
                gOpenMode &= ".AP_On"
            Else
                gOpenMode &= ".AP_Off"
            End If
            If frmMain.cmdViewRaw.Checked Then
                gOpenMode &= ".ViewRaw_On"
            Else
                gOpenMode &= ".ViewRaw_Off"
            End If
            myConfig("OpenMode") = gOpenMode

            myConfig.SaveXML()
        Catch ex As Exception
            ErrorLog("SaveXMLConfig !" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Appends a timestamped line to ers.log. Callers use it inside their Catch blocks, so a
    ''' failure here is swallowed rather than raised from inside another handler.
    ''' </summary>
    Public Sub ErrorLog(ByVal strError As String)
        Try
            Dim f As StreamWriter = New StreamWriter(gAppPath & "ers.log", True)
            f.WriteLine(DateTime.Now.ToShortDateString() + " " + DateTime.Now.ToShortTimeString() + ": " + strError)
            f.Flush()
            f.Close()
        Catch ex As Exception
            'Ignored
        End Try
    End Sub

    Public Function GetInput(ByVal strCaption As String, _
                             Optional ByVal bAllowSpecialChar As Boolean = True, _
                             Optional ByVal bAllowFirstNum As Boolean = True) As String
        Dim frmInput As New frmInput
        frmInput.AllowSpecialChars = bAllowSpecialChar
        frmInput.AllowFirstToBeNumber = bAllowFirstNum
        frmInput.strCaption = strCaption
        frmInput.ShowDialog()
        Return frmInput.ResponseValue
    End Function

    ''' <summary>
    ''' Decodes base64 text into an image, and logs and returns Nothing when the text or the image
    ''' data is bad. The MemoryStream stays open because GDI+ needs the stream for the whole life of
    ''' an image made by Image.FromStream.
    ''' </summary>
    Public Function Text2Image(ByVal strText As String) As Image
        Try
            Dim imageBytes As Byte() = Convert.FromBase64String(strText)
            Dim ms As New IO.MemoryStream(imageBytes)
            Text2Image = Image.FromStream(ms)
        Catch ex As Exception
            ErrorLog("Text2Image !" & ex.Message)
            Text2Image = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Always encodes as PNG, whatever the source format, so backgrounds reload without loss.
    ''' Returns Nothing on failure.
    ''' </summary>
    Public Function Image2Text(ByVal imgInput As Image) As String
        Try
            Dim Conv As String
            Dim ms As New IO.MemoryStream()
            imgInput.Save(ms, Imaging.ImageFormat.Png)
            Conv = Convert.ToBase64String(ms.ToArray())
            Image2Text = Conv
        Catch ex As Exception
            ErrorLog("Text2Image !" & ex.Message)
            Image2Text = Nothing
        End Try
    End Function

    Public Function Font2String(ByVal Input As Font) As String
        ' Writes "family,size,style", the size with a decimal point whatever the culture.
        ' FontFromString splits on the commas and parses style as an integer.
        Font2String = Input.FontFamily.Name & "," & Input.Size.ToString(Globalization.CultureInfo.InvariantCulture) & "," & Input.Style
    End Function

    Public Function Color2String(ByVal Input As Color) As String
        ' A named colour keeps its KnownColor number; any other, such as one picked in the colour
        ' dialog, is written as its ARGB value, which is negative for an opaque colour.
        If Input.IsKnownColor Then Return CStr(CInt(Input.ToKnownColor))
        Return CStr(Input.ToArgb)
    End Function

    ''' <summary>
    ''' Reverses Color2String. KnownColor numbers are positive, while an opaque ARGB value is
    ''' negative: -65536 is opaque red and goes to FromArgb. Zero also goes to FromArgb and gives
    ''' transparent black.
    ''' </summary>
    Public Function ColorFromString(ByVal Input As String) As Color
        If CInt(Input) > 0 Then Return Color.FromKnownColor(CInt(Input))
        Return Color.FromArgb(CInt(Input))
    End Function

    Public Function PointFromString(ByVal Input As String) As Point
        Dim converter As [TypeConverter] = TypeDescriptor.GetConverter(GetType(Point))
        ' Parses the PointConverter text form, for example "10, 20", with a comma between the two
        ' whatever the culture, as the layout is saved.
        Return CType(converter.ConvertFromInvariantString(Input), Point)
    End Function

    ''' <summary>
    ''' Reverses Font2String: "Arial,12.5,1" gives Arial at 12.5 points in Bold, since FontStyle 1
    ''' is Bold.
    ''' </summary>
    Public Function FontFromString(ByVal Input As String) As Font
        Dim strVal() As String
        strVal = Input.Split(","c)
        FontFromString = New Font(strVal(0), Single.Parse(strVal(1), Globalization.CultureInfo.InvariantCulture), CType(Integer.Parse(strVal(2)), FontStyle))

    End Function

    ''' <summary>
    ''' Reports whether either face holds a control whose name contains Cami anywhere. With no Front
    ''' face, Exit Function returns the Boolean default of False. The Back face is searched only
    ''' when it exists.
    ''' </summary>
    Public Function Check4Cam() As Boolean
        If IsNothing(gFormFront) Then Exit Function
        Dim cControl As Control
        Dim strName As String = ""
        For Each cControl In gFormFront.Controls
            strName = cControl.Name
            If strName.Contains("Cami") Then Return True
        Next
        If Not gFormBack Is Nothing Then
            For Each cControl In gFormBack.Controls
                strName = cControl.Name
                If strName.Contains("Cami") Then Return True
            Next
        End If
        Return False
    End Function

    ''' <summary>
    ''' TXPrinter must hold exactly three pipe-separated parts. The second part becomes gIP, the
    ''' third becomes gPort, and the first is not used. An empty value or any other shape leaves
    ''' both globals unchanged.
    ''' </summary>
    Public Sub SetListenerValues()
        If frmMain.TXPrinter = "" Then Exit Sub
        Dim strTemp() As String
        strTemp = frmMain.TXPrinter.Split("|")
        If strTemp.Length <> 3 Then Exit Sub
        gIP = strTemp(1)
        gPort = strTemp(2)
    End Sub

End Module
