Imports System.Text.RegularExpressions

Public Class TransferTests
    Implements IDisposable

    Private ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "cptops-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Model As String = IO.Path.Combine(Folder, "m.mod")
    Private ReadOnly Deck As String = IO.Path.Combine(Folder, "m.fre")

    Public Sub New()
        IO.Directory.CreateDirectory(Folder)
        Transfer_Ins = New frmTransfer
        Main_Ins = Transfer_Ins
        arguments = {""}
        IU = 0
        OU = 0
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        IO.Directory.Delete(Folder, True)
    End Sub

    ' Writes the sample model and its hanger report and transfers them as the window does.
    Private Function Run(Optional thermal As Integer = 2, Optional accZ As Single = 0.1F, Optional deckName As String = "m.fre", Optional hangerRow As String = "") As List(Of String)
        SampleModel.Write(Model, 1210, thermal, accZ)
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.csv"), IO.Path.ChangeExtension(Model, "csv"), True)
        IO.File.AppendAllText(IO.Path.ChangeExtension(Model, "csv"), hangerRow)
        Transfer_Ins.txtKPfile.Text = Model
        Transfer_Ins.txtPSfile.Text = IO.Path.Combine(Folder, deckName)
        Return Boxes.Answered(Sub() Transfer_Ins.Transfer())
    End Function

    Private Function Output(name As String) As String
        Return IO.File.ReadAllText(IO.Path.Combine(Folder, name))
    End Function

    ' Every case that a .pos group names is a load case of the deck.
    Private Sub AssertGroupsDefined()
        Dim deckText As String = Output("m.fre")
        For Each term As Match In Regex.Matches(Output("m.pos"), " C\d+=(\d+)")
            If CInt(term.Groups(1).Value) < 5000 Then Assert.Contains("LCAS LC=" & term.Groups(1).Value & " ", deckText)
        Next
    End Sub

    <Fact>
    Public Sub StartShowsSplashThenTransferWindowAndCloseEndsIt()
        Dim splashSeen As Boolean, modelBox As String = Nothing
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick,
            Sub()
                splashSeen = splashSeen Or Application.OpenForms.OfType(Of _Splash)().Any(Function(f) f.Visible)
                If Main_Ins IsNot Nothing AndAlso Main_Ins.Visible Then
                    modelBox = Main_Ins.txtKPfile.Text
                    Main_Ins.btnExit.PerformClick()
                End If
            End Sub
        timer.Start()
        Main_Ins = Nothing
        Globals.Main()
        timer.Dispose()
        Assert.True(splashSeen)
        ' Main takes the first argument of the command line, here the runner's, as the model.
        Assert.Equal(Environment.GetCommandLineArgs()(1), modelBox)
    End Sub

    <Fact>
    Public Sub ClickIntoEmptyDeckBoxDerivesDeckName()
        Transfer_Ins.txtKPfile.Text = Model
        GetType(frmTransfer).GetMethod("txtPSfile_MouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(Transfer_Ins, {Nothing, Nothing})
        Assert.Equal(Deck, Transfer_Ins.txtPSfile.Text)
    End Sub

    <Fact>
    Public Sub TransferButtonIsRefusedWithoutLicence()
        SampleModel.Write(Model, 1210)
        Transfer_Ins.txtKPfile.Text = Model
        Transfer_Ins.txtPSfile.Text = Deck
        Transfer_Ins.Show()
        Dim texts As List(Of String) = Boxes.Answered(Sub() Transfer_Ins.btnTransfer.PerformClick())
        Transfer_Ins.Close()
        Assert.Contains("No licence server", Assert.Single(texts))
        Assert.False(IO.File.Exists(Deck))
    End Sub

    <Fact>
    Public Sub TransferWritesDeckLogAndPos()
        Assert.Contains("successfully translated", Assert.Single(Run()))
        Dim deckText As String = Output("m.fre")
        Assert.Contains("IDEN JB=/JOB-1/ CO=/B31.1/ UN=METRIC VE=Z", deckText)
        Assert.Contains("TITL TI=/Sample steam line/", deckText)
        Assert.Contains("MATT MA=2 TE=21.1 EM=195000 EX=1.6E-05 SA=138", deckText)
        Assert.Contains("SECT SE=3 NA=/2in XS/ OD=60.3", deckText)
        Assert.Contains("BRAN FR=20" & Environment.NewLine & "PROP MA=1 SE=3" & Environment.NewLine & "COND T1=350 P1=20 T2=200 P2=15 SG=0" & Environment.NewLine & "PIPE TO=60", deckText)
        Assert.Contains("HANG PT=20 SR=105.1 HL=5200 CL=5650", deckText)
        Assert.Contains("* HANG PT=50" & Environment.NewLine, deckText)
        Assert.EndsWith("ENDP" & Environment.NewLine, deckText)
        Dim log As String = Output("m_CPTOPS.log")
        Assert.Contains("Not translated: spectrum EL CENTRO", log)
        Assert.Contains("no hanger report row for the hanger at node 50", log)
        Assert.Contains("non-linear supports are present", log)
        Assert.Contains("GROU GR=6010 C1=3 C2=4 ME=2 TI=/Thermal Envelope/", Output("m.pos"))
        Assert.Contains("GROU GR=6020 C1=151 TI=/Seismic/", Output("m.pos"))
        AssertGroupsDefined()
        Run()
        Assert.Equal(deckText, Output("m.fre"))
    End Sub

    <Fact>
    Public Sub SingleThermalCaseAndSeismicDirectionGroups()
        Run(thermal:=1, accZ:=0)
        Assert.Contains("GROU GR=6010 C1=3 C2=5000 ME=2 TI=/Thermal/", Output("m.pos"))
        Assert.Contains("GROU GR=6020  C1=51 TI=/Seismic/", Output("m.pos"))
        AssertGroupsDefined()
    End Sub

    ' A report row with fewer than ten fields is still a hanger row; its missing values are 0.
    <Fact>
    Public Sub ShortHangerRowReadsAsZeros()
        Run(hangerRow:="50,1,Variable,B-268,8,90")
        Assert.Contains("HANG PT=50 SR=90 HL=0 CL=0", Output("m.fre"))
    End Sub

    ' A deck name typed without .fre gets its own log and .pos beside it.
    <Fact>
    Public Sub DeckNameWithoutExtension()
        Assert.Contains("successfully translated", Assert.Single(Run(deckName:="m")))
        Assert.EndsWith("ENDP" & Environment.NewLine, Output("m"))
        Assert.Contains("HANG PT=20 ", Output("m"))
        Assert.Contains("Not translated", Output("m_CPTOPS.log"))
        Assert.Contains("GROU GR=6000", Output("m.pos"))
    End Sub

    <Fact>
    Public Sub UnitsDialogSetsUsaOutput()
        Dim units As New frmUnit
        units.cbOutputUnit.SelectedItem = "USA"
        Run()
        Dim deckText As String = Output("m.fre")
        Assert.Contains("UN=USA", deckText)
        Assert.Contains("PIPE TO=20 DX=39.3701 ", deckText)
        Assert.Contains("COND T1=662 P1=290.075 ", deckText)
    End Sub

    <Theory>
    <InlineData(1210)>
    <InlineData(502)>
    Public Sub ModelReadsToTheEnd(version As Integer)
        SampleModel.Write(Model, version)
        Initialize()
        ModFile = New KPMod
        Assert.True(New ReadWrite().ReadModFile(Model))
        Assert.Equal("JOB-1", ModFile.Job)
        Assert.Equal(2, ModFile.Materials.Count)
        Assert.Equal(3, ModFile.Sections.Count)
        Assert.Equal(5, ModFile.Elements.Count)
        Assert.True(SeisCombPossible And WindCombPossible And NonLinearSupport)
        Assert.Equal(0.2F, Xacc)
        Assert.Equal(If(version > 502, "ALL", ""), list_desc)
        Assert.Equal(version > 720, ModFile.NotTranslated.Contains("revision REV A"))
    End Sub

    <Theory>
    <InlineData(1211, "must be <= 12.1")>
    <InlineData(0, "cannot be 0.0")>
    <InlineData(499, "must be > 5.0")>
    Public Sub RefusedVersions(version As Integer, message As String)
        SampleModel.Write(Model, version)
        ModFile = New KPMod
        Dim result As Boolean = True
        Assert.Contains(message, Assert.Single(Boxes.Answered(Sub() result = New ReadWrite().ReadModFile(Model))))
        Assert.False(result)
    End Sub

    <Theory>
    <InlineData("", "Enter all the necessary data")>
    <InlineData("missing.mod", "does not exist")>
    Public Sub CheckInputMessages(modelName As String, message As String)
        Transfer_Ins.txtKPfile.Text = If(modelName = "", "", IO.Path.Combine(Folder, modelName))
        Transfer_Ins.txtPSfile.Text = Deck
        Assert.Contains(message, Assert.Single(Boxes.Answered(Sub() Transfer_Ins.Transfer())))
        Assert.False(IO.File.Exists(Deck))
    End Sub
End Class
