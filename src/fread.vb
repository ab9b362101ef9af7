' Reads one value of the model file from the global BiRead.
Public Module fread
    Public Sub Read(ByRef value As Integer)
        value = BiRead.ReadInt32()
    End Sub

    ' Text of a fixed length, padded with spaces or NULs.
    Public Sub Read(ByRef value As String, length As Integer)
        value = BytEnc.GetString(BiRead.ReadBytes(length)).Trim(" "c, Chr(0))
    End Sub
End Module
