' Stand-in for the licence verifier (EMngr). It knows no key and always refuses,
' so Sub Main ends before any window opens.
Namespace EMngr
    Public Class Verifier
        Public ReadOnly Property LicMode As String
            Get
                Return ""
            End Get
        End Property

        Public Function VerifyLic(ByVal path As String) As Boolean
            Return False
        End Function
    End Class
End Namespace
