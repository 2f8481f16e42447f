''' <summary>
''' Gate dialog for Form_main: on load it calls regGetM and, when regTyp is 1, closes and shows
''' AboutBox1 instead; otherwise it masks TextBox1. OK compares the entry with a fixed string, and a
''' match calls regSetM, enables five Form_main commands and turns Cmd_Part into a
''' product-information button.
''' </summary>
Public Class Dialog1

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim pass As String

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        pass = "mi7k95qhccwr"

        If Me.TextBox1.Text = pass Then
            Call regSetM()
            With Form_main
                .Cmd_syoki.Enabled = True
                .Cmd_Load.Enabled = True
                .Cmd_Save.Enabled = True
                .Cmd_OK.Enabled = True
                .Cmd_help.Enabled = True
                .Cmd_Part.Text = "製品情報"
                Call .ToolTip1.SetToolTip(.Cmd_Part, "バージョンなど製品情報を表示します。")
            End With

            Me.Close()
        Else
            MessageBox.Show("パスワードが間違っています。", "警告", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.TextBox1.Focus()
            ' A mismatch keeps the dialog open and returns before Form_main.TopMost is set.
            Exit Sub

        End If
        Form_main.TopMost = True
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
        Form_main.TopMost = True
    End Sub

    Private Sub Dialog1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call regGetM()
        ' regTyp is tested only after regGetM has run, so these two steps must stay in this order.
        If regTyp <> 1 Then
            Me.TextBox1.PasswordChar = "*"
        Else
            Me.Close()
            AboutBox1.Show()
        End If

    End Sub
End Class
