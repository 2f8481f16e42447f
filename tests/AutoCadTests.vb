''' <summary>
''' Without AutoCAD, drawing and measuring end in the program's own message and change nothing.
''' </summary>
Public Class AutoCadTests
    Inherits Registered

    <Fact>
    Public Sub Draw_WithoutAutoCad_SaysItIsNotRunning()
        Dim texts = Answering(Sub() Main.Cmd_OK.PerformClick())
        Assert.Equal({"AutoCADが起動していません"}, texts)
    End Sub

    <Fact>
    Public Sub MeasureButton_WithoutAutoCad_SaysItIsNotRunningAndKeepsTheValue()
        Main.Cbo_pit.Text = "1234"
        Dim texts = Answering(Sub() Main.Cmd_pit.PerformClick())
        Assert.Equal({"AutoCADが起動していません"}, texts)
        Assert.Equal("1234", Main.Cbo_pit.Text)
        Assert.True(Main.TopMost)
    End Sub
End Class

''' <summary>
''' DxfExtract2 on MK_Autofile.dxf, the whole drawing that chk_BLOCK has AutoCAD export.
''' </summary>
Public Class DxfExtractTests
    Implements IDisposable

    Private ReadOnly FilePath As String = Path.Combine(Registered.Folder, "MK_Autofile.dxf")

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(FilePath)
    End Sub

    <Fact>
    Public Sub TableNames_AreListedWithTheirLineNumbersInTheFile()
        Dim lines = {"0", "SECTION", "2", "TABLES", "0", "TABLE", "2", "LAYER", "70", "1", "0", "ENDTAB",
                     "0", "TABLE", "2", "BLOCK_RECORD", "70", "2", "0", "BLOCK_RECORD", "2", "*Model_Space",
                     "0", "BLOCK_RECORD", "2", "temp", "0", "ENDTAB", "0", "ENDSEC", "0", "EOF"}
        File.WriteAllLines(FilePath, lines)

        ' chk_BLOCK looks for "temp" among the lines of the result.
        Assert.Contains("temp", DxfExtract2("TABLES", "BLOCK_RECORD", "BLOCK_RECORD", "2").Split(CChar(vbCr)))
        ' Each entry is the file's line number of a name, counted from 1, and the name.
        Assert.Equal("22/*Model_Space" & vbTab & "26/temp" & vbTab, DataList)
    End Sub
End Class
