Module gGlobalVars

#Region "Structures"
    Public Structure MagneticValues
        Public Track1 As String
        Public Track2 As String
        Public Track3 As String
    End Structure
#End Region

#Region "Licensing"

    Public myConfig As New clsXML
    Public gLicMode As String = ""

#End Region


    'Return values from child forms
    Public gCameraZoom As String = ""
    Public gOpenMode As String = ""

    'Global variables
    Public gAppPath As String
    Public gCurrLayout As String = ""
    Public gbChanged As Boolean = False
    ''' <summary>
    ''' Set by the Open dialog to the chosen layout name, without extension.
    ''' </summary>
    Public gLayout2Open As String

    'Referencing the two main form layout
    Public gFormFront As frmLayout
    Public gFormBack As frmLayout
    ''' <summary>
    ''' Element creation does nothing when this is empty, uses the front form for "Front", and uses
    ''' the back form for any other value.
    ''' </summary>
    Public gFocusFace As String

    'Layout XML
    Public g_xmlLayout As New clsXML

    'Element variables
    Public gFocusObject As String = ""

    'Scanner/reader variables
    Public gMagneticStripe As MagneticValues

    'Server struct
    Public gIP As String = "None"
    Public gPort As String = "None"


End Module
