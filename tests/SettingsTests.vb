''' <summary>
''' slope.ini written at 終了 and read at the next start, and the *.velnenix files of 保存 and 読込.
''' </summary>
Public Class SettingsTests
    Inherits Registered

    Private ReadOnly DataPath As String = IO.Path.Combine(IO.Path.GetTempPath(), "設定テスト.velnenix")

    ''' <summary>
    ''' Every option away from its default, as the lines out_ini and Data_Save write for it.
    ''' </summary>
    Private Shared ReadOnly Changed As String() = {
        "A01;gen3", "A10;Draw4P", "A11;1", "A12;1", "A13;1", "A20;bunkatu", "A21;0", "A22;1500", "A23;20", "A24;6000",
        "A25;0", "A26;200", "A30;hiritu", "A31;800", "A32;400", "A33;0.50", "A34;0.30", "A35;1", "A40;1", "A41;1", "A42;50", "A43;60"}

    Private Sub ChangeEveryOption()
        Main.Opt_gen3.Checked = True
        Main.Opt_Draw4P.Checked = True
        For Each box In {Main.Chk_ObjDEL, Main.Chk_tanbu, Main.Chk_jiri, Main.Chk_henka, Main.Chk_henka2, Main.Chk_tateline, Main.Chk_kataW, Main.Chk_siriW}
            Raise(box, "OnClick", EventArgs.Empty)
        Next
        Main.Opt_bunkatu.Checked = True
        Main.Opt_hiritu.Checked = True
        Main.Cbo_pit.Text = "1500" : Main.Cbo_bunkatu.Text = "20" : Main.Cbo_henka.Text = "6000" : Main.Cbo_henka2.Text = "200"
        Main.Cbo_TPB.Text = "800" : Main.Cbo_TPH.Text = "400" : Main.Cbo_BWritu.Text = "0.50" : Main.Cbo_HWritu.Text = "0.30"
        Main.Cbo_kataW.Text = "50" : Main.Cbo_siriW.Text = "60"
    End Sub

    Private Sub AssertEveryOptionChanged()
        Assert.True(Main.Opt_gen3.Checked And Main.Opt_Draw4P.Checked And Main.Opt_bunkatu.Checked And Main.Opt_hiritu.Checked)
        Assert.True(Main.Chk_ObjDEL.Checked And Main.Chk_tanbu.Checked And Main.Chk_jiri.Checked And Main.Chk_tateline.Checked And Main.Chk_kataW.Checked And Main.Chk_siriW.Checked)
        Assert.False(Main.Chk_henka.Checked Or Main.Chk_henka2.Checked)
        Assert.Equal({"1500", "20", "6000", "200", "800", "400", "0.50", "0.30", "50", "60"},
                     {Main.Cbo_pit.Text, Main.Cbo_bunkatu.Text, Main.Cbo_henka.Text, Main.Cbo_henka2.Text, Main.Cbo_TPB.Text, Main.Cbo_TPH.Text,
                      Main.Cbo_BWritu.Text, Main.Cbo_HWritu.Text, Main.Cbo_kataW.Text, Main.Cbo_siriW.Text})
    End Sub

    Public Overrides Sub Dispose()
        IO.File.Delete(DataPath)
        MyBase.Dispose()
    End Sub

    <Fact>
    Public Sub Exit_WritesSlopeIniAndNextStartRestoresEveryOption()
        ChangeEveryOption()
        Dim texts = Answering(Sub() Main.Cmd_Cancel.PerformClick())
        ' Application.Exit leaves a quit message on this thread; DoEvents takes it, so that later
        ' message boxes on the thread wait for their answer.
        Application.DoEvents()
        Assert.Equal({"「Auto_法面」を終了します、よろしいですか？"}, texts)
        Assert.Equal(Changed, IO.File.ReadAllLines(IniPath))

        Assert.Empty(Start())
        AssertEveryOptionChanged()
    End Sub

    <Fact>
    Public Sub Start_UnknownIniValuesFallBack()
        IO.File.WriteAllLines(IniPath, {"A01;keba1", "A01;keba9", "A11;2", "A20;bunkatu", "A20;", "A30;hiritu", "A30;?", "A22;", "Z99;1"})
        Assert.Empty(Start())
        Assert.True(Main.Opt_gen1.Checked And Main.Chk_ObjDEL.Checked And Main.Opt_pit.Checked And Main.Opt_haba.Checked)
        Assert.Equal("", Main.Cbo_pit.Text)
    End Sub

    <Fact>
    Public Sub SaveThenLoad_RestoresEveryOptionAndIgnoresUnknownKeys()
        ChangeEveryOption()
        Assert.Empty(Answering(Sub() Main.Cmd_Save.PerformClick(), DataPath))
        Assert.Equal(Changed, IO.File.ReadAllLines(DataPath))

        Answering(Sub() Main.Cmd_syoki.PerformClick())
        Assert.True(Main.Opt_gen1.Checked)
        IO.File.AppendAllLines(DataPath, {"A99;1", "note"})
        Assert.Empty(Answering(Sub() Main.Cmd_Load.PerformClick(), DataPath))
        AssertEveryOptionChanged()
    End Sub

    <Fact>
    Public Sub Save_OnAFullDisk_SaysItFailed()
        ' The file is a link to /dev/full, where every write fails as on a full disk.
        Diagnostics.Process.Start("ln", "-s /dev/full """ & DataPath & """").WaitForExit()
        Dim texts = Answering(Sub() Main.Cmd_Save.PerformClick(), DataPath)

        ' The dialog first asks to overwrite the file that is there.
        Assert.Equal(2, texts.Count)
        Assert.EndsWith("エラー「setErr1」", texts(1))
    End Sub

    <Fact>
    Public Sub CloseBox_AsksFirstAndCancelKeepsTheWindow()
        Dim texts = Answering(Sub() Main.Close(), replies:={DialogResult.Cancel})
        Assert.Equal({"「Auto_法面」を終了します現在の設定は保存されません、よろしいですか？"}, texts)
        Assert.True(Main.Visible)
        Answering(Sub() Main.Close())
        Assert.False(Main.Visible)
        Assert.False(IO.File.Exists(IniPath))
    End Sub
End Class
