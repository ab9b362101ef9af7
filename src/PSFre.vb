' Writer of the PIPESTRESS free-format deck (.fre) and of the log, from the model read into
' ModFile. Every dimensional number is converted from the model's units (IU) to the deck's (OU).
Public Class PSFre
    Private Enum Quantity
        Length      ' mm, in, in
        Coordinate  ' mm, in, ft
        Temperature ' degC, degF, degF
        Pressure    ' bar, psi, psi
        Stress      ' N/mm2, psi, psi
        Force       ' N, lbf, lbf
        Density     ' kg/m3, lb/in3, lb/in3
        SpringRate  ' N/mm, lbf/in, lbf/in
        Expansion   ' 1/degC, 1/degF, 1/degF
    End Enum

    ' Metric value of one unit of each quantity in Metric, USA and USA2
    Private Shared ReadOnly Factor(,) As Double = {{1, 25.4, 25.4}, {1, 25.4, 304.8}, {1, 1, 1},
        {1, 0.0689476, 0.0689476}, {1, 0.00689476, 0.00689476}, {1, 4.448222, 4.448222},
        {1, 27679.9, 27679.9}, {1, 0.175127, 0.175127}, {1, 1.8, 1.8}}
    Private Shared ReadOnly UnitName() As String = {"METRIC", "USA", "USA2"}

    ' Load case numbers written, for the log
    Private Cases As New List(Of Integer)

    Private Shared Function Cv(value As Double, q As Quantity) As String
        Dim metric As Double = value * Factor(q, IU)
        If q = Quantity.Temperature AndAlso IU > 0 Then metric = (value - 32) / 1.8
        Dim result As Double = metric / Factor(q, OU)
        If q = Quantity.Temperature AndAlso OU > 0 Then result = metric * 1.8 + 32
        Return Num(result)
    End Function

    Private Shared Function Num(value As Double) As String
        Return value.ToString("G6", Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Shared Sub Log(line As String)
        LogFileWriter.WriteLine(line)
    End Sub

    Public Sub WriteComment()
        Dim format As String = (Version / 100).ToString("0.00", Globalization.CultureInfo.InvariantCulture)
        WriteNewLine("* PIPESTRESS input written by " & product_name & " from the CAEPIPE model " & fsModFile.Name)
        WriteNewLine("* CAEPIPE file format version " & format)
        WriteNewLine("* Model units: " & String.Join(" ", ModFile.Units))
        Log(product_name & " log")
        Log("Model read: " & fsModFile.Name & " (format version " & format & ")")
        Log("Deck written: " & fsFreFile.Name & " in " & UnitName(OU) & " units")
        For Each item As String In ModFile.NotTranslated
            Log("Not translated: " & item)
        Next
    End Sub

    Public Sub WriteIdentityCard()
        WriteNewLine("IDEN JB=/" & ModFile.Job & "/ CO=/" & ModFile.PipingCode & "/ UN=" & UnitName(OU) &
                     " VE=" & If(ModFile.ZVertical, "Z", "Y") & " TA=" & Cv(ModFile.Ambient, Quantity.Temperature))
    End Sub

    Public Sub WriteTitleCard()
        WriteNewLine("TITL TI=/" & ModFile.Title & "/")
    End Sub

    Private Sub WriteCase(number As Integer, fields As String)
        WriteNewLine("LCAS LC=" & number & " " & fields)
        Cases.Add(number)
    End Sub

    ' C1=.. C2=.. terms of a combination
    Private Shared Function Terms(numbers As List(Of Integer)) As String
        Return String.Join(" ", numbers.Select(Function(n, i) "C" & i + 1 & "=" & n))
    End Function

    Public Sub WriteLoadCases()
        WriteCase(2, "TY=SUST TI=/Sustained/")
        Dim number As Integer = 3
        For slot As Integer = 0 To 9
            If ModFile.Thermal(slot) Then
                Range(slot) = number
                WriteCase(number, "TY=THER TS=" & slot + 1 & " TI=/Thermal T" & slot + 1 & "/")
                number += 1
            End If
        Next
        If Analyse_Seismic Then WriteSeismic(1, {Xacc, Yacc, Zacc}, {51, 52, 53}, 151, SupportMovement, 152)
        If Analyse_Seismic2 Then WriteSeismic(2, {Xacc2, Yacc2, Zacc2}, {181, 182, 183}, 191, SupportMovement2, 192)
        If Analyse_Seismic3 Then WriteSeismic(3, {Xacc3, Yacc3, Zacc3}, {185, 186, 187}, 193, SupportMovement2, 194)
        Dim winds As New List(Of Integer)
        Dim wind() As Boolean = {Analyse_Wind, Analyse_Wind2, Analyse_Wind3, Analyse_Wind4}
        For k As Integer = 0 To 3
            If wind(k) Then
                WriteCase(61 + k, "TY=WIND TI=/Wind " & k + 1 & "/")
                winds.Add(61 + k)
            End If
        Next
        If WindCombPossible Then WriteCase(160, "TY=COMB ME=ENV " & Terms(winds) & " TI=/Wind combined/")
        If Analyse_Response Then
            WriteCase(71, "TY=RESP TI=/Response spectrum/")
            If SupportMovement Then WriteCase(171, "TY=SAM C1=71 TI=/Response spectrum with support movement/")
        End If
        Log("Load cases written: " & String.Join(" ", Cases))
        If NonLinearSupport Then Log("Warning: non-linear supports are present; their non-linear load cases are not created.")
    End Sub

    ' One case a nonzero direction, their combination where there are more, and the case with
    ' support movement.
    Private Sub WriteSeismic(n As Integer, acc() As Single, numbers() As Integer, combined As Integer,
                             movement As Boolean, withMovement As Integer)
        Dim used As New List(Of Integer)
        For d As Integer = 0 To 2
            If acc(d) <> 0 Then
                WriteCase(numbers(d), "TY=SEIS D" & "XYZ"(d) & "=" & Num(acc(d)) & " TI=/Seismic " & n & " " & "XYZ"(d) & "/")
                used.Add(numbers(d))
            End If
        Next
        If used.Count > 1 Then
            WriteCase(combined, "TY=COMB ME=SRSS " & Terms(used) & " TI=/Seismic " & n & " combined/")
            used = New List(Of Integer) From {combined}
        End If
        If movement Then WriteCase(withMovement, "TY=SAM " & Terms(used) & " TI=/Seismic " & n & " with support movement/")
    End Sub

    Public Sub WriteMaterialProperties()
        For i As Integer = 0 To ModFile.Materials.Count - 1
            Dim m As KPMod.Material = ModFile.Materials(i)
            WriteNewLine("MATL MA=" & i + 1 & " NA=/" & m.Name & "/ DE=" & Cv(m.Density, Quantity.Density) & " PR=" & Num(m.Poisson))
            For Each r As Single() In m.Rows
                WriteNewLine("MATT MA=" & i + 1 & " TE=" & Cv(r(0), Quantity.Temperature) & " EM=" & Cv(r(1), Quantity.Stress) &
                             " EX=" & Cv(r(2), Quantity.Expansion) & " SA=" & Cv(r(3), Quantity.Stress))
            Next
        Next
        Log("Materials written: " & ModFile.Materials.Count)
    End Sub

    Public Sub WriteSectionProperties()
        For i As Integer = 0 To ModFile.Sections.Count - 1
            Dim s As KPMod.Section = ModFile.Sections(i)
            WriteNewLine("SECT SE=" & i + 1 & " NA=/" & s.Name & "/ OD=" & Cv(s.OD, Quantity.Length) & " WT=" & Cv(s.Thickness, Quantity.Length) &
                         " CA=" & Cv(s.Corrosion, Quantity.Length) & " IT=" & Cv(s.InsulThickness, Quantity.Length) &
                         " ID=" & Cv(s.InsulDensity, Quantity.Density))
        Next
        Log("Sections written: " & ModFile.Sections.Count)
    End Sub

    Public Sub WriteWindCard()
        Dim wind() As Boolean = {Analyse_Wind, Analyse_Wind2, Analyse_Wind3, Analyse_Wind4}
        For k As Integer = 0 To 3
            If wind(k) Then
                WriteNewLine("WIND LC=" & 61 + k & " PR=" & Cv(ModFile.Wind(k, 0), Quantity.Pressure) & " DX=" & Num(ModFile.Wind(k, 1)) &
                             " DY=" & Num(ModFile.Wind(k, 2)) & " DZ=" & Num(ModFile.Wind(k, 3)))
            End If
        Next
    End Sub

    Public Sub WritePiping()
        Dim previous As KPMod.Element = Nothing
        Dim branches As Integer = 0
        For Each e As KPMod.Element In ModFile.Elements
            If previous Is Nothing OrElse e.FromNode <> previous.ToNode Then
                WriteNewLine("BRAN FR=" & e.FromNode)
                branches += 1
            End If
            If previous Is Nothing OrElse e.Material <> previous.Material OrElse e.Section <> previous.Section Then
                WriteNewLine("PROP MA=" & e.Material & " SE=" & e.Section)
            End If
            If previous Is Nothing OrElse e.Load <> previous.Load Then WriteConditions(ModFile.Loads(e.Load - 1))
            Dim card As String = {"PIPE", "BEND", "VALV"}(e.Type) & " TO=" & e.ToNode & " DX=" & Cv(e.DX, Quantity.Coordinate) &
                                 " DY=" & Cv(e.DY, Quantity.Coordinate) & " DZ=" & Cv(e.DZ, Quantity.Coordinate)
            If e.Type = 1 Then card &= " RA=" & Cv(e.Extra, Quantity.Coordinate)
            If e.Type = 2 Then card &= " WE=" & Cv(e.Extra, Quantity.Force)
            WriteNewLine(card)
            previous = e
        Next
        Dim vertical As String = If(ModFile.ZVertical, "Z", "Y")
        For Each s As Integer() In ModFile.Supports
            Select Case s(1)
                Case 1
                    WriteNewLine("ANCH PT=" & s(0))
                Case 2
                    WriteHanger(s(0))
                Case 3
                    WriteNewLine("REST PT=" & s(0) & " DI=" & vertical)
                Case 4
                    WriteNewLine("LIMS PT=" & s(0) & " DI=" & vertical)
            End Select
        Next
        Log("Piping written: " & ModFile.Elements.Count & " elements in " & branches & " branches, " & ModFile.Supports.Count & " supports")
    End Sub

    ' Operating temperatures and pressures of the slots in use, and the contents' gravity.
    Private Sub WriteConditions(l As KPMod.Load)
        Dim card As String = "COND"
        For k As Integer = 0 To 9
            If l.Temperature(k) <> 0 OrElse l.Pressure(k) <> 0 Then
                card &= " T" & k + 1 & "=" & Cv(l.Temperature(k), Quantity.Temperature) & " P" & k + 1 & "=" & Cv(l.Pressure(k), Quantity.Pressure)
            End If
        Next
        WriteNewLine(card & " SG=" & Num(l.SpecificGravity))
    End Sub

    ' A hanger takes its data from the hanger report row of its node.
    Private Sub WriteHanger(node As Integer)
        Dim row As HangerRow = HangerRep.FirstOrDefault(Function(h) Trim(h.Node) = CStr(node))
        If row.Node Is Nothing Then
            WriteNewLine("* HANG PT=" & node)
            Log("Warning: no hanger report row for the hanger at node " & node & "; its card is commented out.")
        Else
            WriteNewLine("HANG PT=" & node & " SR=" & Cv(row.SpringRate, Quantity.SpringRate) &
                         " HL=" & Cv(row.HotLoad, Quantity.Force) & " CL=" & Cv(row.ColdLoad, Quantity.Force))
        End If
    End Sub
End Class
