' Shows the product text and splash.jpg from App. After 5000 ms the timer fires once: it stops,
' hides the splash, shows Main_Ins modally and closes the splash only when that dialog returns.
Partial Public Class _Splash
    Private Sub _Splash_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        Timer1.Interval = 5000
        Timer1.Enabled = True
        Description.Text = ProductDesc
        TypeVer.Text = ProductType & " " & ProductVer
        PictureBox2.Image = Image.FromFile(IO.Path.Combine(App, "splash.jpg"))
    End Sub
    Private Sub Timer1_Tick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        Hide()
        Main_Ins.ShowDialog()
        Close()
    End Sub
End Class
