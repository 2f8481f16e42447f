' Wires the main form's controls together: clicking one of seven picture boxes, or checking its
' matching option button, runs the Got routine for that picture and the Lost routine for the other
' six. The pitch, division and width-mode option handlers then enable or disable the related combo
' boxes, buttons and labels from the current mix of checked options. Several buttons fetch a value
' by calling Get_DIST and, unless cancel1 is "1", copy P2_DIST into their combo box. KeyPress
' handlers limit the numeric combos to digits (mostly with a period), and the ratio combos warn on
' out-of-range values. The OK, Cancel, reset, save, load and closing handlers gate drawing and
' exit.
Option Strict Off
Option Explicit On

Imports System.Math

Partial Friend Class Form_main
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Puts the controls into the state used while the Hodo picture is selected: the highlighted
	''' image, TPH entry on, TPB entry and both ratio combos off, and Chk_tateline off.
	''' </summary>
	Private Sub Pic_Houdo_Got()
		PB_Hodo.Image = My.Resources.HodoW
		
		Cbo_TPB.Enabled = False
		Cmd_TPB.Enabled = False
		Lbl_TPB.Enabled = False
		
		
		Cbo_TPH.Enabled = True
		Cmd_TPH.Enabled = True
		Lbl_TPH.Enabled = True
		
		Cbo_BWritu.Enabled = False
		Lbl_BWritu.Enabled = False
		Cbo_HWritu.Enabled = False
		Lbl_HWritu.Enabled = False
		
		Chk_tateline.Enabled = False
		' Setting Checked here can raise Opt_Houdo1_CheckedChanged, which calls PB_Hodo_Click and
		' so this routine again; on that second pass Checked is already True, so no further event
		' fires and the recursion stops after one level.
		Opt_Houdo1.Checked = True
		' FromOle reads 128 as an OLE colour in BGR order, giving red 128, green 0, blue 0, a dark
		' red that marks the selected option.
		Opt_Houdo1.ForeColor = System.Drawing.ColorTranslator.FromOle(128)
		
	End Sub
	
	''' <summary>
	''' Pic_Houdo_Got forced TPB and both ratio combos off, so the enable state is rebuilt by
	''' replaying the CheckedChanged handler of whichever of Opt_haba, Opt_habakotei or Opt_hiritu
	''' is checked; if none is checked, those controls keep their current state.
	''' </summary>
	Private Sub Pic_Houdo_Lost()
		
		PB_Hodo.Image = My.Resources.Hodo
		
		Cbo_TPH.Enabled = True
		
		' &H80000012 has the high bit set, so FromOle treats it as a system colour index rather
		' than an RGB value, restoring a theme-based text colour.
		Opt_Houdo1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
		
		If Opt_haba.Checked = True Then
			' Each handler is passed its own option as sender, and that option's Checked is True,
			' so the handler's guard passes.
			Opt_haba_CheckedChanged(Opt_haba, New System.EventArgs())
		ElseIf Opt_habakotei.Checked = True Then 
			Opt_habakotei_CheckedChanged(Opt_habakotei, New System.EventArgs())
		ElseIf Opt_hiritu.Checked = True Then 
			Opt_hiritu_CheckedChanged(Opt_hiritu, New System.EventArgs())
		End If
		
	End Sub
	
	''' <summary>
	''' Each picture click runs Got for its own picture and Lost for the other six. Pic_Houdo_Lost
	''' comes last, so the TPB, TPH and ratio enable state it rebuilds is what remains after the
	''' click.
	''' </summary>
	Private Sub PB_Gen1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Gen1.Click
		Call Pic_gen1_Got()
		Call Pic_gen2_Lost()
		Call Pic_gen3_Lost()
		Call Pic_keba1_Lost()
		Call Pic_keba2_Lost()
		Call Pic_keikaku_Lost()
		Call Pic_Houdo_Lost()
	End Sub

	Private Sub PB_Gen2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Gen2.Click
		Call Pic_gen1_Lost()
		Call Pic_gen2_Got()
		Call Pic_gen3_Lost()
		Call Pic_keba1_Lost()
		Call Pic_keba2_Lost()
		Call Pic_keikaku_Lost()
		Call Pic_Houdo_Lost()
	End Sub

	Private Sub PB_Gen3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Gen3.Click
		Call Pic_gen1_Lost()
		Call Pic_gen2_Lost()
		Call Pic_gen3_Got()
		Call Pic_keba1_Lost()
		Call Pic_keba2_Lost()
		Call Pic_keikaku_Lost()
		Call Pic_Houdo_Lost()
	End Sub

	Private Sub PB_Keba1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Keba1.Click
		Call Pic_gen1_Lost()
		Call Pic_gen2_Lost()
		Call Pic_gen3_Lost()
		Call Pic_keba1_Got()
		Call Pic_keba2_Lost()
		Call Pic_keikaku_Lost()
		Call Pic_Houdo_Lost()
	End Sub
	
	Private Sub PB_Keba2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Keba2.Click
		Call Pic_gen1_Lost()
		Call Pic_gen2_Lost()
		Call Pic_gen3_Lost()
		Call Pic_keba1_Lost()
		Call Pic_keba2_Got()
		Call Pic_keikaku_Lost()
		Call Pic_Houdo_Lost()
	End Sub

	Private Sub PB_Keikaku_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Keikaku.Click
		Call Pic_gen1_Lost()
		Call Pic_gen2_Lost()
		Call Pic_gen3_Lost()
		Call Pic_keba1_Lost()
		Call Pic_keba2_Lost()
		Call Pic_keikaku_Got()
		Call Pic_Houdo_Lost()
	End Sub

	''' <summary>
	''' Here Pic_Houdo_Got runs last, so its TPB-off, TPH-on state overrides whatever the six Lost
	''' calls set.
	''' </summary>
	Private Sub PB_Hodo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Hodo.Click

		Call Pic_gen1_Lost()
		Call Pic_gen2_Lost()
		Call Pic_gen3_Lost()
		Call Pic_keba1_Lost()
		Call Pic_keba2_Lost()
		Call Pic_keikaku_Lost()
		Call Pic_Houdo_Got()
	End Sub

	''' <summary>
	''' The option handlers mirror the picture clicks but act only when the option becomes checked;
	''' the event raised by an option being unchecked is ignored. eventSender.Checked is resolved at
	''' run time, which Option Strict Off permits.
	''' </summary>
	Private Sub Opt_gen1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Opt_gen1.CheckedChanged
		If eventSender.Checked Then
			Call Pic_gen1_Got()
			Call Pic_gen2_Lost()
			Call Pic_gen3_Lost()
			Call Pic_keba1_Lost()
			Call Pic_keba2_Lost()
			Call Pic_keikaku_Lost()
			Call Pic_Houdo_Lost()
		End If
	End Sub

	Private Sub Opt_gen2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Opt_gen2.CheckedChanged
		If eventSender.Checked Then
			Call Pic_gen1_Lost()
			Call Pic_gen2_Got()
			Call Pic_gen3_Lost()
			Call Pic_keba1_Lost()
			Call Pic_keba2_Lost()
			Call Pic_keikaku_Lost()
			Call Pic_Houdo_Lost()
		End If
	End Sub


	Private Sub Opt_gen3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Opt_gen3.CheckedChanged
		If eventSender.Checked Then
			Call Pic_gen1_Lost()
			Call Pic_gen2_Lost()
			Call Pic_gen3_Got()
			Call Pic_keba1_Lost()
			Call Pic_keba2_Lost()
			Call Pic_keikaku_Lost()
			Call Pic_Houdo_Lost()
		End If
	End Sub

	Private Sub Opt_keba1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Opt_keba1.CheckedChanged
		If eventSender.Checked Then
			Call Pic_gen1_Lost()
			Call Pic_gen2_Lost()
			Call Pic_gen3_Lost()
			Call Pic_keba1_Got()
			Call Pic_keba2_Lost()
			Call Pic_keikaku_Lost()
			Call Pic_Houdo_Lost()
		End If
	End Sub

	Private Sub Opt_keba2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Opt_keba2.CheckedChanged
		If eventSender.Checked Then
			Call Pic_gen1_Lost()
			Call Pic_gen2_Lost()
			Call Pic_gen3_Lost()
			Call Pic_keba1_Lost()
			Call Pic_keba2_Got()
			Call Pic_keikaku_Lost()
			Call Pic_Houdo_Lost()
		End If
		
	End Sub

	Private Sub Opt_keikaku_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Opt_keikaku.CheckedChanged
		If eventSender.Checked Then
			Call Pic_gen1_Lost()
			Call Pic_gen2_Lost()
			Call Pic_gen3_Lost()
			Call Pic_keba1_Lost()
			Call Pic_keba2_Lost()
			Call Pic_keikaku_Got()
			Call Pic_Houdo_Lost()
		End If
	End Sub

	''' <summary>
	''' Delegates to PB_Hodo_Click, so checking this option and clicking the picture produce the
	''' same state.
	''' </summary>
	Private Sub Opt_Houdo1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Opt_Houdo1.CheckedChanged
		If eventSender.Checked Then
			PB_Hodo_Click(PB_Hodo, New System.EventArgs())
		End If
	End Sub

	''' <summary>
	''' In both branches the division combo is turned off and TPB on; the pitch combo and its button
	''' are enabled only when Opt_keikaku is not checked.
	''' </summary>
	Private Sub Opt_pit_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Opt_pit.CheckedChanged
		
		If eventSender.Checked Then
			If Opt_keikaku.Checked = True Then
				Cbo_pit.Enabled = False
				Cmd_pit.Enabled = False
				Cbo_bunkatu.Enabled = False
				
				Cbo_TPB.Enabled = True
				Cmd_TPB.Enabled = True
				Lbl_TPB.Enabled = True
			Else
				Cbo_pit.Enabled = True
				Cmd_pit.Enabled = True
				Cbo_bunkatu.Enabled = False
				
				Cbo_TPB.Enabled = True
				Cmd_TPB.Enabled = True
				Lbl_TPB.Enabled = True
			End If
		End If
		
	End Sub

	''' <summary>
	''' Resulting states: with Opt_keikaku and Opt_hiritu checked, division off and TPB on; with
	''' Opt_keikaku and any other width mode (or none), division on and TPB off; without
	''' Opt_keikaku, division and TPB both on. The pitch combo and button are off in every case.
	''' </summary>
	Private Sub Opt_bunkatu_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Opt_bunkatu.CheckedChanged


		If eventSender.Checked Then
			If Opt_keikaku.Checked = True Then
				If Opt_haba.Checked = True Or Opt_habakotei.Checked = True Then
					Cbo_pit.Enabled = False
					Cmd_pit.Enabled = False
					
					Cbo_bunkatu.Enabled = True
					
					Cbo_TPB.Enabled = False
					Cmd_TPB.Enabled = False
					Lbl_TPB.Enabled = False
				ElseIf Opt_hiritu.Checked = True Then 
					Cbo_pit.Enabled = False
					Cmd_pit.Enabled = False
					
					Cbo_bunkatu.Enabled = False
					
					Cbo_TPB.Enabled = True
					Cmd_TPB.Enabled = True
					Lbl_TPB.Enabled = True
				Else
					Cbo_pit.Enabled = False
					Cmd_pit.Enabled = False
					
					Cbo_bunkatu.Enabled = True
					
					Cbo_TPB.Enabled = False
					Cmd_TPB.Enabled = False
					Lbl_TPB.Enabled = False
				End If
			Else
				Cbo_pit.Enabled = False
				Cmd_pit.Enabled = False
				
				Cbo_bunkatu.Enabled = True
				
				Cbo_TPB.Enabled = True
				Cmd_TPB.Enabled = True
				Lbl_TPB.Enabled = True
			End If
		End If
	End Sub

	''' <summary>
	''' TopMost is cleared while Get_DIST runs so other windows can come in front of this form, then
	''' restored on both the cancelled and the completed path. When cancel1 is "1" the combo text is
	''' left as it was; otherwise it receives P2_DIST.
	''' </summary>
	Private Sub Cmd_pit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_pit.Click
		Me.TopMost = False
		Call Get_DIST()
		If cancel1 = "1" Then
			Me.TopMost = True
			Exit Sub
		End If
		Cbo_pit.Text = P2_DIST
		
		Me.TopMost = True
	End Sub

	''' <summary>
	''' Same Get_DIST pattern as Cmd_pit_Click, writing into Cbo_henka.
	''' </summary>
	Private Sub Cmd_henka_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_henka.Click
		Me.TopMost = False
		Call Get_DIST()
		If cancel1 = "1" Then
			Me.TopMost = True
			Exit Sub
		End If
		Cbo_henka.Text = P2_DIST
		Me.TopMost = True
	End Sub
	
	''' <summary>
	''' Same Get_DIST pattern, writing into Cbo_henka2.
	''' </summary>
	Private Sub Cmd_henka2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_henka2.Click
		Me.TopMost = False
		Call Get_DIST()
		If cancel1 = "1" Then
			Me.TopMost = True
			Exit Sub
		End If
		Cbo_henka2.Text = P2_DIST
		Me.TopMost = True
	End Sub

	''' <summary>
	''' Only codes 48 to 57 (digits) and 46 (period) pass; any other code becomes 0, KeyChar is
	''' replaced with Chr(0) and Handled is set, so the key never reaches the text. For example, '7'
	''' (55) passes, '-' (45) is below 48 and not 46 so it is dropped, and 'a' (97) is above 57 and
	''' dropped.
	''' </summary>
	Private Sub Cbo_pit_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Cbo_pit.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii < 48 Then
			If KeyAscii = 46 Then 'ドットは「.」
			Else
				KeyAscii = 0
			End If
		End If
		If KeyAscii > 57 Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	''' <summary>
	''' There is no period exception here, so only digits 48 to 57 pass; '.' (46) falls below 48 and
	''' is dropped, keeping this entry to whole digits.
	''' </summary>
	Private Sub Cbo_bunkatu_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Cbo_bunkatu.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii < 48 Then
			KeyAscii = 0
		End If
		If KeyAscii > 57 Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	''' <summary>
	''' Same digit-and-period filter as Cbo_pit_KeyPress.
	''' </summary>
	Private Sub Cbo_henka_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Cbo_henka.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii < 48 Then
			If KeyAscii = 46 Then 'ドットは「.」
			Else
				KeyAscii = 0
			End If
		End If
		If KeyAscii > 57 Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub Cbo_henka2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Cbo_henka2.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii < 48 Then
			If KeyAscii = 46 Then 'ドットは「.」
			Else
				KeyAscii = 0
			End If
		End If
		If KeyAscii > 57 Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	''' <summary>
	''' With Opt_bunkatu and Opt_keikaku both checked, the division combo and TPH are on and TPB is
	''' off. Otherwise TPH is on and TPB follows Opt_Houdo1: off when it is checked, on when not.
	''' Both ratio combos are off in every branch.
	''' </summary>
	Private Sub Opt_haba_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Opt_haba.CheckedChanged
		If eventSender.Checked Then
			If Opt_bunkatu.Checked = True And Opt_keikaku.Checked = True Then
				
				Cbo_bunkatu.Enabled = True
				
				Cbo_TPB.Enabled = False
				Cmd_TPB.Enabled = False
				Lbl_TPB.Enabled = False
				
				Cbo_TPH.Enabled = True
				Cmd_TPH.Enabled = True
				Lbl_TPH.Enabled = True
				
				Cbo_HWritu.Enabled = False
				Lbl_HWritu.Enabled = False
				Cbo_BWritu.Enabled = False
				Lbl_BWritu.Enabled = False
			Else
				If Opt_Houdo1.Checked = True Then
					Cbo_TPB.Enabled = False
					Cmd_TPB.Enabled = False
					Lbl_TPB.Enabled = False
				Else
					Cbo_TPB.Enabled = True
					Cmd_TPB.Enabled = True
					Lbl_TPB.Enabled = True
				End If
				Cbo_TPH.Enabled = True
				Cmd_TPH.Enabled = True
				Lbl_TPH.Enabled = True
				
				Cbo_HWritu.Enabled = False
				Lbl_HWritu.Enabled = False
				Cbo_BWritu.Enabled = False
				Lbl_BWritu.Enabled = False
			End If
		End If
	End Sub

	''' <summary>
	''' Three states: Opt_bunkatu with Opt_keikaku gives division on, TPB and TPH off and HWritu on;
	''' otherwise Opt_Houdo1 checked gives TPH on with TPB and both ratios off; otherwise TPB is on,
	''' TPH off and HWritu on. BWritu is off in all three.
	''' </summary>
	Private Sub Opt_habakotei_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Opt_habakotei.CheckedChanged
		If eventSender.Checked Then
			If Opt_bunkatu.Checked = True And Opt_keikaku.Checked = True Then
				
				Cbo_bunkatu.Enabled = True
				
				Cbo_TPB.Enabled = False
				Cmd_TPB.Enabled = False
				Lbl_TPB.Enabled = False
				
				Cbo_TPH.Enabled = False
				Cmd_TPH.Enabled = False
				Lbl_TPH.Enabled = False
				
				Cbo_HWritu.Enabled = True
				Lbl_HWritu.Enabled = True
						
				Cbo_BWritu.Enabled = False
				Lbl_BWritu.Enabled = False
				
			Else
				If Opt_Houdo1.Checked = True Then
					Cbo_TPB.Enabled = False
					Cmd_TPB.Enabled = False
					Lbl_TPB.Enabled = False
					
					
					Cbo_TPH.Enabled = True
					Cmd_TPH.Enabled = True
					Lbl_TPH.Enabled = True
					
					Cbo_HWritu.Enabled = False
					Lbl_HWritu.Enabled = False
					Cbo_BWritu.Enabled = False
					Lbl_BWritu.Enabled = False
					
				Else
					Cbo_TPB.Enabled = True
					Cmd_TPB.Enabled = True
					Lbl_TPB.Enabled = True
					
					Cbo_TPH.Enabled = False
					Cmd_TPH.Enabled = False
					Lbl_TPH.Enabled = False
					
					Cbo_HWritu.Enabled = True
					Lbl_HWritu.Enabled = True
							
					Cbo_BWritu.Enabled = False
					Lbl_BWritu.Enabled = False
				End If
			End If
		End If
		
	End Sub

	''' <summary>
	''' TPB is switched off first, and Opt_Houdo1 chooses between TPH and the ratios: TPH alone when
	''' it is checked, both ratio combos instead of TPH when not.
	''' </summary>
	Private Sub Opt_hiritu_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Opt_hiritu.CheckedChanged
		If eventSender.Checked Then
			
			Cbo_TPB.Enabled = False
			Cmd_TPB.Enabled = False
			Lbl_TPB.Enabled = False
			
			If Opt_Houdo1.Checked = True Then
				Cbo_TPH.Enabled = True
				Cmd_TPH.Enabled = True
				Lbl_TPH.Enabled = True
				
				Cbo_HWritu.Enabled = False
				Lbl_HWritu.Enabled = False
				
				Cbo_BWritu.Enabled = False
				Lbl_BWritu.Enabled = False
			Else
				Cbo_TPH.Enabled = False
				Cmd_TPH.Enabled = False
				Lbl_TPH.Enabled = False
				
				Cbo_HWritu.Enabled = True
				Lbl_HWritu.Enabled = True
				
				Cbo_BWritu.Enabled = True
				Lbl_BWritu.Enabled = True
				
			End If
			
			' This block runs after the earlier TPB disable, so with Opt_keikaku checked TPB ends
			' up enabled and the division combo off, whatever the Opt_Houdo1 branch set.
			If Opt_keikaku.Checked = True Then
				Cbo_TPB.Enabled = True
				Cmd_TPB.Enabled = True
				Lbl_TPB.Enabled = True
				
				Cbo_bunkatu.Enabled = False
				
			End If
			
		End If
		
	End Sub

	''' <summary>
	''' Same Get_DIST pattern, writing into Cbo_TPB; the button is reachable only while the
	''' width-mode handlers leave it enabled.
	''' </summary>
	Private Sub Cmd_TPB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_TPB.Click
		Me.TopMost = False
		Call Get_DIST()
		If cancel1 = "1" Then
			Me.TopMost = True
			Exit Sub
		End If
		Cbo_TPB.Text = P2_DIST
		Me.TopMost = True
	End Sub

	''' <summary>
	''' Same Get_DIST pattern, writing into Cbo_TPH.
	''' </summary>
	Private Sub Cmd_TPH_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_TPH.Click
		Me.TopMost = False
		Call Get_DIST()
		If cancel1 = "1" Then
			Me.TopMost = True
			Exit Sub
		End If
		Cbo_TPH.Text = P2_DIST
		Me.TopMost = True
	End Sub

	''' <summary>
	''' Warns only when the text parses as a number outside 0 to 1; AndAlso keeps CDbl from running
	''' on non-numeric text, which is not reported. The text is neither cleared nor blocked. Because
	''' this runs on every key release, typing "1.5" warns only at the last key ("1" and "1." are
	''' within range), and each further release warns again while the value stays out of range.
	''' </summary>
	Private Sub Cbo_HWritu_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Cbo_HWritu.KeyUp
		If IsNumeric(Cbo_HWritu.Text) AndAlso (CDbl(Cbo_HWritu.Text) > 1 Or CDbl(Cbo_HWritu.Text) < 0) Then
			Beep()
			MsgBox("「0.01～1.0」の適切な値を入力してください",  vbQuestion, "Auto_法面")
		End If
	End Sub

	''' <summary>
	''' Repeats the range check when focus leaves, catching a value left out of range; focus still
	''' moves on.
	''' </summary>
	Private Sub Cbo_HWritu_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cbo_HWritu.Leave
		If IsNumeric(Cbo_HWritu.Text) AndAlso (CDbl(Cbo_HWritu.Text) > 1 Or CDbl(Cbo_HWritu.Text) < 0) Then
			Beep()
			MsgBox("「0.01～1.0」の適切な値を入力してください",  vbQuestion, "Auto_法面")
		End If
	End Sub

	''' <summary>
	''' Same checks as the HWritu pair but with an upper bound of 2, so 2.5 warns and 2 does not.
	''' </summary>
	Private Sub Cbo_BWritu_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Cbo_BWritu.KeyUp
		If IsNumeric(Cbo_BWritu.Text) AndAlso (CDbl(Cbo_BWritu.Text) > 2 Or CDbl(Cbo_BWritu.Text) < 0) Then
			Beep()
			MsgBox("「0.01～2.0」の適切な値を入力してください",  vbQuestion, "Auto_法面")
		End If
	End Sub

	Private Sub Cbo_BWritu_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cbo_BWritu.Leave
		If IsNumeric(Cbo_BWritu.Text) AndAlso (CDbl(Cbo_BWritu.Text) > 2 Or CDbl(Cbo_BWritu.Text) < 0) Then
			Beep()
			MsgBox("「0.01～2.0」の適切な値を入力してください",  vbQuestion, "Auto_法面")
		End If
	End Sub

	''' <summary>
	''' Same digit-and-period filter, applied to each of these numeric combos.
	''' </summary>
	Private Sub Cbo_TPB_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Cbo_TPB.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii < 48 Then
			If KeyAscii = 46 Then 'ドットは「.」
			Else
				KeyAscii = 0
			End If
		End If
		If KeyAscii > 57 Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub Cbo_TPH_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Cbo_TPH.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii < 48 Then
			If KeyAscii = 46 Then 'ドットは「.」
			Else
				KeyAscii = 0
			End If
		End If
		If KeyAscii > 57 Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub Cbo_HWritu_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Cbo_HWritu.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii < 48 Then
			If KeyAscii = 46 Then 'ドットは「.」
			Else
				KeyAscii = 0
			End If
		End If
		If KeyAscii > 57 Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub Cbo_BWritu_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Cbo_BWritu.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii < 48 Then
			If KeyAscii = 46 Then 'ドットは「.」
			Else
				KeyAscii = 0
			End If
		End If
		If KeyAscii > 57 Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	''' <summary>
	''' While the TPB combo has focus, PB_Kigo shows Kigo_B; the Leave handler restores the common
	''' Kigo image, and Cbo_TPH does the same with Kigo_H.
	''' </summary>
	Private Sub Cbo_TPB_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cbo_TPB.Enter
		PB_Kigo.Image = My.Resources.Kigo_B
		
	End Sub

	Private Sub Cbo_TPB_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cbo_TPB.Leave
		PB_Kigo.Image = My.Resources.Kigo
	End Sub

	Private Sub Cbo_TPH_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cbo_TPH.Enter
		PB_Kigo.Image = My.Resources.Kigo_H
	End Sub

	Private Sub Cbo_TPH_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cbo_TPH.Leave
		PB_Kigo.Image = My.Resources.Kigo
	End Sub

	''' <summary>
	''' Only the Checked state enables the combo and its button; Unchecked and Indeterminate both
	''' disable them.
	''' </summary>
	Private Sub Chk_kataW_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chk_kataW.CheckStateChanged
		If Chk_kataW.CheckState = CheckState.Checked Then
			Cbo_kataW.Enabled = True
			Cmd_kataW.Enabled = True

		Else
			Cbo_kataW.Enabled = False
			Cmd_kataW.Enabled = False
		End If
	End Sub

	Private Sub Chk_siriW_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chk_siriW.CheckStateChanged
		If Chk_siriW.CheckState = CheckState.Checked Then
			Cbo_siriW.Enabled = True
			Cmd_siriW.Enabled = True
		Else
			Cbo_siriW.Enabled = False
			Cmd_siriW.Enabled = False
		End If
	End Sub

	''' <summary>
	''' Same Get_DIST pattern, filling Cbo_kataW; a disabled button raises no Click, so this runs
	''' only while Chk_kataW is checked.
	''' </summary>
	Private Sub Cmd_kataW_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_kataW.Click

		Me.TopMost = False
		Call Get_DIST()
		If cancel1 = "1" Then
			Me.TopMost = True
			Exit Sub
		End If
		Cbo_kataW.Text = P2_DIST
		Me.TopMost = True
	End Sub

	''' <summary>
	''' Same pattern for Cbo_siriW, reachable only while Chk_siriW is checked.
	''' </summary>
	Private Sub Cmd_siriW_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_siriW.Click
		Me.TopMost = False
		Call Get_DIST()
		If cancel1 = "1" Then
			Me.TopMost = True
			Exit Sub
		End If
		Cbo_siriW.Text = P2_DIST
		Me.TopMost = True
	End Sub

	Private Sub Cbo_kataW_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Cbo_kataW.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii < 48 Then
			If KeyAscii = 46 Then 'ドットは「.」
			Else
				KeyAscii = 0
			End If
		End If
		If KeyAscii > 57 Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub Cbo_siriW_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Cbo_siriW.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii < 48 Then
			If KeyAscii = 46 Then 'ドットは「.」
			Else
				KeyAscii = 0
			End If
		End If
		If KeyAscii > 57 Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	''' <summary>
	''' com_Acad runs first, then Acad.procName and Acad.dwgName are read; an empty procName stops
	''' with an error box before the drawing name is checked, and an empty dwgName stops before any
	''' drawing. At most one drawing routine then runs: Opt_ObjDraw is tested before Opt_Draw4P, and
	''' if neither is checked nothing happens.
	''' </summary>
	Private Sub Cmd_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_OK.Click
		Call com_Acad()
		If Acad.procName = "" Then
			System.Windows.Forms.MessageBox.Show("AutoCADが起動していません", "警告", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return
		End If
        
		If Acad.dwgName = "" Then
			System.Windows.Forms.MessageBox.Show("図面が開かれていません。", "警告", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return
        End If

        If Opt_ObjDraw.Checked = True Then
            Call Obj_Draw()
            Return
        End If

        If Opt_Draw4P.Checked = True Then
            Call Point4_Draw()
            Return
        End If

	End Sub

	''' <summary>
	''' Choosing Cancel in the dialog leaves the form open and writes nothing.
	''' </summary>
	Private Sub Cmd_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Cancel.Click
		Beep()
		' The settings are written before exiting because
		' Application.Exit closes the form with CloseReason.ApplicationExitCall. That close skips
		' the "not saved" prompt in FormClosing.
		If MsgBox("「Auto_法面」を終了します、よろしいですか？", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "Auto_法面") = MsgBoxResult.Ok Then
			Call out_ini()
			System.Windows.Forms.Application.Exit()
		End If
		
	End Sub

	Private Sub Cmd_syoki_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_syoki.Click
		Beep()
		' set_kihon runs only after that confirmation.
		If MsgBox("初期設定に戻します、よろしいですか？", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "Auto_法面") = MsgBoxResult.Ok Then
			Call set_kihon()
		End If
		
	End Sub

	''' <summary>
	''' Only closes started by the user, such as the title-bar close, are questioned; any other
	''' reason, including the Application.Exit call in Cmd_Cancel_Click, closes without a prompt.
	''' Cancel starts from eventArgs.Cancel, so an earlier cancellation is kept. Choosing OK leaves
	''' it unchanged and the form closes without writing settings; choosing Cancel sets it True and
	''' keeps the form open.
	''' </summary>
	Private Sub Form_main_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel

		If eventArgs.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
			Beep()
			If MsgBox("「Auto_法面」を終了します現在の設定は保存されません、よろしいですか？", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "Auto_法面") = MsgBoxResult.Ok Then
				
			Else
				Cancel = True
			End If
			eventArgs.Cancel = Cancel
		End If
	End Sub

	''' <summary>
	''' Saving and loading are left entirely to Data_Save and Data_Load; these handlers add no
	''' checks of their own.
	''' </summary>
	Private Sub Cmd_Save_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Save.Click
		Call Data_Save()

	End Sub
	
	Private Sub Cmd_Load_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Load.Click
		Call Data_Load()

	End Sub
	
End Class
