' Reader of the CAEPIPE model file (.mod): one method a block, called by ReadWrite.ReadModFile
' in the order of the file. Keeps what PSFre writes to the deck.
Public Class KPMod
    Public Class Material
        Public Name As String
        Public Density, Poisson As Single
        ' Temperature, modulus, expansion, allowable
        Public Rows As New List(Of Single())
    End Class

    Public Class Section
        Public Name As String
        Public OD, Thickness, Corrosion, InsulThickness, InsulDensity As Single
    End Class

    Public Class Load
        Public Name As String
        Public Temperature(9), Pressure(9) As Single
        Public SpecificGravity As Single
    End Class

    ' Type: 0 pipe, 1 bend, 2 valve; Material, Section, Load are 1-based; Extra is the bend
    ' radius or the valve weight.
    Public Class Element
        Public Type, FromNode, ToNode, Material, Section, Load As Integer
        Public DX, DY, DZ, Extra As Single
    End Class

    Public Title, Job, PipingCode As String
    Public Ambient As Single
    ' Wind data 1..4: pressure, direction x, y, z
    Public Wind(3, 3) As Single
    Public ZVertical As Boolean
    Public Units As New List(Of String)
    ' Thermal slots T1..T10 analysed
    Public Thermal(9) As Boolean
    Public Materials As New List(Of Material)
    Public Sections As New List(Of Section)
    Public Loads As New List(Of Load)
    Public Elements As New List(Of Element)
    ' Node and support type (1 anchor, 2 hanger, 3 vertical restraint, 4 limit stop)
    Public Supports As New List(Of Integer())
    ' What the deck does not carry, named in the log
    Public NotTranslated As New List(Of String)

    Friend Shared Function Text(br As IO.BinaryReader, enc As Text.Encoding, length As Integer) As String
        Return enc.GetString(br.ReadBytes(length)).Trim(" "c, Chr(0))
    End Function

    Private Shared Function Flag(br As IO.BinaryReader) As Boolean
        Return br.ReadInt32() <> 0
    End Function

    ' A block the deck does not carry: n entries of a name and m numbers.
    Private Sub Table(br As IO.BinaryReader, enc As Text.Encoding, block As String)
        For i As Integer = 1 To br.ReadInt32()
            Dim name As String = Text(br, enc, 16)
            For j As Integer = 1 To br.ReadInt32()
                br.ReadSingle()
            Next
            NotTranslated.Add(block & " " & name)
        Next
    End Sub

    Public Sub KpVersion(br As IO.BinaryReader, enc As Text.Encoding)
        Version = br.ReadInt32()
    End Sub

    Public Sub Qa_Block(br As IO.BinaryReader, enc As Text.Encoding)
        Title = Text(br, enc, 80)
        Job = Text(br, enc, 32)
    End Sub

    Public Sub read_revctrl(br As IO.BinaryReader, enc As Text.Encoding)
        Table(br, enc, "revision")
    End Sub

    Public Sub Option_File(br As IO.BinaryReader, enc As Text.Encoding)
        PipingCode = Text(br, enc, 16)
        Ambient = br.ReadSingle()
    End Sub

    Public Sub Wind_Load(br As IO.BinaryReader, enc As Text.Encoding)
        For i As Integer = 0 To br.ReadInt32() - 1
            For j As Integer = 0 To 3
                Wind(i, j) = br.ReadSingle()
            Next
        Next
    End Sub

    Public Sub read_spectrum(br As IO.BinaryReader, enc As Text.Encoding)
        Table(br, enc, "spectrum")
    End Sub

    Public Sub read_time_History(br As IO.BinaryReader, enc As Text.Encoding)
        Table(br, enc, "time history")
    End Sub

    Public Sub read_harmonic(br As IO.BinaryReader, enc As Text.Encoding)
        Table(br, enc, "harmonic")
    End Sub

    Public Sub Z_Vertical(br As IO.BinaryReader, enc As Text.Encoding)
        ZVertical = br.ReadInt32() = 1
    End Sub

    Public Sub Node_Increment(br As IO.BinaryReader, enc As Text.Encoding)
        NotTranslated.Add("node increment " & br.ReadInt32())
    End Sub

    Public Sub Read_Units(br As IO.BinaryReader, enc As Text.Encoding)
        For i As Integer = 1 To br.ReadInt32()
            Units.Add(Text(br, enc, 8))
        Next
    End Sub

    Public Sub Read_Load_Cases(br As IO.BinaryReader, enc As Text.Encoding)
        For i As Integer = 0 To 9
            Thermal(i) = Flag(br)
        Next
        Analyse_Seismic = Flag(br) : Xacc = br.ReadSingle() : Yacc = br.ReadSingle() : Zacc = br.ReadSingle()
        Analyse_Seismic2 = Flag(br) : Xacc2 = br.ReadSingle() : Yacc2 = br.ReadSingle() : Zacc2 = br.ReadSingle()
        Analyse_Seismic3 = Flag(br) : Xacc3 = br.ReadSingle() : Yacc3 = br.ReadSingle() : Zacc3 = br.ReadSingle()
        SeisCombPossible = Directions(Xacc, Yacc, Zacc) > 1
        SeisCombPossible2 = Directions(Xacc2, Yacc2, Zacc2) > 1
        SeisCombPossible3 = Directions(Xacc3, Yacc3, Zacc3) > 1
        SupportMovement = Flag(br)
        SupportMovement2 = Flag(br)
        Analyse_Wind = Flag(br) : Analyse_Wind2 = Flag(br) : Analyse_Wind3 = Flag(br) : Analyse_Wind4 = Flag(br)
        WindCombPossible = {Analyse_Wind, Analyse_Wind2, Analyse_Wind3, Analyse_Wind4}.Count(Function(w) w) >= 2
        Analyse_Response = Flag(br)
    End Sub

    Private Shared Function Directions(x As Single, y As Single, z As Single) As Integer
        Return {x, y, z}.Count(Function(a) a <> 0)
    End Function

    Public Sub Read_Graphics_data()
        Table(BiRead, BytEnc, "graphics")
    End Sub

    Public Sub Read_Material_Data(br As IO.BinaryReader, enc As Text.Encoding)
        For i As Integer = 1 To br.ReadInt32()
            Dim m As New Material With {.Name = Text(br, enc, 16), .Density = br.ReadSingle(), .Poisson = br.ReadSingle()}
            For j As Integer = 1 To br.ReadInt32()
                m.Rows.Add({br.ReadSingle(), br.ReadSingle(), br.ReadSingle(), br.ReadSingle()})
            Next
            Materials.Add(m)
        Next
    End Sub

    Public Sub Read_Section_Data(br As IO.BinaryReader, enc As Text.Encoding)
        For i As Integer = 1 To br.ReadInt32()
            Sections.Add(New Section With {.Name = Text(br, enc, 16), .OD = br.ReadSingle(), .Thickness = br.ReadSingle(),
                         .Corrosion = br.ReadSingle(), .InsulThickness = br.ReadSingle(), .InsulDensity = br.ReadSingle()})
        Next
    End Sub

    Public Sub Read_load_data(br As IO.BinaryReader, enc As Text.Encoding)
        For i As Integer = 1 To br.ReadInt32()
            Dim l As New Load With {.Name = Text(br, enc, 16)}
            For j As Integer = 0 To 9
                l.Temperature(j) = br.ReadSingle()
                l.Pressure(j) = br.ReadSingle()
            Next
            l.SpecificGravity = br.ReadSingle()
            Loads.Add(l)
        Next
    End Sub

    Public Sub read_beam_materials(br As IO.BinaryReader, enc As Text.Encoding)
        Table(br, enc, "beam material")
    End Sub

    Public Sub read_beam_sections(br As IO.BinaryReader, enc As Text.Encoding)
        Table(br, enc, "beam section")
    End Sub

    Public Sub read_beam_loads(br As IO.BinaryReader, enc As Text.Encoding)
        Table(br, enc, "beam load")
    End Sub

    Public Sub read_pumps(br As IO.BinaryReader, enc As Text.Encoding)
        Table(br, enc, "pump")
    End Sub

    Public Sub read_compressors(br As IO.BinaryReader, enc As Text.Encoding)
        Table(br, enc, "compressor")
    End Sub

    Public Sub read_turbines(br As IO.BinaryReader, enc As Text.Encoding)
        Table(br, enc, "turbine")
    End Sub

    Public Sub read_spectrums(br As IO.BinaryReader, enc As Text.Encoding)
        Table(br, enc, "spectrum definition")
    End Sub

    Public Sub read_spectrum_levels(br As IO.BinaryReader, enc As Text.Encoding)
        Table(br, enc, "spectrum level")
    End Sub

    Public Sub read_force_spectrums(br As IO.BinaryReader, enc As Text.Encoding)
        Table(br, enc, "force spectrum")
    End Sub

    Public Sub read_time_functions(br As IO.BinaryReader, enc As Text.Encoding)
        Table(br, enc, "time function")
    End Sub

    Public Sub read_soils(br As IO.BinaryReader, enc As Text.Encoding)
        Table(br, enc, "soil")
    End Sub

    Public Sub read_allowables(br As IO.BinaryReader, enc As Text.Encoding)
        Table(br, enc, "allowable")
    End Sub

    Public Sub read_elements(br As IO.BinaryReader, enc As Text.Encoding)
        For i As Integer = 1 To br.ReadInt32()
            Elements.Add(New Element With {.Type = br.ReadInt32(), .FromNode = br.ReadInt32(), .ToNode = br.ReadInt32(),
                         .Material = br.ReadInt32(), .Section = br.ReadInt32(), .Load = br.ReadInt32(),
                         .DX = br.ReadSingle(), .DY = br.ReadSingle(), .DZ = br.ReadSingle(), .Extra = br.ReadSingle()})
        Next
    End Sub

    Public Sub read_nodes(br As IO.BinaryReader, enc As Text.Encoding)
        For i As Integer = 1 To br.ReadInt32()
            Dim node As Integer() = {br.ReadInt32(), br.ReadInt32()}
            If node(1) = 4 Then NonLinearSupport = True
            If node(1) <> 0 Then Supports.Add(node)
        Next
    End Sub
End Class
