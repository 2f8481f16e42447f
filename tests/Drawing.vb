''' <summary>
''' Runs 作図's steps in Obj_Draw's order on two DXF files laid out as AutoCAD's DXFOUT writes one
''' selected polyline, the way Pline_DXFout leaves each pick in temp.dxf, and reads back the DXF
''' that DXF_Mkei writes there. Only the steps that talk to AutoCAD are left out.
''' </summary>
Friend Module Drawing
    Friend ReadOnly DataFolder As String = Path.Combine(Registered.Folder, "data")

    Friend Function Draw(firstPick As String, secondPick As String) As OutputDxf
        Read(firstPick, secondPick)
        If Main.Opt_keikaku.Checked And Main.Opt_hiritu.Checked Then Plan_TPcal2() Else Plan_TPcal()
        Assert.Equal(0, Err6)
        Plan_LWcal()
        Assert.Equal(0, Err7)
        get_HANDEL()
        Assert.Equal(0, Err8)
        ENTITIES_kigou()
        Assert.Equal(0, Err9)
        DXF_Mkei()
        Assert.Equal(0, Err10)
        ' PrintLine writes in the system's ANSI code page.
        Dim dxf As New OutputDxf(File.ReadAllLines(DXFout_name, Text.Encoding.Default))
        ' No handle twice, and every new one above the input's largest, its $HANDSEED 3A.
        Assert.Equal(dxf.HandleValues.Count, dxf.HandleValues.Distinct().Count())
        Assert.All(dxf.Sections("ENTITIES").Skip(1).Where(Function(e) e.Type <> "ENDSEC"), Sub(e) Assert.True(Convert.ToInt32(e.Value(5), 16) > &H3A))
        Return dxf
    End Function

    ''' <summary>
    ''' 作図's steps up to the lengths of both edges, before the marks are placed.
    ''' </summary>
    Friend Sub Read(firstPick As String, secondPick As String)
        ' Pline_DXFout's export path; DXF_Mkei writes the result over it.
        DXFout_name = Path.GetDirectoryName(Reflection.Assembly.GetAssembly(GetType(Form_main)).Location) & "\temp.dxf"
        For Each pick In {firstPick, secondPick}
            File.Copy(Path.Combine(DataFolder, pick), DXFout_name, True)
            ' The first pick is the top edge unless 法尻に垂直 is checked.
            If (Main.Chk_jiri.CheckState = 0) = (pick Is firstPick) Then top_Listup() Else low_Listup()
            Assert.Equal(0, Err2)
            Assert.Equal("LWPOLYLINE", LINETYPE)
        Next
        top_datalist()
        low_datalist()
        Assert.Equal(0, Err3)
        ' CAD_setei reads the header; its last step asks AutoCAD for CELWEIGHT and fails here.
        Answering(Sub() CAD_setei())
        CELWEIGHT = "-1"
        top_length()
        low_length()
        Assert.Equal(0, Err5)
    End Sub

    ''' <summary>
    ''' The lower edge of low.dxf under top.dxf's straight edge at y = 5000 (x from 0 to 10000):
    ''' straight from x = -500 to 5250, then an arc of radius 6500 about (7750, 6000) sagging to
    ''' y = -500 and ending at x = 10250.
    ''' </summary>
    Friend Function LowY(x As Double) As Double
        Return If(x <= 5250, 0, 6000 - Math.Sqrt(6500 ^ 2 - (x - 7750) ^ 2))
    End Function
End Module

''' <summary>
''' A DXF file as sections of entities, each entity its group codes and values in order.
''' </summary>
Friend Class OutputDxf
    Friend ReadOnly Sections As New Dictionary(Of String, List(Of DxfEntity))
    Friend ReadOnly HandleValues As New List(Of Integer)

    Friend Sub New(lines As String())
        Dim section As List(Of DxfEntity) = Nothing
        Dim i = 0
        While i < lines.Length - 1
            Dim code = CInt(lines(i).Trim()), value = lines(i + 1)
            If code = 5 Then HandleValues.Add(Convert.ToInt32(value, 16))
            If code = 0 AndAlso value = "SECTION" Then
                ' The section's name follows under code 2; the HEADER's variables stay with it.
                section = New List(Of DxfEntity) From {New DxfEntity With {.Type = value}}
                Sections(lines(i + 3)) = section
                i += 2
            ElseIf code = 0 Then
                section.Add(New DxfEntity With {.Type = value})
            Else
                section.Last().Tags.Add(New KeyValuePair(Of Integer, String)(code, value))
            End If
            i += 2
        End While
    End Sub

    Friend Function Entities(section As String, type As String) As List(Of DxfEntity)
        Return Sections(section).Where(Function(e) e.Type = type).ToList()
    End Function
End Class

Friend Class DxfEntity
    Friend Type As String
    Friend ReadOnly Tags As New List(Of KeyValuePair(Of Integer, String))

    Friend Function Value(code As Integer) As String
        Return Tags.First(Function(t) t.Key = code).Value
    End Function

    Friend Function Nums(code As Integer) As Double()
        Return Tags.Where(Function(t) t.Key = code).Select(Function(t) Double.Parse(t.Value, Globalization.CultureInfo.InvariantCulture)).ToArray()
    End Function

    Friend Function Num(code As Integer) As Double
        Return Nums(code)(0)
    End Function

    ''' <summary>
    ''' The point under code (10 for a start or insertion point, 11 for a LINE's end) and code + 10.
    ''' </summary>
    Friend Function Point(code As Integer) As Double()
        Return {Num(code), Num(code + 10)}
    End Function
End Class
