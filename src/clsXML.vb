Imports System.Xml
''' <summary>
''' Settings are rows of one table named Me inside a DataSet whose name becomes the root element.
''' For example: &lt;Name&gt;&lt;Me&gt;&lt;key&gt;Font&lt;/key&gt;&lt;value&gt;My
''' Font&lt;/value&gt;&lt;/Me&gt;&lt;/Name&gt;.
''' </summary>
Public Class clsXML

    '***********************************************************************************************
    '* This class is an easy to use XML wrapper for purposes of saving/loading settings  
    '* Each setting is stored under a key name as a string value
    '*
    '* Example to set a key named Font
    '* settings("Font") = "My Font"
    '*
    '* To save your key structure simply call clsXML.SaveXML
    '* To load the structure call clsXML.LoadXML
    '*
    '***********************************************************************************************

    Private _XMLPath As String
    Private _MeName As String 'name of root node
    Private _ds As DataSet

    Private Sub InitializeDataset()
        'this sub initializes the dataset as well as the single table with key/ value structure
        With _ds
            .DataSetName = _MeName
            ' LoadXML must run before any other member. The indexer, Clear, Remove and
            ' GetDataTable all use Tables(0).
            .Tables.Add("Me")
            .Tables(0).Columns.Add("key", GetType(String))
            .Tables(0).Columns.Add("value", GetType(String))
        End With
    End Sub

    Public Sub New()
        _ds = New DataSet
    End Sub

    Public Sub LoadXML(ByVal Name As String, Optional ByVal OpenExisting As Boolean = True)
        Try
            _MeName = Name
            InitializeDataset()
            _ds.Clear()
            If OpenExisting Then
                Dim settings As New XmlReaderSettings()
                ' With DTD processing prohibited and no resolver, a file containing a DOCTYPE
                ' fails to load, and no external resources are fetched.
                settings.DtdProcessing = DtdProcessing.Prohibit
                settings.XmlResolver = Nothing
                ' XMLPath must be set before loading an existing file or saving.
                Using reader As XmlReader = XmlReader.Create(_XMLPath, settings)
                    _ds.ReadXml(reader, XmlReadMode.InferSchema)
                End Using
            End If
        Catch ex As Exception
            ' The new exception keeps only the path, not the original cause.
            Throw New Exception("Unable to load " & _XMLPath & ".")
        End Try
    End Sub

    Public Sub SaveXML()
        Try
            _ds.WriteXml(_XMLPath)
        Catch ex As Exception
            Throw New Exception("Could not save to " & _XMLPath & ".")
        End Try
    End Sub

    Default Public Property Item(ByVal Key As String) As String
        Get
            'This is the retrieve value function
            Dim DV As New DataView(_ds.Tables(0))
            Dim rowFound As Integer = -1

            With DV
                ' Lookups follow the table's case sensitivity, which is off by default, so "font"
                ' finds a row stored as "Font". Keys are trimmed on every get, set and remove.
                .Sort = "key"
                rowFound = .Find(Key.Trim)
                If rowFound > -1 Then
                    ' A missing key and a key with no value both read as an empty string.
                    If IsDBNull(DV(rowFound).Item("value")) Then
                        Return ""
                    Else
                        Return DV(rowFound).Item("value")
                    End If
                Else
                    Return ""
                End If
            End With
        End Get
        Set(ByVal Value As String)
            'This is the insert/update value function
            Dim DV As New DataView(_ds.Tables(0))
            Dim rowFound As Integer = -1

            With DV
                .Sort = "key"
                rowFound = .Find(Key.Trim)
                If rowFound = -1 Then
                    ' The setter never adds a second row for a key already present.
                    Dim row As String() = {Key.Trim, Value}

                    _ds.Tables(0).Rows.Add(row)
                Else
                    ' The stored key takes the spelling of the trimmed key just given.
                    DV(rowFound).Item("key") = Key.Trim
                    DV(rowFound).Item("value") = Value
                End If
            End With
        End Set
    End Property

    ''' <summary>
    ''' Rows are dropped, but the table and its columns remain, so the indexer still works
    ''' afterwards.
    ''' </summary>
    Public Sub Clear()
        'Clear delete all the faster by dropping the data.
        _ds.Tables(0).Rows.Clear()

    End Sub

    Public Property XMLPath() As String
        Get
            Return _XMLPath
        End Get
        Set(ByVal Value As String)
            _XMLPath = Value
        End Set
    End Property

    Public Sub Remove(ByVal Key As String)
        'this sub will delete only specific item specified by key
        Dim DV As New DataView(_ds.Tables(0))
        Dim rowFound As Integer = -1

        With DV
            .Sort = "key"
            rowFound = .Find(Key.Trim)
            If rowFound > -1 Then
                DV(rowFound).Delete()
            Else
                ' Unlike the getter, removing a missing key throws.
                Throw New Exception("Cannot find the specified key.")
            End If
        End With

    End Sub

    ''' <summary>
    ''' This is the live table, so changes made through it are written by SaveXML.
    ''' </summary>
    Public Function GetDataTable() As DataTable
        'returns the table within the dataset
        Return _ds.Tables(0)
    End Function

End Class
