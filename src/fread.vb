' Reads one value of the model file from the global BiRead.
Public Module fread
    Public Sub Read(ByRef value As Integer)
        value = BiRead.ReadInt32()
    End Sub

    ' Text of a fixed length, read as KPMod reads the model's texts.
    Public Sub Read(ByRef value As String, length As Integer)
        value = KPMod.Text(BiRead, BytEnc, length)
    End Sub
End Module
