''' <summary>
''' Moves pipe-model data between files and the program's shared state: it reads a comma-separated
''' hanger report into HangerRep, reads a binary model file section by section through ModFile, and
''' writes the FRE and POSTR text files. Each method returns True on success, and the readers end
''' with the default False when the file is missing, lacks the report marker or has an unsupported
''' version. Model reading and FRE writing keep their streams in fields rather than locals and
''' advance Transfer_Ins.pbCPTOPS after each step. The POSTR writer builds its load-case groups from
''' Range and the analysis flags and reports any failure in a message box.
''' </summary>
Public Class ReadWrite
    ''' <summary>
    ''' Makes two passes over the file on channel 2. The first only looks for a line containing
    ''' "Hanger report", and without one the function ends returning the default False with
    ''' HangerRep untouched. The second pass parses the rows.
    ''' </summary>
    Public Function ReadHangerReport(FileName As String) As Boolean
        Dim ArrLine() As String
        Dim Line As String
        Dim i As Integer = 1
        Dim bhangers As Boolean = False
        ' A missing file also ends the function with False, before any channel is opened.
        If Not IO.File.Exists(FileName) Then Exit Function
        FileOpen(2, FileName, OpenMode.Input)
        Do Until EOF(2)
            Line = LineInput(2) 'read line from file
            If Line.Contains("Hanger report") Then bhangers = True
        Loop
        FileClose(2)
        If Not bhangers Then Exit Function
        FileOpen(2, FileName, OpenMode.Input)
        Do Until EOF(2)
            ArrLine = LineInput(2).Split(",")
            ' Only rows with at least five comma-separated fields are stored (upper bound above
            ' 3). Shorter lines, such as headings, are skipped without advancing i.
            If ArrLine.GetUpperBound(0) > 3 Then
                ' i is one more than the number of rows stored so far, and the current row goes to
                ' HangerRep(i - 1). Growing to upper bound i each time means that after three rows
                ' the array has indices 0 to 3, with the rows in 0 to 2.
                ReDim Preserve HangerRep(i)
                ' A row short of the ten fields reads its missing values as non-numeric.
                If ArrLine.GetUpperBound(0) < 9 Then ReDim Preserve ArrLine(9)
                HangerRep(i - 1).Node = ArrLine(0)
                ' A non-numeric count becomes 1, while the numeric fields below fall back to 0;
                ' e.g. a row starting "N10,,VAR," gives No = 1.
                If IsNumeric(ArrLine(1)) Then
                    HangerRep(i - 1).No = ArrLine(1)
                Else
                    HangerRep(i - 1).No = 1
                End If
                HangerRep(i - 1).type = ArrLine(2)
                HangerRep(i - 1).Figure = ArrLine(3)
                HangerRep(i - 1).Size = ArrLine(4)
                If IsNumeric(ArrLine(5)) Then HangerRep(i - 1).SpringRate = ArrLine(5) Else HangerRep(i - 1).SpringRate = 0
                If IsNumeric(ArrLine(6)) Then HangerRep(i - 1).VertTravel = ArrLine(6) Else HangerRep(i - 1).VertTravel = 0
                If IsNumeric(ArrLine(7)) Then HangerRep(i - 1).HoriTravel = ArrLine(7) Else HangerRep(i - 1).HoriTravel = 0
                If IsNumeric(ArrLine(8)) Then HangerRep(i - 1).HotLoad = ArrLine(8) Else HangerRep(i - 1).HotLoad = 0
                If IsNumeric(ArrLine(9)) Then HangerRep(i - 1).ColdLoad = ArrLine(9) Else HangerRep(i - 1).ColdLoad = 0
                i = i + 1
            End If
        Loop
        FileClose(2)
        ' Returns True once the marker was found, even if no row qualified.
        Return True
    End Function
    Public Function ReadModFile(FileName As String) As Boolean
        'open model file in binary mode
        fsModFile = New System.IO.FileStream(FileName, IO.FileMode.Open)
        BiRead = New System.IO.BinaryReader(fsModFile)
        ' KPVERSION is the highest file version accepted, in hundredths: 1210 shows as 12.1 in the
        ' messages. A file at 1211 is rejected, while 500 to 1210 pass the checks below.
        KPVERSION = 1210
        NonLinearSupport = False
        ModFile.KpVersion(BiRead, BytEnc)
        ' Each rejected version closes the stream, shows the error and ends with the default
        ' False.
        If Version > KPVERSION Then
            fsModFile.Close()
            ShowError("CAEPIPE file format version must be <= " & CStr(KPVERSION / 100))
            Exit Function
        ElseIf Version = 0 Then
            fsModFile.Close()
            ShowError("CAEPIPE version cannot be 0.0")
            Exit Function
        ElseIf Version < 500 Then
            fsModFile.Close()
            ShowError("CAEPIPE file format version must be > 5.0 and <= " & CStr(KPVERSION / 100))
            Exit Function
        End If
        ' Files at version 502 or lower skip the three trailing reads at the end, and the bar's
        ' maximum is lowered to 97 for them.
        If Version <= 502 Then Transfer_Ins.pbCPTOPS.Maximum = 97
        Transfer_Ins.pbCPTOPS.PerformStep()
        ' The section reads must stay in this order: each one consumes the next part of the same
        ' binary stream, so reordering or dropping one would misalign every later read. Sections
        ' added in later versions are read only when Version passes their threshold.
        ModFile.Qa_Block(BiRead, BytEnc)
        Transfer_Ins.pbCPTOPS.PerformStep()
        If Version > 720 Then
            ModFile.read_revctrl(BiRead, BytEnc)
            Transfer_Ins.pbCPTOPS.PerformStep()
        End If
        ModFile.Option_File(BiRead, BytEnc)
        Transfer_Ins.pbCPTOPS.PerformStep()
        ModFile.Wind_Load(BiRead, BytEnc)
        Transfer_Ins.pbCPTOPS.PerformStep()
        ModFile.read_spectrum(BiRead, BytEnc)
        Transfer_Ins.pbCPTOPS.PerformStep()
        ModFile.read_time_History(BiRead, BytEnc)
        Transfer_Ins.pbCPTOPS.PerformStep()
        ModFile.read_harmonic(BiRead, BytEnc)
        Transfer_Ins.pbCPTOPS.PerformStep()
        ModFile.Z_Vertical(BiRead, BytEnc)
        Transfer_Ins.pbCPTOPS.PerformStep()
        ModFile.Node_Increment(BiRead, BytEnc)
        Transfer_Ins.pbCPTOPS.PerformStep()
        ModFile.Read_Units(BiRead, BytEnc)
        Transfer_Ins.pbCPTOPS.PerformStep()
        ModFile.Read_Load_Cases(BiRead, BytEnc)
        Transfer_Ins.pbCPTOPS.PerformStep()
        ' This step takes no reader, so it consumes nothing from the stream.
        ModFile.Read_Graphics_data()
        Transfer_Ins.pbCPTOPS.PerformStep()
        ModFile.Read_Material_Data(BiRead, BytEnc)
        Transfer_Ins.pbCPTOPS.PerformStep()
        ModFile.Read_Section_Data(BiRead, BytEnc)
        Transfer_Ins.pbCPTOPS.PerformStep()
        ModFile.Read_load_data(BiRead, BytEnc)
        Transfer_Ins.pbCPTOPS.PerformStep()
        ModFile.read_beam_materials(BiRead, BytEnc)
        Transfer_Ins.pbCPTOPS.PerformStep()
        ModFile.read_beam_sections(BiRead, BytEnc)
        Transfer_Ins.pbCPTOPS.PerformStep()
        ModFile.read_beam_loads(BiRead, BytEnc)
        Transfer_Ins.pbCPTOPS.PerformStep()
        ModFile.read_pumps(BiRead, BytEnc)
        Transfer_Ins.pbCPTOPS.PerformStep()
        ModFile.read_compressors(BiRead, BytEnc)
        Transfer_Ins.pbCPTOPS.PerformStep()
        ModFile.read_turbines(BiRead, BytEnc)
        Transfer_Ins.pbCPTOPS.PerformStep()
        ModFile.read_spectrums(BiRead, BytEnc)
        Transfer_Ins.pbCPTOPS.PerformStep()
        If Version >= 1050 Then
            ModFile.read_spectrum_levels(BiRead, BytEnc)
            Transfer_Ins.pbCPTOPS.PerformStep()
        End If
        ModFile.read_force_spectrums(BiRead, BytEnc)
        Transfer_Ins.pbCPTOPS.PerformStep()
        ModFile.read_time_functions(BiRead, BytEnc)
        Transfer_Ins.pbCPTOPS.PerformStep()
        ModFile.read_soils(BiRead, BytEnc)
        Transfer_Ins.pbCPTOPS.PerformStep()
        If Version > 690 Then
            ModFile.read_allowables(BiRead, BytEnc)
            Transfer_Ins.pbCPTOPS.PerformStep()
        End If
        ModFile.read_elements(BiRead, BytEnc)
        Transfer_Ins.pbCPTOPS.PerformStep()
        ModFile.read_nodes(BiRead, BytEnc)
        Transfer_Ins.pbCPTOPS.PerformStep()
        ' These trailing values follow the nodes and are read only for files above version 502.
        If Version > 502 Then
            'read current element number, layout offset and list description.
            fread.Read(current_element)
            Transfer_Ins.pbCPTOPS.PerformStep()
            fread.Read(layout_offset)
            Transfer_Ins.pbCPTOPS.PerformStep()
            fread.Read(list_desc, 32)
            Transfer_Ins.pbCPTOPS.PerformStep()
        End If
        fsModFile.Close()
        Return True
    End Function
    ''' <summary>
    ''' Both the FRE file and the log beside it are opened with FileMode.Open, so each must already
    ''' exist or the open throws. Their writers stay open through all the FreFile steps in this
    ''' fixed card order and are closed only after the ENDP line.
    ''' </summary>
    Public Function WriteFreFile(FileName As String) As Boolean
        fsFreFile = New System.IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Write)
        FreFileWriter = New System.IO.StreamWriter(fsFreFile)
        ' The extension is replaced, e.g. "model.fre" becomes "model_CPTOPS.log".
        Dim LogFileName As String = IO.Path.ChangeExtension(FileName, Nothing) & "_CPTOPS.log"
        fsLogFile = New System.IO.FileStream(LogFileName, IO.FileMode.Open, IO.FileAccess.Write)
        LogFileWriter = New System.IO.StreamWriter(fsLogFile)
        FreFile.WriteComment()
        FreFile.WriteIdentityCard()
        ' The progress increments here add up to 40, plus one PerformStep before ENDP.
        Transfer_Ins.pbCPTOPS.Increment(4)
        FreFile.WriteTitleCard()
        Transfer_Ins.pbCPTOPS.Increment(4)
        FreFile.WriteLoadCases()
        Transfer_Ins.pbCPTOPS.Increment(6)
        FreFile.WriteMaterialProperties()
        Transfer_Ins.pbCPTOPS.Increment(8)
        FreFile.WriteSectionProperties()
        Transfer_Ins.pbCPTOPS.Increment(4)
        FreFile.WriteWindCard()
        Transfer_Ins.pbCPTOPS.Increment(2)
        FreFile.WritePiping()
        Transfer_Ins.pbCPTOPS.Increment(8)
        'Write the EndPipe card and close the files
        Transfer_Ins.pbCPTOPS.PerformStep()
        WriteNewLine("ENDP")
        Transfer_Ins.pbCPTOPS.Increment(4)
        FreFileWriter.Close()
        LogFileWriter.Close()
        Return True
    End Function
    Public Function WritePOSTRFile(FileName As String) As Boolean
        Try
            ' The POSTR file sits beside FileName with its extension swapped, e.g. "model.fre"
            ' gives "model.pos", and FileMode.Create overwrites any earlier one.
            Dim PostrName As String = IO.Path.ChangeExtension(FileName, "pos")
            Dim fsPostrFile As New System.IO.FileStream(PostrName, IO.FileMode.Create, IO.FileAccess.Write)
            Dim PostrWriter As New System.IO.StreamWriter(fsPostrFile)
            Dim Str As String = ""
            ' j numbers the Cn entries, so after the loop it is one more than the count of
            ' positive Range values.
            Dim j As Integer = 1
            ' Each positive value among Range(0) to Range(9) becomes the next Cn entry; e.g.
            ' Range(0)=3 and Range(4)=7 give "C1=3 C2=7 " and j = 3.
            For i As Integer = 0 To 9
                If Range(i) > 0 Then
                    Str &= "C" & j & "=" & Range(i) & " "
                    j += 1
                End If
            Next
            PostrWriter.WriteLine("IDN1 DALTATO India Pvt. Ltd. and DALTATO Systems, Inc.")
            PostrWriter.WriteLine("IDN2 POSTR file generated by CPTOPS")
            PostrWriter.WriteLine("IDN3 POSTR file corresponding to " + FileName)
            PostrWriter.WriteLine("SPAC")
            PostrWriter.WriteLine("GROU GR=5000 RP=1 TI=/ZERO/")
            PostrWriter.WriteLine("GROU GR=6000 C1=" & 2 & " TI=/Sustained/")
            ' With two or more positive cases (j > 2) the thermal group is an envelope of them.
            ' With one or none, C2=5000 pairs it with the zero group written above.
            If j > 2 Then
                PostrWriter.WriteLine("GROU GR=6010 " & Str & "ME=2 TI=/Thermal Envelope/")
            Else
                PostrWriter.WriteLine("GROU GR=6010 " & Str & "C2=5000 ME=2 TI=/Thermal/")
            End If
            Dim TY As String
            ' When more than one acceleration is nonzero the last test wins, so X and Z both set
            ' give C1=53. Support movement takes precedence over the direction. Without support
            ' movement, a possible combination replaces the directional case.
            If Analyse_Seismic Then
                If Xacc <> 0 Then Str = " C1=" & 51
                If Yacc <> 0 Then Str = " C1=" & 52
                If Zacc <> 0 Then Str = " C1=" & 53
                If SupportMovement Then
                    TY = "GROU GR=6020 C1=" & 152 & " TI=/Seismic/"
                Else
                    TY = "GROU GR=6020 " & Str & " TI=/Seismic/"
                    If SeisCombPossible Then TY = "GROU GR=6020 C1=" & 151 & " TI=/Seismic/"
                End If
                PostrWriter.WriteLine(TY)
            End If
            ' The second and third seismic blocks follow the same pattern with their own case
            ' numbers and flags.
            If Analyse_Seismic2 Then
                If Xacc2 <> 0 Then Str = " C1=" & 181
                If Yacc2 <> 0 Then Str = " C1=" & 182
                If Zacc2 <> 0 Then Str = " C1=" & 183
                If SupportMovement2 Then
                    TY = "GROU GR=6021 C1=" & 192 & " TI=/Seismic 2/"
                Else
                    TY = "GROU GR=6021 " & Str & " TI=/Seismic 2/"
                    If SeisCombPossible2 Then TY = "GROU GR=6021 C1=" & 191 & " TI=/Seismic 2/"
                End If
                PostrWriter.WriteLine(TY)
            End If
            If Analyse_Seismic3 Then
                If Xacc3 <> 0 Then Str = " C1=" & 185
                If Yacc3 <> 0 Then Str = " C1=" & 186
                If Zacc3 <> 0 Then Str = " C1=" & 187
                If SupportMovement2 Then
                    TY = "GROU GR=6022 C1=" & 194 & " TI=/Seismic 3/"
                Else
                    TY = "GROU GR=6022 " & Str & " TI=/Seismic 3/"
                    If SeisCombPossible3 Then TY = "GROU GR=6022 C1=" & 193 & " TI=/Seismic 3/"
                End If
                PostrWriter.WriteLine(TY)
            End If
            Dim windNo As Integer
            If Analyse_Wind Or Analyse_Wind2 Or Analyse_Wind3 Or Analyse_Wind4 Then
                ' As with the seismic directions, the last enabled wind flag wins: Wind and Wind3
                ' both on give windNo 63, unless WindCombPossible selects the combined case.
                If Analyse_Wind Then windNo = 61
                If Analyse_Wind2 Then windNo = 62
                If Analyse_Wind3 Then windNo = 63
                If Analyse_Wind4 Then windNo = 64
                If WindCombPossible Then
                    TY = "GROU GR=6030 C1=" & 160 & " TI=/Wind/"
                Else
                    TY = "GROU GR=6030 C1=" & windNo & " TI=/Wind/"
                End If
                PostrWriter.WriteLine(TY)
            End If
            If Analyse_Response Then
                If SupportMovement And Analyse_Response Then
                    TY = "GROU GR=6040 C1=" & 171 & " TI=/Response/"
                Else
                    TY = "GROU GR=6040 C1=" & 71 & " TI=/Response/"
                End If
                PostrWriter.WriteLine(TY)
            End If
            ' Each combined group below references groups numbered above, and is written only
            ' under the same flag that wrote its source group.
            PostrWriter.WriteLine("SPAC")
            PostrWriter.WriteLine("GROU GR=6100 C1=6000 C2=6010 ME=0 TI=/Max-Min Operating/")
            If Analyse_Seismic Then
                PostrWriter.WriteLine("DASH")
                PostrWriter.WriteLine("GROU GR=6200 C1=6100 C2=6020 ME=0 TI=/Max-Min Operating+Seismic/")
            End If
            If Analyse_Wind Or Analyse_Wind2 Or Analyse_Wind3 Or Analyse_Wind4 Then
                PostrWriter.WriteLine("DASH")
                PostrWriter.WriteLine("GROU GR=6300 C1=6100 C2=6030 ME=2 TI=/Operating+Wind/")
            End If
            If Analyse_Response Then
                PostrWriter.WriteLine("DASH")
                PostrWriter.WriteLine("GROU GR=6400 C1=6100 C2=6040 ME=0 TI=/Operating+Response/")
            End If
            PostrWriter.WriteLine("ENDP")
            PostrWriter.Close()
            Return True
        Catch ex As Exception 'Data as yet unavailable. So, bypass write postr
            ' Any failure, including a file that cannot be created, is shown in a message box and
            ' reported as False rather than thrown.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "POSTR file")
            Return False
        End Try
    End Function
End Class
