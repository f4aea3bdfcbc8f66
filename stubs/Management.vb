' Stand-in for WMI (System.Management's searcher), which Mono does not implement.
' It answers "SELECT * FROM <class>" from wmi.txt beside the program, which describes this
' machine's printers and ports: one object a line, "class|property=value|...".
Imports System.Collections.Generic
Imports System.IO

Namespace System.Management
    Public Class ManagementObject
        Private ReadOnly m_Properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(ByVal fields As IEnumerable(Of String))
            For Each field As String In fields
                Dim pair() As String = field.Split({"="c}, 2)
                m_Properties(pair(0).Trim()) = If(pair.Length = 2, pair(1).Trim(), "")
            Next
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                ' An unknown name throws KeyNotFoundException here, where WMI throws
                ' ManagementException.
                Return m_Properties(propertyName)
            End Get
        End Property
    End Class

    Public Class ManagementObjectCollection
        Inherits List(Of ManagementObject)
    End Class

    Public Class ManagementObjectSearcher
        Private ReadOnly m_Class As String

        Public Sub New(ByVal queryString As String)
            Dim words() As String = queryString.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' Only the query's last word becomes the class, so a WHERE clause is not applied as
            ' WMI would apply it.
            m_Class = words(words.Length - 1)
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim result As New ManagementObjectCollection
            Dim dataFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "wmi.txt")
            For Each line As String In File.ReadAllLines(dataFile)
                Dim fields() As String = line.Split("|"c)
                If String.Equals(fields(0).Trim(), m_Class, StringComparison.OrdinalIgnoreCase) Then
                    result.Add(New ManagementObject(fields.Skip(1)))
                End If
            Next
            Return result
        End Function
    End Class
End Namespace
