''' <summary>
''' The start and the option rules of the main window.
''' </summary>
Public Class StartTests
    Inherits Registered

    ''' <summary>
    ''' The foreground colour that marks the chosen symbol's option. Any other colour counts as
    ''' unmarked.
    ''' </summary>
    Private Shared ReadOnly Marked As Color = ColorTranslator.FromOle(&H80)

    <Fact>
    Public Sub Start_ShowsMainFormWithDefaultsPicturesAndVersion()
        ' MyApplication hands the application framework the same default instance.
        Dim app = slope_velnenix.My.MyProject.Application
        ' OnCreateMainForm is protected, so it is invoked through reflection. MainForm must then
        ' be the same instance that Main returns, or the tests would drive a window the
        ' application never shows.
        app.GetType().GetMethod("OnCreateMainForm", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(app, Nothing)
        Assert.Same(Main, app.GetType().GetProperty("MainForm", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(app))

        ' The title joins the product name with the assembly version.
        Assert.Equal("Auto_法面 Ver-1.0.0.0", Main.Text)
        Assert.NotNull(Main.Icon)
        For Each picture In {Main.PB_Gen1, Main.PB_Gen2, Main.PB_Gen3, Main.PB_Keba1, Main.PB_Keba2, Main.PB_Keikaku, Main.PB_Hodo, Main.PB_Kigo}
            Assert.NotNull(picture.Image)
        Next
        For Each button In {Main.Cmd_pit, Main.Cmd_henka, Main.Cmd_henka2, Main.Cmd_TPB, Main.Cmd_TPH, Main.Cmd_kataW, Main.Cmd_siriW, Main.Cmd_help}
            Assert.NotNull(button.Image)
        Next
        Assert.True(Main.Opt_gen1.Checked)
        Assert.Equal(Marked, Main.Opt_gen1.ForeColor)
        Assert.True(Main.Opt_ObjDraw.Checked And Main.Opt_pit.Checked And Main.Opt_haba.Checked)
        ' The defaults, in the same order as the lists in
        ' Syoki_ResetsListsAndDefaultsOnlyWhenConfirmed.
        Assert.Equal({"2000", "50", "8000", "300", "1000", "500", "0.60", "0.40", "100", "100"},
                     {Main.Cbo_pit.Text, Main.Cbo_bunkatu.Text, Main.Cbo_henka.Text, Main.Cbo_henka2.Text, Main.Cbo_TPB.Text, Main.Cbo_TPH.Text,
                      Main.Cbo_BWritu.Text, Main.Cbo_HWritu.Text, Main.Cbo_kataW.Text, Main.Cbo_siriW.Text})
        Assert.True(Main.Chk_henka.Checked And Main.Chk_henka2.Checked)
        Assert.False(Main.Chk_tanbu.Checked Or Main.Chk_tateline.Checked Or Main.Chk_kataW.Checked Or Main.Chk_siriW.Checked)
        ' gen1 with haba and the pitch method: both size inputs and the pitch input on.
        Assert.True(Main.Cbo_TPB.Enabled And Main.Cbo_TPH.Enabled And Main.Cbo_pit.Enabled And Main.Chk_tateline.Enabled)
        ' These are off in the default option set. Bunkatu belongs to the division method, the
        ' ratios to hiritu, and the cut widths to their unchecked boxes.
        Assert.False(Main.Cbo_bunkatu.Enabled Or Main.Cbo_HWritu.Enabled Or Main.Cbo_BWritu.Enabled Or Main.Cbo_kataW.Enabled Or Main.Cmd_siriW.Enabled)
    End Sub

    <Fact>
    Public Sub Syoki_ResetsListsAndDefaultsOnlyWhenConfirmed()
        Main.Opt_keba1.Checked = True
        Main.Cbo_pit.Text = "123"
        ' Cancel on the confirmation shows its one message and leaves the changed pitch as it was.
        Assert.Single(Answering(Sub() Main.Cmd_syoki.PerformClick(), replies:={DialogResult.Cancel}))
        Assert.Equal("123", Main.Cbo_pit.Text)

        Dim texts = Answering(Sub() Main.Cmd_syoki.PerformClick())
        Assert.Equal({"初期設定に戻します、よろしいですか？"}, texts)
        Assert.True(Main.Opt_gen1.Checked)
        Assert.Equal("2000", Main.Cbo_pit.Text)
        Dim lists = {Main.Cbo_pit, Main.Cbo_bunkatu, Main.Cbo_henka, Main.Cbo_henka2, Main.Cbo_TPB, Main.Cbo_TPH, Main.Cbo_BWritu, Main.Cbo_HWritu, Main.Cbo_kataW, Main.Cbo_siriW}
        ' The item count of each list after the reset, in the same order as lists.
        Assert.Equal({62, 27, 47, 38, 62, 55, 40, 20, 37, 37}, lists.Select(Function(c) c.Items.Count))
        ' Each list holds its default, and no value twice.
        For Each combo In lists
            Assert.Contains(combo.Text, combo.Items.Cast(Of String)())
            Assert.Equal(combo.Items.Count, combo.Items.Cast(Of String)().Distinct().Count())
        Next
        ' Spot checks pin the order of the pitch list: "1" at the start, "10" and "20" side by
        ' side at 9 and 10, "3000" and "3500" at 47 and 48, and "10000" last at 61.
        Assert.Equal({"1", "10", "20", "3000", "3500", "10000"}, {0, 9, 10, 47, 48, 61}.Select(Function(i) CStr(Main.Cbo_pit.Items(i))))
        Assert.Equal({"2", "1000"}, {0, 26}.Select(Function(i) CStr(Main.Cbo_bunkatu.Items(i))))
        ' Index 11 holds the default "0.60". The last entry, "2.00", equals the top of the range
        ' that RatioInputs_WarnOutsideTheirRange checks for Cbo_BWritu.
        Assert.Equal({"0.05", "0.60", "2.00"}, {0, 11, 39}.Select(Function(i) CStr(Main.Cbo_BWritu.Items(i))))
        ' "100" and "150" sit side by side, and "1500" is the last of the 38 entries.
        Assert.Equal({"100", "150", "1000", "1500"}, {18, 19, 36, 37}.Select(Function(i) CStr(Main.Cbo_TPH.Items(i))))
    End Sub

    <Fact>
    Public Sub SymbolPicture_MarksItsOptionAndTurnsVerticalLineOptionOn()
        Main.Opt_keba1.Checked = True
        Assert.False(Main.Chk_tateline.Enabled)
        ' OnClick is protected and a PictureBox has no PerformClick, so Raise calls it the way a
        ' mouse click would.
        Raise(Main.PB_Gen2, "OnClick", EventArgs.Empty)
        Assert.True(Main.Opt_gen2.Checked)
        Assert.Equal(Marked, Main.Opt_gen2.ForeColor)
        Assert.NotEqual(Marked, Main.Opt_keba1.ForeColor)
        Assert.True(Main.Chk_tateline.Enabled And Main.Cbo_TPB.Enabled And Main.Cbo_TPH.Enabled)
        Raise(Main.PB_Keba2, "OnClick", EventArgs.Empty)
        Assert.True(Main.Opt_keba2.Checked)
        ' Choosing keba2 through its picture turns the vertical-line option off again, as keba1
        ' did.
        Assert.False(Main.Chk_tateline.Enabled)
    End Sub

    <Fact>
    Public Sub Keikaku_TurnsPitchInputOffUntilAnotherSymbolIsChosen()
        Main.Opt_keikaku.Checked = True
        Assert.False(Main.Cbo_pit.Enabled Or Main.Cmd_pit.Enabled Or Main.Chk_tateline.Enabled)
        ' Choosing another symbol through its picture turns the pitch inputs back on.
        Raise(Main.PB_Gen3, "OnClick", EventArgs.Empty)
        Assert.True(Main.Cbo_pit.Enabled And Main.Cmd_pit.Enabled)
    End Sub

    <Fact>
    Public Sub Houdo_KeepsOnlyHeightInputAndLeavingItRestoresWidthOption()
        ' habakotei is chosen first so the test can check that leaving Houdo1 brings back its
        ' inputs: Cbo_TPB and Cbo_HWritu on, as in WidthOptions_ChooseTheSizeInputs.
        Main.Opt_habakotei.Checked = True
        Raise(Main.PB_Hodo, "OnClick", EventArgs.Empty)
        Assert.True(Main.Opt_Houdo1.Checked)
        Assert.Equal(Marked, Main.Opt_Houdo1.ForeColor)
        Assert.True(Main.Cbo_TPH.Enabled And Main.Cmd_TPH.Enabled)
        Assert.False(Main.Cbo_TPB.Enabled Or Main.Cbo_HWritu.Enabled Or Main.Cbo_BWritu.Enabled Or Main.Chk_tateline.Enabled)

        Main.Opt_gen1.Checked = True
        Assert.True(Main.Cbo_TPB.Enabled And Main.Cbo_HWritu.Enabled)
        Assert.False(Main.Cbo_TPH.Enabled Or Main.Cbo_BWritu.Enabled)
    End Sub

    <Fact>
    Public Sub WidthOptions_ChooseTheSizeInputs()
        Main.Opt_habakotei.Checked = True
        Assert.True(Main.Cbo_TPB.Enabled And Main.Cbo_HWritu.Enabled)
        Assert.False(Main.Cbo_TPH.Enabled Or Main.Cbo_BWritu.Enabled)

        Main.Opt_hiritu.Checked = True
        Assert.True(Main.Cbo_HWritu.Enabled And Main.Cbo_BWritu.Enabled)
        Assert.False(Main.Cbo_TPB.Enabled Or Main.Cbo_TPH.Enabled)

        Main.Opt_haba.Checked = True
        Assert.True(Main.Cbo_TPB.Enabled And Main.Cbo_TPH.Enabled)
        Assert.False(Main.Cbo_HWritu.Enabled Or Main.Cbo_BWritu.Enabled)

        ' Houdo1 wins over the width option: even with hiritu, only the height input stays on.
        Main.Opt_Houdo1.Checked = True
        Main.Opt_hiritu.Checked = True
        Assert.True(Main.Cbo_TPH.Enabled)
        Assert.False(Main.Cbo_TPB.Enabled Or Main.Cbo_HWritu.Enabled Or Main.Cbo_BWritu.Enabled)
    End Sub

    <Fact>
    Public Sub KeikakuWithDivision_UsesDivisionCountExceptWithRatio()
        ' With the default haba option, the division method swaps the pitch input for the division
        ' count and keeps the width input.
        Main.Opt_bunkatu.Checked = True
        Assert.True(Main.Cbo_bunkatu.Enabled And Main.Cbo_TPB.Enabled)
        Assert.False(Main.Cbo_pit.Enabled Or Main.Cmd_pit.Enabled)

        ' Keikaku with division turns the width input off, leaving only the division count.
        Main.Opt_keikaku.Checked = True
        Main.Opt_pit.Checked = True
        Main.Opt_bunkatu.Checked = True
        Assert.True(Main.Cbo_bunkatu.Enabled)
        Assert.False(Main.Cbo_TPB.Enabled Or Main.Cbo_pit.Enabled)

        ' Keikaku with hiritu, the pair for which Drawing.Draw runs Plan_TPcal2, turns the width
        ' and both ratios on and the division count off.
        Main.Opt_hiritu.Checked = True
        Assert.True(Main.Cbo_TPB.Enabled And Main.Cbo_HWritu.Enabled And Main.Cbo_BWritu.Enabled)
        Assert.False(Main.Cbo_bunkatu.Enabled)

        ' Under keikaku, the pitch method still leaves the pitch input off.
        Main.Opt_pit.Checked = True
        Assert.True(Main.Cbo_TPB.Enabled)
        Assert.False(Main.Cbo_pit.Enabled Or Main.Cbo_bunkatu.Enabled)
    End Sub

    <Fact>
    Public Sub CutWidthChecks_TurnTheirInputsOnAndOff()
        Raise(Main.Chk_kataW, "OnClick", EventArgs.Empty)
        Assert.True(Main.Cbo_kataW.Enabled And Main.Cmd_kataW.Enabled)
        Assert.False(Main.Cbo_siriW.Enabled)
        Raise(Main.Chk_siriW, "OnClick", EventArgs.Empty)
        ' The second click on Chk_kataW turns it off again, so only the inputs of Chk_siriW stay
        ' on.
        Raise(Main.Chk_kataW, "OnClick", EventArgs.Empty)
        Assert.True(Main.Cbo_siriW.Enabled And Main.Cmd_siriW.Enabled)
        Assert.False(Main.Cbo_kataW.Enabled Or Main.Cmd_kataW.Enabled)
    End Sub

    <Theory>
    <InlineData("Cbo_pit", True)>
    <InlineData("Cbo_bunkatu", False)>
    <InlineData("Cbo_henka", True)>
    <InlineData("Cbo_henka2", True)>
    <InlineData("Cbo_TPB", True)>
    <InlineData("Cbo_TPH", True)>
    <InlineData("Cbo_HWritu", True)>
    <InlineData("Cbo_BWritu", True)>
    <InlineData("Cbo_kataW", True)>
    <InlineData("Cbo_siriW", True)>
    Public Sub NumericInputs_TakeDigitsAndOnlyWhereDecimalTheDot(combo As String, takesDot As Boolean)
        ' The controls are looked up by name through reflection. NonPublic is included so that
        ' non-public properties are found too.
        Dim box = CType(Main.GetType().GetProperty(combo, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(Main), ComboBox)
        For Each key In {"0"c, "9"c, "."c, "a"c, "-"c, " "c}
            Dim e As New KeyPressEventArgs(key)
            Raise(box, "OnKeyPress", e)
            ' Digits are always accepted. The dot is accepted only in the decimal lists, so
            ' Cbo_bunkatu, the division count, refuses it.
            Dim taken = Char.IsDigit(key) OrElse (key = "."c And takesDot)
            Assert.Equal(Not taken, e.Handled)
            ' A refused key must be marked handled and also have its character cleared to Chr(0).
            Assert.Equal(If(taken, key, Chr(0)), e.KeyChar)
        Next
    End Sub

    <Theory>
    <InlineData("Cbo_HWritu", "OnKeyUp", "1.5", "「0.01～1.0」の適切な値を入力してください")>
    <InlineData("Cbo_HWritu", "OnLeave", "-0.1", "「0.01～1.0」の適切な値を入力してください")>
    <InlineData("Cbo_HWritu", "OnLeave", "1", Nothing)>
    <InlineData("Cbo_BWritu", "OnKeyUp", "1.5", Nothing)>
    <InlineData("Cbo_BWritu", "OnLeave", "2.5", "「0.01～2.0」の適切な値を入力してください")>
    <InlineData("Cbo_BWritu", "OnKeyUp", "", Nothing)>
    Public Sub RatioInputs_WarnOutsideTheirRange(combo As String, method As String, text As String, warning As String)
        ' The ranges come from the warnings: 0.01 to 1.0 for Cbo_HWritu and 0.01 to 2.0 for
        ' Cbo_BWritu. So 1.5 warns in the first but not in the second, and empty text gives no
        ' warning.
        Dim box = If(combo = "Cbo_HWritu", Main.Cbo_HWritu, Main.Cbo_BWritu)
        box.Text = text
        ' OnKeyUp takes a KeyEventArgs, while OnLeave takes plain EventArgs.
        Dim e As EventArgs = If(method = "OnKeyUp", New KeyEventArgs(Keys.D5), EventArgs.Empty)
        Dim texts = Answering(Sub() Raise(box, method, e))
        Assert.Equal(If(warning Is Nothing, {}, {warning}), texts)
        ' A warning leaves the typed text as it is; the box does not correct it.
        Assert.Equal(text, box.Text)
    End Sub
End Class
