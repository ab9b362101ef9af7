' Stand-in for the licence server client, which is not part of this project and cannot be had
' here. It always refuses: CheckLicense answers an "Error,..." text, so no transfer starts from it.
Public Module License
    Public Function CheckLicense(product As String, code As String) As String
        Return "Error,No licence server is available for " & product & " (" & code & ")."
    End Function

    Public Function DecodeRetVal(value As String) As Boolean
        Return False
    End Function

    Public Sub ReleaseLicense(product As String)
    End Sub
End Module
