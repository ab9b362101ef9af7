Imports System.Reflection

' Runs a piece of the program that shows message boxes: each box is closed, its text kept.
Friend Module Boxes
    Public Function Answered(action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    Dim text As FieldInfo = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    If text IsNot Nothing Then
                        texts.Add(text.GetValue(box))
                        box.Close()
                    End If
                Next
            End Sub
        timer.Start()
        action()
        timer.Dispose()
        Return texts
    End Function
End Module
