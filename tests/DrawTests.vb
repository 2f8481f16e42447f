''' <summary>
''' 作図's calculation from the two polylines' DXF to the DXF that goes back to AutoCAD. top.dxf
''' is a straight top edge at y = 5000 from x = 0 to 10000; low.dxf the lower edge (see LowY). The
''' defaults sample every 1000 along the top edge (pitch 2000), and the symbols draw every other
''' sample.
''' </summary>
Public Class DrawTests
    Inherits Registered

    Private Shared ReadOnly Odd As Double() = {1000, 3000, 5000, 7000, 9000}

    Private Shared Sub Near(expected As Double(), actual As Double())
        Assert.Equal(expected.Length, actual.Length)
        For i = 0 To expected.Length - 1
            Assert.InRange(actual(i), expected(i) - 0.01, expected(i) + 0.01)
        Next
    End Sub

    ''' <summary>
    ''' Checks that each INSERT stands on the top edge at the x given and points down the slope.
    ''' </summary>
    Private Shared Sub InsertsOnTop(dxf As OutputDxf, block As String, xs As Double(), xScale As Func(Of Double, Double), yScale As Double)
        Dim inserts = dxf.Entities("ENTITIES", "INSERT")
        Near(xs, inserts.Select(Function(e) e.Num(10)).ToArray())
        For Each e In inserts
            Assert.Equal(block, e.Value(2))
            Near({5000, xScale(e.Num(10)), yScale, 270}, {e.Num(20), e.Num(41), e.Num(42), e.Num(50)})
        Next
    End Sub

    <Theory>
    <InlineData("Opt_gen1", "sibgen_1", 3, 0.5)>
    <InlineData("Opt_gen2", "sibgen_2", 6, 0.5)>
    <InlineData("Opt_gen3", "sibgen_3", 2, 0.3)>
    Public Sub Gen_AddsBlockAndInsertsItWithALineToTheLowerEdge(optionName As String, block As String, blockLines As Integer, height As Double)
        CType(Main.GetType().GetProperty(optionName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Main), RadioButton).Checked = True
        Dim dxf = Draw("top.dxf", "low.dxf")

        ' The record closes the BLOCK_RECORD table, the block the BLOCKS section.
        Dim records = dxf.Entities("TABLES", "BLOCK_RECORD")
        Assert.Equal({"*Model_Space", "*Paper_Space", block}, records.Select(Function(e) e.Value(2)))
        Assert.Equal("3C", records(2).Value(5))
        Assert.Equal({"BLOCK", "ENDBLK", "BLOCK", "ENDBLK", "BLOCK"}, dxf.Sections("BLOCKS").Skip(1).Take(5).Select(Function(e) e.Type))
        Dim blockEntities = dxf.Sections("BLOCKS").SkipWhile(Function(e) e.Type <> "BLOCK" OrElse e.Value(2) <> block).ToList()
        Assert.Equal("3E", blockEntities(0).Value(5))
        Assert.Equal(blockLines, blockEntities.TakeWhile(Function(e) e.Type <> "ENDBLK").Count(Function(e) e.Type = "LINE"))

        ' The symbol is 500 (H) long down the slope and 1000 (B) wide; the block is "height" long.
        InsertsOnTop(dxf, block, Odd, Function(x) 500 / height, 1000)
        Dim lines = dxf.Entities("ENTITIES", "LINE")
        Assert.Equal(5, lines.Count)
        For Each line In lines
            Dim x = line.Num(10)
            Near({x, 4500, x, LowY(x)}, {line.Num(10), line.Num(20), line.Num(11), line.Num(21)})
        Next
        Assert.All(dxf.Sections("ENTITIES").Skip(1).Where(Function(e) e.Type <> "ENDSEC"),
                   Sub(e) Assert.Equal({"法面", "ByLayer", "256", "-1"}, {e.Value(8), e.Value(6), e.Value(62), e.Value(370)}))
    End Sub

    <Fact>
    Public Sub Keba1_WritesWedgesAcrossTheSlopeWithoutBlock()
        Main.Opt_keba1.Checked = True
        Dim dxf = Draw("top.dxf", "low.dxf")

        Assert.Equal(2, dxf.Entities("TABLES", "BLOCK_RECORD").Count)
        Dim wedges = dxf.Entities("ENTITIES", "LWPOLYLINE")
        Assert.Equal(5, wedges.Count)
        For i = 0 To 4
            Dim x = Odd(i)
            Near({x, 5000, x, LowY(x)}, wedges(i).Nums(10).Zip(wedges(i).Nums(20), Function(a, b) {a, b}).SelectMany(Function(p) p).ToArray())
            ' It tapers from a tenth of B to nothing.
            Near({100, 0, 0, 0}, wedges(i).Nums(40).Concat(wedges(i).Nums(41)).ToArray())
        Next
    End Sub

    <Fact>
    Public Sub Keba2_StretchesItsBlockOverTheSlopeWidth()
        Main.Opt_keba2.Checked = True
        Dim dxf = Draw("top.dxf", "low.dxf")

        Assert.Equal("sibkeba_2", dxf.Entities("TABLES", "BLOCK_RECORD")(2).Value(2))
        Assert.Equal(4, dxf.Entities("BLOCKS", "LINE").Count)
        InsertsOnTop(dxf, "sibkeba_2", Odd, Function(x) 5000 - LowY(x), 1000)
        Assert.Empty(dxf.Entities("ENTITIES", "LINE"))
    End Sub

    <Fact>
    Public Sub Keikaku_AlternatesFullAndShortLinesAtHalfOfB()
        Main.Opt_keikaku.Checked = True
        Dim lines = Draw("top.dxf", "low.dxf").Entities("ENTITIES", "LINE")

        ' The pitch is B (1000), so a line every 500; every other one is H (500) long.
        Assert.Equal(21, lines.Count)
        For i = 0 To 20
            Dim x = 500 * i
            Near({x, 5000, x, If(i Mod 2 = 0, LowY(x), 4500)}, {lines(i).Num(10), lines(i).Num(20), lines(i).Num(11), lines(i).Num(21)})
        Next
    End Sub

    <Fact>
    Public Sub Houdo_DrawsLinesAndAnArcToEachNextMark()
        Main.Opt_Houdo1.Checked = True
        Dim dxf = Draw("top.dxf", "low.dxf")

        Assert.Equal(11, dxf.Entities("ENTITIES", "LINE").Count)
        Dim arcs = dxf.Entities("ENTITIES", "ARC")
        ' Between two marks 1000 apart, an arc H (500) high: a half circle over the top edge.
        Assert.Equal(10, arcs.Count)
        For i = 0 To 9
            Near({1000 * i + 500, 5000, 500, 0, 180}, {arcs(i).Num(10), arcs(i).Num(20), arcs(i).Num(40), arcs(i).Num(50), arcs(i).Num(51)})
        Next
    End Sub

    <Fact>
    Public Sub Houdo_WithoutHeight_EndsInErrorNineInsteadOfAnEndlessRadius()
        Main.Opt_Houdo1.Checked = True
        Main.Cbo_TPH.Text = ""
        Read("top.dxf", "low.dxf")
        Plan_TPcal()
        Plan_LWcal()
        get_HANDEL()
        Dim texts = Answering(Sub() ENTITIES_kigou())

        Assert.Equal(1, Err9)
        Assert.EndsWith("エラー「9」", texts.Single())
    End Sub

    ''' <summary>
    ''' A pitch of 0 never moves the samples along. With the ratio, low.dxf as the first pick
    ''' starts 500 before top.dxf, so the first probe crosses nothing.
    ''' </summary>
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub EmptyPitch_EndsInErrorSixInsteadOfSamplingForever(ratio As Boolean)
        If ratio Then
            Main.Opt_keikaku.Checked = True
            Main.Opt_hiritu.Checked = True
            Main.Cbo_TPB.Text = ""
            Read("low.dxf", "top.dxf")
        Else
            Main.Cbo_pit.Text = ""
            Read("top.dxf", "low.dxf")
        End If
        Dim texts = Answering(Sub() If ratio Then Plan_TPcal2() Else Plan_TPcal())

        Assert.Equal(1, Err6)
        Assert.EndsWith("エラー「6」", texts.Single())
    End Sub

    <Fact>
    Public Sub Division_RoundsPitchToLuprecAndCentresMarksInEachPart()
        Main.Opt_bunkatu.Checked = True
        Main.Cbo_bunkatu.Text = "3"
        Dim dxf = Draw("top.dxf", "low.dxf")

        ' 10000 / 3 rounded to $LUPREC 2.
        Assert.Equal("3333.33", Main.Cbo_TPB.Text)
        Near({1666.665, 4999.995, 8333.325}, dxf.Entities("ENTITIES", "INSERT").Select(Function(e) e.Num(10)).ToArray())
    End Sub

    <Fact>
    Public Sub WidthFilters_SkipMarksOutsideMaxAndMinOnlyWhenChecked()
        ' The slope is 5000 wide up to x = 5250, then up to 5495 over the arc.
        Main.Cbo_henka.Text = "5300"
        Near({1000, 3000, 5000, 10000}, Draw("top.dxf", "low.dxf").Entities("ENTITIES", "INSERT").Select(Function(e) e.Num(10)).ToArray())

        Main.Cbo_henka.Text = "8000"
        Main.Cbo_henka2.Text = "5100"
        Near({7000, 9000}, Draw("top.dxf", "low.dxf").Entities("ENTITIES", "INSERT").Select(Function(e) e.Num(10)).ToArray())

        Main.Cbo_henka.Text = "5300"
        Raise(Main.Chk_henka, "OnClick", EventArgs.Empty)
        Raise(Main.Chk_henka2, "OnClick", EventArgs.Empty)
        Near(Odd, Draw("top.dxf", "low.dxf").Entities("ENTITIES", "INSERT").Select(Function(e) e.Num(10)).ToArray())
    End Sub

    <Fact>
    Public Sub CutWidths_KeepTheSymbolAwayFromBothEdges()
        Raise(Main.Chk_kataW, "OnClick", EventArgs.Empty)
        Raise(Main.Chk_siriW, "OnClick", EventArgs.Empty)
        Main.Cbo_siriW.Text = "200"
        Dim dxf = Draw("top.dxf", "low.dxf")

        ' TB 100 below the top edge the symbol starts, 500 long; its line stops LB 200 short.
        Dim inserts = dxf.Entities("ENTITIES", "INSERT")
        Dim lines = dxf.Entities("ENTITIES", "LINE")
        For i = 0 To 4
            Dim x = Odd(i)
            Near({x, 4900, 1000}, {inserts(i).Num(10), inserts(i).Num(20), inserts(i).Num(41)})
            Near({x, 4400, x, LowY(x) + 200}, {lines(i).Num(10), lines(i).Num(20), lines(i).Num(11), lines(i).Num(21)})
        Next
    End Sub

    <Fact>
    Public Sub Tanbu_StartsMarksAtTheEnds()
        Raise(Main.Chk_tanbu, "OnClick", EventArgs.Empty)
        Near({0, 2000, 4000, 6000, 8000, 10000}, Draw("top.dxf", "low.dxf").Entities("ENTITIES", "INSERT").Select(Function(e) e.Num(10)).ToArray())
    End Sub

    <Fact>
    Public Sub Jiri_SamplesTheSecondPickAndStartsMarksOnTheFirst()
        ' Here low.dxf is picked first, as 法肩, and top.dxf second, as the 法尻 the marks stand
        ' square to.
        Raise(Main.Chk_jiri, "OnClick", EventArgs.Empty)
        Dim dxf = Draw("low.dxf", "top.dxf")

        Dim inserts = dxf.Entities("ENTITIES", "INSERT")
        Dim lines = dxf.Entities("ENTITIES", "LINE")
        For i = 0 To 4
            Dim x = Odd(i)
            Near({x, LowY(x), 90}, {inserts(i).Num(10), inserts(i).Num(20), inserts(i).Num(50)})
            Near({x, LowY(x) + 500, x, 5000}, {lines(i).Num(10), lines(i).Num(20), lines(i).Num(11), lines(i).Num(21)})
        Next
    End Sub

    <Fact>
    Public Sub KeikakuWithRatio_SpacesLinesByTheSlopeWidth()
        Main.Opt_keikaku.Checked = True
        Main.Opt_hiritu.Checked = True
        Dim lines = Draw("top.dxf", "low.dxf").Entities("ENTITIES", "LINE")

        ' Each step is half of B% (0.60) of the width at the last even line; odd lines are H%
        ' (0.40) of the width long.
        Dim xs As New List(Of Double), x = 0.0, stepWidth = 0.0
        Do While x <= 10000
            If xs.Count Mod 2 = 0 Then stepWidth = 0.6 * (5000 - LowY(x))
            xs.Add(x)
            x += stepWidth / 2
        Loop
        Assert.Equal(7, xs.Count)
        For i = 0 To xs.Count - 1
            Dim width = 5000 - LowY(xs(i))
            Near({xs(i), 5000, xs(i), If(i Mod 2 = 0, LowY(xs(i)), 5000 - 0.4 * width)}, {lines(i).Num(10), lines(i).Num(20), lines(i).Num(11), lines(i).Num(21)})
        Next
    End Sub
End Class
