Public Class HelpTests
    <Fact>
    Public Sub HelpFile_StandsBesideTheProgram()
        ' Cmd_help_Click opens Application.StartupPath & "\Auto_法面のヘルプ.chm"; the program's
        ' StartupPath is the folder of its exe.
        Dim chm = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Form_main).Assembly.Location), "Auto_法面のヘルプ.chm")
        Assert.True(IO.File.Exists(chm))
        Assert.Equal("ITSF", Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(chm), 0, 4))
    End Sub
End Class
