' Prepares the main form when it loads and keeps control states consistent with the option buttons
' and checkboxes. Load stops a second copy of the program, applies initial positions and settings,
' and then runs four setup routines in order. Each Got/Lost pair shows a highlighted or plain
' picture for one option and recolors its label, and the Got side also enables or disables the
' width and height inputs. Because these routines write to the same controls, whichever one runs
' last decides their final state.
Option Strict On
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Diagnostics '二重起動禁止
Imports System.Reflection

Partial Friend Class Form_main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Calls coord.arc_p2 twice with the same arguments except the last one, which is 1 and then 2.
    ''' </summary>
    Private Sub Cmd_kari_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        coord.arc_p2(40000, 40000, 45000, 45000, 5000, -1, 5000, 1.5, 1)
        coord.arc_p2(40000, 40000, 45000, 45000, 5000, -1, 5000, 1.5, 2)
    End Sub

    Private Sub Form_main_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        '起動時の設定
        pass_siyo()    'パス関連
        '二重起動させない＆エップリケーションを残さない、方法
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then
            ' Reached when GetProcessesByName finds two or more processes with this name. With one
            ' instance the array has one entry and UBound is 0, so loading continues. With a
            ' second launch there are two entries, UBound is 1, the message box appears and End
            ' stops the program at once.
            MsgBox("すでに起動しています")
            End
        End If

        ' Initial positions are applied before set_ini so the controls have values even when
        ' set_ini changes nothing.
        Call set_kihon() '初期位置設定

        Call set_ini()

        ' If set_ini leaves setErr2 at 1, set_kihon runs again and restores the initial positions.
        If setErr2 = 1 Then Call set_kihon() '初期位置設定

        ' The order matters. set_Drawtyp and set_setkigo run after set_kigou, so they overwrite
        ' the TPB, TPH, pit and bunkatu enable states that the Got routines set, and their results
        ' are what the user sees after loading.
        Call set_kigou()    'sybolの設定
        Call set_Drawtyp()  '作図タイプの設定
        Call set_setkigo()  '設計条件
        Call set_TP_LW()    '作図オプション

        'バージョン確認
        Dim varVersion As FileVersionInfo = FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly.Location)
        ' The title bar shows the FileVersion from the version resource of the running assembly.
        Me.Text = "Auto_法面 Ver-" & varVersion.FileVersion

        Lbl_URL.Cursor = Cursors.Hand
    End Sub
    Private Sub set_kigou()
        ' For each option, exactly one of Got or Lost runs, so every picture and label matches its
        ' Checked state. The Got routines also set Chk_tateline, so the last Got called in this
        ' sequence decides whether Chk_tateline is enabled.
        If Opt_gen1.Checked Then Call Pic_gen1_Got() Else Call Pic_gen1_Lost()
        If Opt_gen2.Checked Then Call Pic_gen2_Got() Else Call Pic_gen2_Lost()
        If Opt_gen3.Checked Then Call Pic_gen3_Got() Else Call Pic_gen3_Lost()

        If Opt_keba1.Checked Then Call Pic_keba1_Got() Else Call Pic_keba1_Lost()
        If Opt_keba2.Checked Then Call Pic_keba2_Got() Else Call Pic_keba2_Lost()

        If Opt_keikaku.Checked Then Call Pic_keikaku_Got() Else Call Pic_keikaku_Lost()
        If Opt_Houdo1.Checked Then Call Pic_Houdo_Got() Else Call Pic_Houdo_Lost()
    End Sub
    Private Sub set_Drawtyp()
        ' IME is switched off so these combo boxes take direct input.
        Cbo_pit.ImeMode = System.Windows.Forms.ImeMode.Off
        Cbo_bunkatu.ImeMode = System.Windows.Forms.ImeMode.Off
        Cbo_henka.ImeMode = System.Windows.Forms.ImeMode.Off
        ' The pit combo and its button are enabled only when Opt_pit is checked and Opt_keikaku is
        ' not. Every other combination disables both.
        If Opt_pit.Checked = True Then
            If Opt_keikaku.Checked = True Then
                Cbo_pit.Enabled = False
                Cmd_pit.Enabled = False
            Else
                Cbo_pit.Enabled = True
                Cmd_pit.Enabled = True
            End If
        Else
            Cbo_pit.Enabled = False
            Cmd_pit.Enabled = False
        End If
        ' Uses the same rule as pit, but for the bunkatu combo, which has no button.
        If Opt_bunkatu.Checked = True Then
            If Opt_keikaku.Checked = True Then
                Cbo_bunkatu.Enabled = False
            Else
                Cbo_bunkatu.Enabled = True
            End If
        Else
            Cbo_bunkatu.Enabled = False
        End If
        ' These tooltips explain the stop condition for each change-width combo. Drawing stops at
        ' or above Cbo_henka and at or below Cbo_henka2.
        ToolTip1.SetToolTip(Cbo_henka, "入力幅以上になった場合は作図を中止")
        ToolTip1.SetToolTip(Cbo_henka2, "入力幅以下になった場合は作図を中止")
    End Sub
    Private Sub set_setkigo()
        Cbo_TPB.ImeMode = System.Windows.Forms.ImeMode.Off
        Cbo_TPH.ImeMode = System.Windows.Forms.ImeMode.Off
        Cbo_HWritu.ImeMode = System.Windows.Forms.ImeMode.Off
        ' The three If blocks are independent. If none of Opt_haba, Opt_habakotei or Opt_hiritu is
        ' checked, every enable state here stays as it was.
        If Opt_haba.Checked = True Then
            '天端幅小段幅＆高さ勾配
            Cbo_TPB.Enabled = True : Cmd_TPB.Enabled = True : Lbl_TPB.Enabled = True
            Cbo_TPH.Enabled = True : Cmd_TPH.Enabled = True : Lbl_TPH.Enabled = True
            Cbo_HWritu.Enabled = False : Lbl_HWritu.Enabled = False
            Cbo_BWritu.Enabled = False : Lbl_BWritu.Enabled = False
        End If
        ' For a fixed top width, height input is replaced by the height ratio, so TPH is disabled
        ' and HWritu is enabled.
        If Opt_habakotei.Checked = True Then
            '天端幅固定幅＆高さ勾配
            Cbo_TPB.Enabled = True : Cmd_TPB.Enabled = True : Lbl_TPB.Enabled = True
            Cbo_TPH.Enabled = False : Cmd_TPH.Enabled = False : Lbl_TPH.Enabled = False
            Cbo_HWritu.Enabled = True : Lbl_HWritu.Enabled = True
            Cbo_BWritu.Enabled = False : Lbl_BWritu.Enabled = False
        End If
        If Opt_hiritu.Checked = True Then
            ' Under Opt_hiritu, TPH is always disabled and both ratio combos are enabled. TPB is
            ' enabled only when Opt_keikaku is checked.
            If Opt_keikaku.Checked = True Then
                Cbo_TPB.Enabled = True : Cmd_TPB.Enabled = True : Lbl_TPB.Enabled = True
                Cbo_TPH.Enabled = False : Cmd_TPH.Enabled = False : Lbl_TPH.Enabled = False
                '高さ＆幅勾配
                Cbo_HWritu.Enabled = True : Lbl_HWritu.Enabled = True
                Cbo_BWritu.Enabled = True : Lbl_BWritu.Enabled = True
            Else
                Cbo_TPB.Enabled = False : Cmd_TPB.Enabled = False : Lbl_TPB.Enabled = False
                Cbo_TPH.Enabled = False : Cmd_TPH.Enabled = False : Lbl_TPH.Enabled = False
                Cbo_HWritu.Enabled = True : Lbl_HWritu.Enabled = True
                Cbo_BWritu.Enabled = True : Lbl_BWritu.Enabled = True
            End If
        End If
    End Sub

    Private Sub set_TP_LW()
        Cbo_kataW.ImeMode = System.Windows.Forms.ImeMode.Off
        Cbo_siriW.ImeMode = System.Windows.Forms.ImeMode.Off
        ' Each checkbox turns its combo and button on or off together.
        If Chk_kataW.CheckState = CheckState.Checked Then
            Cbo_kataW.Enabled = True
            Cmd_kataW.Enabled = True
        Else
            Cbo_kataW.Enabled = False
            Cmd_kataW.Enabled = False
        End If
        If Chk_siriW.CheckState = CheckState.Checked Then
            Cbo_siriW.Enabled = True
            Cmd_siriW.Enabled = True
        Else
            Cbo_siriW.Enabled = False
            Cmd_siriW.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Shows the highlighted image and checks the option. FromOle reads &amp;H80 in BGR order, so
    ''' the label color is dark red (R=128, G=0, B=0).
    ''' </summary>
    Private Sub Pic_gen1_Got()
        PB_Gen1.Image = My.Resources.Resources.Gen1W
        Opt_gen1.Checked = True
        Opt_gen1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80)
        ' Sets only TPB and TPH, following set_setkigo except in the hiritu case. Here TPB is
        ' disabled even when Opt_keikaku is checked, while set_setkigo enables it in that case.
        If Opt_haba.Checked = True Then
            Lbl_TPB.Enabled = True
            Cbo_TPB.Enabled = True : Cmd_TPB.Enabled = True
            Lbl_TPH.Enabled = True
            Cbo_TPH.Enabled = True : Cmd_TPH.Enabled = True
        ElseIf Opt_habakotei.Checked = True Then
            Lbl_TPB.Enabled = True
            Cbo_TPB.Enabled = True : Cmd_TPB.Enabled = True
            Lbl_TPH.Enabled = False
            Cbo_TPH.Enabled = False : Cmd_TPH.Enabled = False
        ElseIf Opt_hiritu.Checked = True Then
            Lbl_TPB.Enabled = False
            Cbo_TPB.Enabled = False : Cmd_TPB.Enabled = False
            Lbl_TPH.Enabled = False
            Cbo_TPH.Enabled = False : Cmd_TPH.Enabled = False
        End If
        ' The gen options enable Chk_tateline. The keba and keikaku options disable it.
        Chk_tateline.Enabled = True
    End Sub
    Private Sub Pic_gen1_Lost()
        PB_Gen1.Image = My.Resources.Resources.Gen1
        ' &H80000012 has the high bit set, so FromOle treats it as a system color instead of an
        ' RGB value, and the label goes back to its default color.
        Opt_gen1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
    End Sub
    ''' <summary>
    ''' Behaves the same as Pic_gen1_Got, but for the gen2 picture and option.
    ''' </summary>
    Private Sub Pic_gen2_Got()
        PB_Gen2.Image = My.Resources.Resources.Gen2W
        Opt_gen2.Checked = True
        Opt_gen2.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80)
        If Opt_haba.Checked = True Then
            Lbl_TPB.Enabled = True
            Cbo_TPB.Enabled = True : Cmd_TPB.Enabled = True
            Lbl_TPH.Enabled = True
            Cbo_TPH.Enabled = True : Cmd_TPH.Enabled = True
        ElseIf Opt_habakotei.Checked = True Then
            Lbl_TPB.Enabled = True
            Cbo_TPB.Enabled = True : Cmd_TPB.Enabled = True
            Lbl_TPH.Enabled = False
            Cbo_TPH.Enabled = False : Cmd_TPH.Enabled = False
        ElseIf Opt_hiritu.Checked = True Then
            Lbl_TPB.Enabled = False
            Cbo_TPB.Enabled = False : Cmd_TPB.Enabled = False
            Lbl_TPH.Enabled = False
            Cbo_TPH.Enabled = False : Cmd_TPH.Enabled = False
        End If
        Chk_tateline.Enabled = True
    End Sub
    Private Sub Pic_gen2_Lost()
        PB_Gen2.Image = My.Resources.Resources.Gen2
        Opt_gen2.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
    End Sub
    ''' <summary>
    ''' Behaves the same as Pic_gen1_Got, but for the gen3 picture and option.
    ''' </summary>
    Private Sub Pic_gen3_Got()
        PB_Gen3.Image = My.Resources.Resources.Gen3W
        Opt_gen3.Checked = True
        Opt_gen3.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80)
        If Opt_haba.Checked = True Then
            Lbl_TPB.Enabled = True
            Cbo_TPB.Enabled = True : Cmd_TPB.Enabled = True
            Lbl_TPH.Enabled = True
            Cbo_TPH.Enabled = True : Cmd_TPH.Enabled = True
        ElseIf Opt_habakotei.Checked = True Then
            Lbl_TPB.Enabled = True
            Cbo_TPB.Enabled = True : Cmd_TPB.Enabled = True
            Lbl_TPH.Enabled = False
            Cbo_TPH.Enabled = False : Cmd_TPH.Enabled = False
        ElseIf Opt_hiritu.Checked = True Then
            Lbl_TPB.Enabled = False
            Cbo_TPB.Enabled = False : Cmd_TPB.Enabled = False
            Lbl_TPH.Enabled = False
            Cbo_TPH.Enabled = False : Cmd_TPH.Enabled = False
        End If
        Chk_tateline.Enabled = True
    End Sub
    Private Sub Pic_gen3_Lost()
        PB_Gen3.Image = My.Resources.Resources.Gen3
        Opt_gen3.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
    End Sub
    ''' <summary>
    ''' Uses the same TPB/TPH rules as the gen options but disables Chk_tateline.
    ''' </summary>
    Private Sub Pic_keba1_Got()
        PB_Keba1.Image = My.Resources.Resources.Keba1W
        Opt_keba1.Checked = True
        Opt_keba1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80)
        If Opt_haba.Checked = True Then
            Lbl_TPB.Enabled = True
            Cbo_TPB.Enabled = True : Cmd_TPB.Enabled = True
            Lbl_TPH.Enabled = True
            Cbo_TPH.Enabled = True : Cmd_TPH.Enabled = True
        ElseIf Opt_habakotei.Checked = True Then
            Lbl_TPB.Enabled = True
            Cbo_TPB.Enabled = True : Cmd_TPB.Enabled = True
            Lbl_TPH.Enabled = False
            Cbo_TPH.Enabled = False : Cmd_TPH.Enabled = False
        ElseIf Opt_hiritu.Checked = True Then
            Lbl_TPB.Enabled = False
            Cbo_TPB.Enabled = False : Cmd_TPB.Enabled = False
            Lbl_TPH.Enabled = False
            Cbo_TPH.Enabled = False : Cmd_TPH.Enabled = False
        End If
        Chk_tateline.Enabled = False
    End Sub
    Private Sub Pic_keba1_Lost()
        PB_Keba1.Image = My.Resources.Resources.Keba1
        Opt_keba1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
    End Sub
    ''' <summary>
    ''' Same as Pic_keba1_Got, applied to the keba2 picture and option.
    ''' </summary>
    Private Sub Pic_keba2_Got()
        PB_Keba2.Image = My.Resources.Resources.Keba2W
        Opt_keba2.Checked = True
        Opt_keba2.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80)
        If Opt_haba.Checked = True Then
            Lbl_TPB.Enabled = True
            Cbo_TPB.Enabled = True : Cmd_TPB.Enabled = True
            Lbl_TPH.Enabled = True
            Cbo_TPH.Enabled = True : Cmd_TPH.Enabled = True
        ElseIf Opt_habakotei.Checked = True Then
            Lbl_TPB.Enabled = True
            Cbo_TPB.Enabled = True : Cmd_TPB.Enabled = True
            Lbl_TPH.Enabled = False
            Cbo_TPH.Enabled = False : Cmd_TPH.Enabled = False
        ElseIf Opt_hiritu.Checked = True Then
            Lbl_TPB.Enabled = False
            Cbo_TPB.Enabled = False : Cmd_TPB.Enabled = False
            Lbl_TPH.Enabled = False
            Cbo_TPH.Enabled = False : Cmd_TPH.Enabled = False
        End If
        Chk_tateline.Enabled = False
    End Sub
    Private Sub Pic_keba2_Lost()
        PB_Keba2.Image = My.Resources.Resources.Keba2
        Opt_keba2.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
    End Sub
    ''' <summary>
    ''' With Opt_pit checked, the pit inputs are disabled, which matches the rule in set_Drawtyp.
    ''' </summary>
    Private Sub Pic_keikaku_Got()
        PB_Keikaku.Image = My.Resources.Resources.KeikakuW
        Opt_keikaku.Checked = True
        Opt_keikaku.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80)
        If Opt_pit.Checked = True Then
            Cbo_pit.Enabled = False
            Cmd_pit.Enabled = False
        ElseIf Opt_bunkatu.Checked = True Then
            Cbo_bunkatu.Enabled = True
            If Opt_hiritu.Checked = False Then
                Lbl_TPB.Enabled = False : Cbo_TPB.Enabled = False : Cmd_TPB.Enabled = False
            End If
        End If
        ' Keikaku always disables Chk_tateline, whatever the draw type.
        Chk_tateline.Enabled = False
    End Sub
    ''' <summary>
    ''' Re-enables the pit or bunkatu inputs for the current draw type. It does not restore TPB or
    ''' Chk_tateline, so those keep the state the last Got left them in.
    ''' </summary>
    Private Sub Pic_keikaku_Lost()
        PB_Keikaku.Image = My.Resources.Resources.Keikaku
        Opt_keikaku.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
        If Opt_pit.Checked = True Then
            Cbo_pit.Enabled = True
            Cmd_pit.Enabled = True
        ElseIf Opt_bunkatu.Checked = True Then
            Cbo_bunkatu.Enabled = True
        End If
    End Sub
End Class
