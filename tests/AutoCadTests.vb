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
