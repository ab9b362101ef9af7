''' <summary>
''' Two combo-box handlers turn the chosen unit label into a code (Metric 0, USA 1, USA2 2), storing
''' it in IU for input and OU for output.
''' </summary>
Public Class frmUnit

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub cbInputUnit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbInputUnit.SelectedIndexChanged
        ' An unlisted item or no selection matches no case, so IU keeps its previous value.
        Select Case cbInputUnit.SelectedItem
            Case "Metric"
                IU = 0
            Case "USA"
                IU = 1
            Case "USA2"
                IU = 2
        End Select
    End Sub


    Private Sub cbOutputUnit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbOutputUnit.SelectedIndexChanged
        ' Same mapping as the input handler, and an unlisted item likewise leaves OU unchanged.
        Select Case cbOutputUnit.SelectedItem
            Case "Metric"
                OU = 0
            Case "USA"
                OU = 1
            Case "USA2"
                OU = 2
        End Select
    End Sub
End Class
