Partial Friend Class Form_main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The start's registration check. Unregistered, the trial keeps 初期値, 読込, 保存, 作図 and
    ''' ヘルプ disabled until Dialog1 takes the right password; registered, Cmd_Part shows 製品情報.
    ''' </summary>
    Private Sub pass_siyo()
        Call regGetM()
        If regTyp = 1 Then
            Cmd_Part.Text = "製品情報"
            Call ToolTip1.SetToolTip(Cmd_Part, "バージョンなど製品情報を表示します。")
        Else
            Cmd_syoki.Enabled = False
            Cmd_Load.Enabled = False
            Cmd_Save.Enabled = False
            Cmd_OK.Enabled = False
            Cmd_help.Enabled = False
        End If
    End Sub
End Class
