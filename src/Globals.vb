Module Globals
    ' Forms and workers of one run
    Public Transfer_Ins As frmTransfer
    Public Main_Ins As frmTransfer
    Public read_write_file As ReadWrite
    Public ModFile As KPMod
    Public FreFile As PSFre

    ' One row of the hanger report (.csv)
    Public Structure HangerRow
        Public Node As String
        Public No As Integer
        Public type As String
        Public Figure As String
        Public Size As String
        Public SpringRate As Double
        Public VertTravel As Double
        Public HoriTravel As Double
        Public HotLoad As Double
        Public ColdLoad As Double
    End Structure
    Public HangerRep() As HangerRow

    ' Model file
    Public fsModFile As IO.FileStream
    Public BiRead As IO.BinaryReader
    Public BytEnc As Text.Encoding = Text.Encoding.ASCII
    Public KPVERSION As Integer
    Public Version As Integer
    Public NonLinearSupport As Boolean
    Public current_element As Integer
    Public layout_offset As Integer
    Public list_desc As String

    ' Deck and log
    Public fsFreFile As IO.FileStream
    Public FreFileWriter As IO.StreamWriter
    Public fsLogFile As IO.FileStream
    Public LogFileWriter As IO.StreamWriter
    ' Thermal slot T1..T10 -> load case number of the deck (0: not analysed)
    Public Range(9) As Integer

    ' Analyses of the model, as the POSTR writer reads them
    Public Analyse_Seismic, Analyse_Seismic2, Analyse_Seismic3 As Boolean
    Public Xacc, Yacc, Zacc, Xacc2, Yacc2, Zacc2, Xacc3, Yacc3, Zacc3 As Single
    Public SeisCombPossible, SeisCombPossible2, SeisCombPossible3 As Boolean
    Public SupportMovement, SupportMovement2 As Boolean
    Public Analyse_Wind, Analyse_Wind2, Analyse_Wind3, Analyse_Wind4 As Boolean
    Public WindCombPossible As Boolean
    Public Analyse_Response As Boolean

    ' Unit systems of the model (IU) and of the deck (OU): Metric = 0, USA = 1, USA2 = 2
    Public IU As Integer
    Public OU As Integer

    ' Product
    Public Product As String = "CPTOPS"
    Public pcode As String = "CP2PS"
    Public product_name As String = "CPTOPS"
    Public Description As String = "CAEPIPE-to-PIPESTRESS Translator"
    Public ProductDesc As String = Description
    Public ProductType As String = "Translator"
    Public ProductVer As String = "Version 1.0"
    Public App As String
    Public arguments() As String

    Public Sub ShowError(message As String)
        MsgBox(message, MsgBoxStyle.Critical, product_name)
    End Sub

    Public Sub WriteNewLine(line As String)
        FreFileWriter.WriteLine(line)
    End Sub

    ' Resets every per-run value, so that each transfer starts clean.
    Public Sub Initialize()
        ReDim HangerRep(0)
        ReDim Range(9)
        Version = 0
        NonLinearSupport = False
        current_element = 0
        layout_offset = 0
        list_desc = ""
        Analyse_Seismic = False : Analyse_Seismic2 = False : Analyse_Seismic3 = False
        Xacc = 0 : Yacc = 0 : Zacc = 0 : Xacc2 = 0 : Yacc2 = 0 : Zacc2 = 0 : Xacc3 = 0 : Yacc3 = 0 : Zacc3 = 0
        SeisCombPossible = False : SeisCombPossible2 = False : SeisCombPossible3 = False
        SupportMovement = False : SupportMovement2 = False
        Analyse_Wind = False : Analyse_Wind2 = False : Analyse_Wind3 = False : Analyse_Wind4 = False
        WindCombPossible = False
        Analyse_Response = False
        Transfer_Ins.pbCPTOPS.Maximum = 100
        Transfer_Ins.pbCPTOPS.Value = 0
    End Sub

    ' Started by CAEPIPE with the model file as its argument, or alone.
    Public Sub Main()
        App = AppDomain.CurrentDomain.BaseDirectory
        arguments = Environment.GetCommandLineArgs().Skip(1).DefaultIfEmpty("").ToArray()
        Transfer_Ins = New frmTransfer
        Main_Ins = Transfer_Ins
        Transfer_Ins.txtKPfile.Text = arguments(0)
        Application.Run(New _Splash)
    End Sub
End Module
