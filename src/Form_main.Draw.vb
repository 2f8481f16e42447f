' Runs the form's drawing jobs and fills its option controls with defaults. Obj_Draw and
' Point4_Draw drive the CAD through text commands passed to acad_Tool.send_Com, opening an undo
' group with "undo" then "be" and closing it with "undo" then "e". Between those two commands they
' call main_Drw and Acad_ctl steps in a fixed order: two outline reads, coordinate tables,
' settings, lengths, point and line-number calculation, handles, entities, dimensions, a
' block-name check and the DXF import. After each step they read the shared flags that step leaves
' behind (cancel1, Err1 to Err10, LINETYPE, tempname) and stop at the first one raised. set_kihon
' seeds the combo boxes, check boxes and option buttons with preset lists and starting values.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class Form_main
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Opens the site through the shell's default handler and recolors the label so it reads as
	''' visited.
	''' </summary>
	Private Sub Lbl_URL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Lbl_URL.Click
		System.Diagnostics.Process.Start("http://www.slope-tools.example/")
		Lbl_URL.ForeColor = System.Drawing.Color.Magenta
	End Sub


#Region "作図ボタンクリック"

	Private Sub Cmd_help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_help.Click
		' The help file is looked up next to the executable, so it must sit in the startup folder;
		' the shell opens it with the program associated with .chm files.
		System.Diagnostics.Process.Start(System.Windows.Forms.Application.StartupPath & "\Auto_法面のヘルプ.chm")
	End Sub

	''' <summary>
	''' Draws from two polylines picked in the CAD. Any step that raises its flag ends the undo
	''' group and returns, so a half-finished drawing is left inside one undo unit, and every exit
	''' path sets TopMost back to True.
	''' </summary>
	Private Sub Obj_Draw()
		' Drops the form from topmost so the CAD window can take the picks that follow.
		TopMost = False
		' Begins the undo group; each early return below ends it with "undo" plus "e".
		GetAuto.SendText = "undo" & vbCr & "be"
		acad_Tool.send_Com(GetAuto.SendText)

		'座標読み込み
		Call main_Drw.Pline_DXFout()
		' cancel1 is compared as the string "1" while Err1 is numeric; either one stops the run.
		If cancel1 = "1" Or Err1 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If
		' Chk_jiri decides where the first outline goes: unchecked sends it to the top list,
		' checked to the low list. The second read below fills the other list, so each list is
		' filled exactly once.
		If Chk_jiri.CheckState = CheckState.Unchecked Then
			Call main_Drw.top_Listup()
		Else
			Call main_Drw.low_Listup()
		End If
		' LINETYPE is left by the list step; anything other than a lightweight polyline aborts
		' with a request to pick again.
		If LINETYPE <> "LWPOLYLINE" Then
			TopMost = True
			Call VB.Beep()
			Call MsgBox("選択したオブジェクトは「ポリライン」ではありません。" & vbCr & vbCr & "再度ポリラインを選択してください", MsgBoxStyle.Question, "Auto_法面")
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			Exit Sub
		End If
		If Err2 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If
		If Chk_ObjDEL.CheckState = System.Windows.Forms.CheckState.Checked Then
			' Answers the erase prompt with P, the previous selection set, then Enter, so the
			' outline just read is deleted when Chk_ObjDEL is checked.
			GetAuto.SendText = "_erase" & vbCr & "P" & vbCr
			acad_Tool.send_Com(GetAuto.SendText)
		End If

		' Second pick, with the same checks as the first and the list roles swapped.
		Call main_Drw.Pline_DXFout()
		If cancel1 = "1" Or Err1 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If

		If Chk_jiri.CheckState = CheckState.Unchecked Then
			Call main_Drw.low_Listup()

		Else
			Call main_Drw.top_Listup()

		End If
		If LINETYPE <> "LWPOLYLINE" Then
			TopMost = True
			Call VB.Beep()
			Call MsgBox("選択したオブジェクトは「ポリライン」ではありません。" & vbCr & vbCr & "再度ポリラインを選択してください", MsgBoxStyle.Question, "Auto_法面")
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			Exit Sub
		End If
		If Err2 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If
		If Chk_ObjDEL.CheckState = System.Windows.Forms.CheckState.Checked Then
			GetAuto.SendText = "_erase" & vbCr & "P" & vbCr
			acad_Tool.send_Com(GetAuto.SendText)
		End If

		'座標表読み込み
		Call main_Drw.top_datalist()
		' top_datalist and low_datalist both report through Err3, so the flag is checked straight
		' after each call, before the next one runs.
		If Err3 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If

		Call main_Drw.low_datalist()
		If Err3 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If

		'設定読み込み
		Call main_Drw.CAD_setei()
		' Err4 reports CAD_setei; the length and point calculations run only after it passes.
		If Err4 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If

		'座標,延長読み込み
		Call main_Drw.top_length()
		' top_length and low_length share Err5, which is checked after each of them.
		If Err5 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If
		Call main_Drw.low_length()
		If Err5 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If


		'点及び緯度経度計算
		If Opt_keikaku.Checked = True And Opt_hiritu.Checked = True Then
			' Plan_TPcal2 is used only when Opt_keikaku and Opt_hiritu are both checked; every
			' other combination goes through Plan_TPcal.
			Call main_Drw.Plan_TPcal2()
		Else
			Call main_Drw.Plan_TPcal()
		End If
		If Err6 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If

		'線番号計算
		Call main_Drw.Plan_LWcal()
		If Err7 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If

		' An empty Lst_TPXxi after the calculations means there is nothing to draw, so the user is
		' asked to try another drawing method.
		If Lst_TPXxi.Count = 0 Then
			Call VB.Beep()
			Call MsgBox("図形の作成に失敗しました、作図方法を変えて再度行ってみてください。", MsgBoxStyle.Question, "Auto_法面")
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If

		'ハンドル取得
		Call main_Drw.get_HANDEL()
		If Err8 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If

		'図形,寸法文字 作図
		Call main_Drw.ENTITIES_kigou()
		If Err9 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If

		'寸法 作図
		Call main_Drw.DXF_Mkei()
		If Err10 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If

		'ブロック名確認
		Call Acad_ctl.chk_BLOCK()
		' tempname is compared with the text "True", not a Boolean. An existing block named temp
		' stops the run before DXF_in.
		If tempname = "True" Then
			TopMost = True
			Call VB.Beep()
			Call MsgBox("図面内に""temp""と言う名前のブロックが存在します。" & vbCr & vbCr & "ブロックを分解し名前を削除してから再度行ってください。", MsgBoxStyle.Critical, "ブロック同一名確認")
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			Exit Sub
		End If

		'DXF作成,取込
		Call Acad_ctl.DXF_in()
		' DXF_in reports only through cancel1; no Err flag is read here.
		If cancel1 = "1" Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If

		'Undo有効ok確認
		GetAuto.SendText = "undo"
		' Sends a bare undo and reads the command line back. If the prompt has already returned to
		' the plain command prompt (full-width or half-width kana form), the undo command asked
		' for no option, and the user is warned that undo may be off. Otherwise the waiting undo
		' command gets "e", which ends the group.
		acad_Tool.send_Com(GetAuto.SendText)
		Call GetAuto.GetCommand()
		If GetAuto.CommandText = "コマンド: " Or GetAuto.CommandText = "ｺﾏﾝﾄﾞ: " Then
			TopMost = True
			Call VB.Beep()
			Call MsgBox("Undoが無効の可能性があります。" & vbCr & vbCr & "作図は完了しましたが、｢元に戻す｣ができない可能性があります。", MsgBoxStyle.Critical, "Undo無効確認")
		Else
			acad_Tool.send_Com("e")
		End If

		' Reached on success, with or without the undo warning; the form returns to topmost in
		' both cases.
		TopMost = True
	End Sub
	''' <summary>
	''' Same pipeline as Obj_Draw, but each outline is read with Make_polyDXFout instead of
	''' Pline_DXFout, and the point step always uses Plan_TPcal whatever the option buttons say.
	''' </summary>
	Private Sub Point4_Draw()
		TopMost = False
		GetAuto.SendText = "undo" & vbCr & "be"
		acad_Tool.send_Com(GetAuto.SendText)

		'座標読み込み
		Call main_Drw.Make_polyDXFout()
		If cancel1 = "1" Or Err1 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If
		If Chk_jiri.CheckState = CheckState.Unchecked Then
			Call main_Drw.top_Listup()
		Else
			Call main_Drw.low_Listup()
		End If
		If LINETYPE <> "LWPOLYLINE" Then
			TopMost = True
			Call VB.Beep()
			Call MsgBox("選択したオブジェクトは「ポリライン」ではありません。" & vbCr & vbCr & "再度ポリラインを選択してください", MsgBoxStyle.Question, "Auto_法面")
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			Exit Sub
		End If
		If Err2 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If
		If Chk_ObjDEL.CheckState = System.Windows.Forms.CheckState.Checked Then
			GetAuto.SendText = "_erase" & vbCr & "P" & vbCr
			acad_Tool.send_Com(GetAuto.SendText)
		End If

		' The second read repeats the first, and Chk_jiri swaps which list it fills.
		Call main_Drw.Make_polyDXFout()
		If cancel1 = "1" Or Err1 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If

		If Chk_jiri.CheckState = CheckState.Unchecked Then
			Call main_Drw.low_Listup()

		Else
			Call main_Drw.top_Listup()

		End If
		If LINETYPE <> "LWPOLYLINE" Then
			TopMost = True
			Call VB.Beep()
			Call MsgBox("選択したオブジェクトは「ポリライン」ではありません。" & vbCr & vbCr & "再度ポリラインを選択してください", MsgBoxStyle.Question, "Auto_法面")
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			Exit Sub
		End If
		If Err2 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If
		If Chk_ObjDEL.CheckState = System.Windows.Forms.CheckState.Checked Then
			GetAuto.SendText = "_erase" & vbCr & "P" & vbCr
			acad_Tool.send_Com(GetAuto.SendText)
		End If

		'座標表読み込み
		Call main_Drw.top_datalist()
		If Err3 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If

		Call main_Drw.low_datalist()
		If Err3 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If

		'設定読み込み
		Call main_Drw.CAD_setei()
		If Err4 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If

		'座標,延長読み込み
		Call main_Drw.top_length()
		If Err5 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If
		Call main_Drw.low_length()
		If Err5 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If

		'点及び緯度経度計算
		Call main_Drw.Plan_TPcal()
		If Err6 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If
		'線番号計算
		Call main_Drw.Plan_LWcal()
		If Err7 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If
		If Lst_TPXxi.Count = 0 Then
			Call VB.Beep()
			Call MsgBox("図形の作成に失敗しました、作図方法を変えて再度行ってみてください。", MsgBoxStyle.Question, "Auto_法面")
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If
		'ハンドル取得
		Call main_Drw.get_HANDEL()
		If Err8 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If
		'図形,寸法文字 作図
		Call main_Drw.ENTITIES_kigou()
		If Err9 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If
		'寸法 作図
		Call main_Drw.DXF_Mkei()
		If Err10 = 1 Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If
		'ブロック名確認
		Call Acad_ctl.chk_BLOCK()
		If tempname = "True" Then
			TopMost = True
			Call VB.Beep()
			Call MsgBox("図面内に""temp""と言う名前のブロックが存在します。" & vbCr & vbCr & "ブロックを分解し名前を削除してから再度行ってください。", MsgBoxStyle.Critical, "ブロック同一名確認")
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			Exit Sub
		End If
		'DXF作成,取込
		Call Acad_ctl.DXF_in()
		If cancel1 = "1" Then
			GetAuto.SendText = "undo" & vbCr & "e"
			acad_Tool.send_Com(GetAuto.SendText)
			TopMost = True
			Exit Sub
		End If
		'Undo有効ok確認
		GetAuto.SendText = "undo"
		acad_Tool.send_Com(GetAuto.SendText)
		Call GetAuto.GetCommand()
		If GetAuto.CommandText = "コマンド: " Or GetAuto.CommandText = "ｺﾏﾝﾄﾞ: " Then
			TopMost = True
			Call VB.Beep()
			Call MsgBox("Undoが無効の可能性があります。" & vbCr & vbCr & "作図は完了しましたが、｢元に戻す｣ができない可能性があります。", MsgBoxStyle.Critical, "Undo無効確認")
		Else
			acad_Tool.send_Com("e")
		End If

		TopMost = True
	End Sub
#End Region

#Region "初期設定"
	''' <summary>
	''' Resets the form to its default options. Each combo box is cleared before it is filled, so
	''' calling this again does not duplicate items. Lists come from loops whose step grows with the
	''' value, and .Text then sets the starting value.
	''' </summary>
	Private Sub set_kihon()
		Opt_gen1.Checked = True
		Opt_ObjDraw.Checked = True
		Chk_tanbu.CheckState = System.Windows.Forms.CheckState.Unchecked
		Opt_pit.Checked = True
		With Cbo_pit
			.Items.Clear()
			Dim i As Integer
			' Cbo_pit gets 1–10, 20–100, 200–3000, then 3500–10000 in steps of 500. Each loop
			' starts one step past the previous top, so 100 and 3000 appear only once. Default
			' 2000.
			For i = 1 To 10
				.Items.Add(CStr(1 * i))
			Next
			For i = 2 To 10
				.Items.Add(CStr(10 * i))
			Next
			For i = 2 To 30
				.Items.Add(CStr(100 * i))
			Next
			For i = 7 To 20
				.Items.Add(CStr(500 * i))
			Next
			.Text = "2000"

		End With

		With Cbo_bunkatu
			.Items.Clear()
			Dim i As Integer
			' Starts at 2 rather than 1: 2–10, 20–100, 200–1000, with a default of 50.
			For i = 2 To 10
				.Items.Add(CStr(1 * i))
			Next
			For i = 2 To 10
				.Items.Add(CStr(10 * i))
			Next
			For i = 2 To 10
				.Items.Add(CStr(100 * i))
			Next
			.Text = "50"

		End With

		Dim i2 As Integer
		With Cbo_henka
			.Items.Clear()
			' 1–10, 20–100, 200–1000, then 2000–20000 in steps of 1000; default 8000.
			For i2 = 1 To 10
				.Items.Add(CStr(1 * i2))
			Next
			For i2 = 2 To 10
				.Items.Add(CStr(10 * i2))
			Next
			For i2 = 2 To 10
				.Items.Add(CStr(100 * i2))
			Next
			For i2 = 2 To 20
				.Items.Add(CStr(1000 * i2))
			Next
			.Text = "8000"

		End With

		Chk_henka.CheckState = System.Windows.Forms.CheckState.Checked

		With Cbo_henka2
			.Items.Clear()
			Dim i As Integer
			' 1–10, 20–100, 200–2000; default 300.
			For i = 1 To 10
				.Items.Add(CStr(1 * i))
			Next
			For i = 2 To 10
				.Items.Add(CStr(10 * i))
			Next
			For i = 2 To 20
				.Items.Add(CStr(100 * i))
			Next
			.Text = "300"

		End With
		Chk_henka2.CheckState = System.Windows.Forms.CheckState.Checked

		Opt_haba.Checked = True


		With Cbo_TPB
			.Items.Clear()
			Dim i As Integer
			' Same list as Cbo_pit, up to 10000, but the default is 1000.
			For i = 1 To 10
				.Items.Add(CStr(1 * i))
			Next

			For i = 2 To 10
				.Items.Add(CStr(10 * i))
			Next
			For i = 2 To 30
				.Items.Add(CStr(100 * i))
			Next
			For i = 7 To 20
				.Items.Add(CStr(500 * i))
			Next
			.Text = "1000"

		End With

		With Cbo_TPH
			.Items.Clear()
			Dim i As Integer
			For i = 1 To 10
				.Items.Add(CStr(1 * i))
			Next

			For i = 2 To 10
				.Items.Add(CStr(10 * i))
			Next
			' The middle range steps by 50 from 150 to 1000, then by 500 from 1500 to 10000;
			' default 500.
			For i = 3 To 20
				.Items.Add(CStr(50 * i))
			Next
			For i = 3 To 20
				.Items.Add(CStr(500 * i))
			Next
			.Text = "500"

		End With

		With Cbo_BWritu
			.Items.Clear()
			Dim i As Integer
			For i = 1 To 40
				' Ratios from 0.05 to 2.00 in steps of 0.05, shown with two decimals. The default
				' is formatted the same way so its text matches an item exactly, e.g. 0.6 becomes
				' "0.60".
				.Items.Add(VB.Format(0.05 * i, "0.00"))
			Next
			.Text = VB.Format(0.6, "0.00")

		End With

		With Cbo_HWritu
			.Items.Clear()
			Dim i As Integer
			' Same format over 0.05 to 1.00; default "0.40".
			For i = 1 To 20
				.Items.Add(VB.Format(0.05 * i, "0.00"))
			Next
			.Text = VB.Format(0.4, "0.00")

		End With
		Chk_tateline.CheckState = System.Windows.Forms.CheckState.Unchecked

		Chk_kataW.CheckState = System.Windows.Forms.CheckState.Unchecked

		Chk_siriW.CheckState = System.Windows.Forms.CheckState.Unchecked

		With Cbo_kataW

			.Items.Clear()
			Dim i As Integer
			' Cbo_kataW and Cbo_siriW share the list 1–10, 20–100, 150–1000, and both default to
			' 100.
			For i = 1 To 10
				.Items.Add(CStr(1 * i))
			Next
			For i = 2 To 10
				.Items.Add(CStr(10 * i))
			Next
			For i = 3 To 20
				.Items.Add(CStr(50 * i))
			Next
			.Text = "100"
		End With
		With Cbo_siriW

			.Items.Clear()
			Dim i As Integer
			For i = 1 To 10
				.Items.Add(CStr(1 * i))
			Next
			For i = 2 To 10
				.Items.Add(CStr(10 * i))
			Next
			For i = 3 To 20
				.Items.Add(CStr(50 * i))
			Next
			.Text = "100"
		End With

	End Sub
#End Region

End Class
