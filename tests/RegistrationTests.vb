''' <summary>
''' The trial lock: a fresh start is locked until Dialog1 takes the right password.
''' </summary>
Public Class RegistrationTests
    Implements IDisposable

    ''' <summary>
    ''' Forms gives the default instances that Dialog1 and AboutBox1 come from. Dispose sets both to
    ''' Nothing so that the next test's Start gets new ones rather than a box this test left open.
    ''' </summary>
    Private ReadOnly Forms As slope_velnenix.My.MyProject.MyForms = slope_velnenix.My.MyProject.Forms

    ''' <summary>
    ''' Removing any stored registration before Start makes each test here begin from the locked
    ''' window, whatever an earlier test stored.
    ''' </summary>
    Public Sub New()
        Registered.Unregister()
        Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Forms.Dialog1 = Nothing
        Forms.AboutBox1 = Nothing
        ' Unregister runs again because two of these tests store a registration, which would
        ' otherwise unlock the next fresh start.
        Registered.Unregister()
    End Sub

    ''' <summary>
    ''' The buttons the trial lock turns off. The tests check them all together, locked or unlocked.
    ''' </summary>
    Private Function LockedButtons() As Button()
        Return {Main.Cmd_syoki, Main.Cmd_Load, Main.Cmd_Save, Main.Cmd_OK, Main.Cmd_help}
    End Function

    <Fact>
    Public Sub FreshStart_IsLockedAndWrongPasswordKeepsItLocked()
        Assert.All(LockedButtons(), Sub(b) Assert.False(b.Enabled))
        Assert.Equal("製品登録", Main.Cmd_Part.Text)

        Main.Cmd_Part.PerformClick()
        Assert.True(Forms.Dialog1.Visible)
        Assert.Equal("*"c, Forms.Dialog1.TextBox1.PasswordChar)
        Forms.Dialog1.TextBox1.Text = "mi7k95qhccwR"
        ' A wrong password shows exactly one message, leaves Dialog1 open and stores nothing in
        ' the registry.
        Dim texts = Answering(Sub() Forms.Dialog1.OK_Button.PerformClick())

        Assert.Equal({"パスワードが間違っています。"}, texts)
        Assert.True(Forms.Dialog1.Visible)
        Assert.All(LockedButtons(), Sub(b) Assert.False(b.Enabled))
        Assert.Equal("", GetSetting("Auto_法面", "Regist", "regTyp"))
    End Sub

    <Fact>
    Public Sub RightPassword_UnlocksAtOnceAndForTheNextStart()
        Main.Cmd_Part.PerformClick()
        Forms.Dialog1.TextBox1.Text = "mi7k95qhccwr"
        ' An empty list means the right password opened no message box at all.
        Assert.Empty(Answering(Sub() Forms.Dialog1.OK_Button.PerformClick()))

        Assert.All(LockedButtons(), Sub(b) Assert.True(b.Enabled))
        Assert.Equal("製品情報", Main.Cmd_Part.Text)
        Assert.Equal("バージョンなど製品情報を表示します。", Main.ToolTip1.GetToolTip(Main.Cmd_Part))

        ' Reopening the window shows that the registration was stored, and not only applied to the
        ' open form.
        Start()
        Assert.All(LockedButtons(), Sub(b) Assert.True(b.Enabled))
        Assert.Equal("製品情報", Main.Cmd_Part.Text)
    End Sub

    <Fact>
    Public Sub Registered_ProductButtonShowsAboutBoxWithVersion()
        ' regSetM followed by Start, as Registered does, opens the window already registered.
        regSetM()
        Start()
        Main.Cmd_Part.PerformClick()

        Assert.True(Forms.AboutBox1.Visible)
        Assert.Equal("Auto_法面", Forms.AboutBox1.LabelProductName.Text)
        Assert.Equal("バージョン 1.0.0.0", Forms.AboutBox1.LabelVersion.Text)
        Forms.AboutBox1.OKButton.PerformClick()
        Assert.False(Forms.AboutBox1.Visible)
    End Sub
End Class
