' Saves and restores this form's drawing settings as a text file of "key;value" lines. Data_Save
' walks the option buttons, check boxes and combo boxes in a fixed order and writes one line per
' setting through VB file number 1. Data_Load reads the file line by line through a late-bound
' Scripting.FileSystemObject, and Option Strict Off is what allows those late-bound calls. Lines
' are matched by their four-character key prefix, so their order in the file does not matter, and
' when a key is repeated the last line wins. Both routines report failures through setErr1 or
' setErr2 and a message box. Cmd_Part_Click opens a second form.
Option Strict Off
Option Explicit On

Partial Friend Class Form_main
	Inherits System.Windows.Forms.Form

	'-----------------------------------------------------------------
	''' <summary>
	''' Writes one "key;value" line per option. Data_Load reads these same keys back, so a key added
	''' or renamed here must be changed there too.
	''' </summary>
	Private Sub Data_Save()
		' This first handler covers the dialog setup, before any file is open, so an error here
		' goes straight to the message without calling FileClose.
		On Error GoTo PROC_ERR
		' Cleared on entry; after a failure it holds the MsgBox result.
		setErr1 = 0
		'-------------------------------
		'ファイル保存ダイヤログ
		'-------------------------------
		With CommonDialog1Save
			.OverwritePrompt = True
			.Title = "作図設定データ保存"
			.Filter = "設定データ(*.velnenix)|*.velnenix"
			.FileName = "新しいファイル.velnenix" 'ファイル名初期設定
			.DefaultExt = ".velnenix"
			' Cancelling or closing the dialog returns without creating or changing any file.
			If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
				Exit Sub
			End If
		End With
		
		Dim newFname As String
		newFname = CommonDialog1Save.FileName
		If newFname = "False" Then 'キャンセル検査
			Exit Sub
		End If
		' From here on, any write error jumps to PROC_ERR0, which closes the file and then shows the
		' error message. A half-written file can be left behind.
		On Error GoTo PROC_ERR0
		' OpenMode.Output creates the file or truncates an existing one, and the dialog has
		' already asked before an overwrite. If file number 1 is already open elsewhere, FileOpen
		' fails and control goes to PROC_ERR0.
		FileOpen(1, newFname, OpenMode.Output)
		' Only the first checked button in this chain is written. If none is checked, no A01 line
		' is written, and Data_Load then leaves these buttons as they are.
		If Opt_gen1.Checked = True Then
			PrintLine(1, "A01;gen1")
		ElseIf Opt_gen2.Checked = True Then 
			PrintLine(1, "A01;gen2")
		ElseIf Opt_gen3.Checked = True Then 
			PrintLine(1, "A01;gen3")
		ElseIf Opt_keba1.Checked = True Then 
			PrintLine(1, "A01;keba1")
		ElseIf Opt_keba2.Checked = True Then 
			PrintLine(1, "A01;keba2")
		ElseIf Opt_keikaku.Checked = True Then 
			PrintLine(1, "A01;keikaku")
		ElseIf Opt_Houdo1.Checked = True Then 
			PrintLine(1, "A01;Houdo")
		End If
		
		' The A10 pair works the same way: no line is written when neither button is checked.
		If Opt_Draw4P.Checked = True Then
			PrintLine(1, "A10;Draw4P")
		ElseIf Opt_ObjDraw.Checked = True Then 
			PrintLine(1, "A10;ObjDraw")
		End If
		
		' An Indeterminate box is saved as 0.
		If Chk_ObjDEL.CheckState = CheckState.Checked Then
			PrintLine(1, "A11;1")
		Else
			PrintLine(1, "A11;0")
		End If
		
		If Chk_tanbu.CheckState = CheckState.Checked Then
			PrintLine(1, "A12;1")
		Else
			PrintLine(1, "A12;0")
		End If
		
		If Chk_jiri.CheckState = CheckState.Checked Then
			PrintLine(1, "A13;1")
		Else
			PrintLine(1, "A13;0")
		End If
		
		If Opt_pit.Checked = True Then
			PrintLine(1, "A20;pit")
		ElseIf Opt_bunkatu.Checked = True Then 
			PrintLine(1, "A20;bunkatu")
		End If
		
		If Chk_henka.CheckState = CheckState.Checked Then
			PrintLine(1, "A21;1")
		Else
			PrintLine(1, "A21;0")
		End If
		' Combo text is written exactly as it stands. Data_Load keeps only the part between the
		' first and second ";", so a text of "3;5" is saved as "A22;3;5" and loads back as "3".
		PrintLine(1, "A22;" & Cbo_pit.Text)
		PrintLine(1, "A23;" & Cbo_bunkatu.Text)
		PrintLine(1, "A24;" & Cbo_henka.Text)

		If Chk_henka2.CheckState = CheckState.Checked Then
			PrintLine(1, "A25;1")
		Else
			PrintLine(1, "A25;0")
		End If
		PrintLine(1, "A26;" & Cbo_henka2.Text)
		
		' This is a three-way choice. When none of the three buttons is checked, the A30 line is
		' left out.
		If Opt_haba.Checked = True Then
			PrintLine(1, "A30;haba")
		ElseIf Opt_habakotei.Checked = True Then 
			PrintLine(1, "A30;habakotei")
		ElseIf Opt_hiritu.Checked = True Then 
			PrintLine(1, "A30;hiritu")
		End If
		' These four combo values are written with no checks, so an empty box gives a line such as
		' "A31;", which loads back as empty text.
		PrintLine(1, "A31;" & Cbo_TPB.Text)
		PrintLine(1, "A32;" & Cbo_TPH.Text)
		PrintLine(1, "A33;" & Cbo_BWritu.Text)
		PrintLine(1, "A34;" & Cbo_HWritu.Text)
		
		If Chk_tateline.CheckState = CheckState.Checked Then
			PrintLine(1, "A35;1")
		Else
			PrintLine(1, "A35;0")
		End If
		
		If Chk_kataW.CheckState = CheckState.Checked Then
			PrintLine(1, "A40;1")
		Else
			PrintLine(1, "A40;0")
		End If
		If Chk_siriW.CheckState = CheckState.Checked Then
			PrintLine(1, "A41;1")
		Else
			PrintLine(1, "A41;0")
		End If
		PrintLine(1, "A42;" & Cbo_kataW.Text)
		PrintLine(1, "A43;" & Cbo_siriW.Text)
' This label is reached both after the last line is written and after a write error. Either way,
' file number 1 is closed; after an error the message follows.
PROC_ERR0: 
		' Clearing newFname here has no effect on the result, because the variable is local and
		' the routine ends right after.
		FileClose(1)
		newFname = ""
		' A non-zero Err.Number means an error brought control here. In that case it goes on to
		' the message. After a clean run it exits.
		If Err.Number <> 0 Then GoTo PROC_ERR
		Exit Sub
PROC_ERR: 
		Beep()
		' MsgBoxStyle.Question without button flags shows only an OK button, so setErr1 receives
		' the OK result.
		setErr1 = MsgBox("予期せぬエラーが発生しました、データ保存を中断します。" & ControlChars.Cr & "ご迷惑をおかけして申し訳ございません。エラー「setErr1」", MsgBoxStyle.Question, "エラーが発生しました")
		Exit Sub
	End Sub
	'-----------------------------------------------------------------
	''' <summary>
	''' Reads a file written by Data_Save and sets each control whose key line is present. Lines
	''' with unknown keys are ignored.
	''' </summary>
	Public Sub Data_Load()
		' Any error in the dialog, the file access or control assignment jumps to PROC_ERR.
		' Settings applied before the failing line stay applied.
		On Error GoTo PROC_ERR
		' Cleared on entry; after a failure it holds the MsgBox result.
		setErr2 = 0
		' oFile and oText are typed as Object, so each call on them is resolved at run time.
		Dim oFile As Object
		Dim oText As Object
		Dim str As String
		Dim newFname As String
		With CommonDialog1Open
			' With CheckFileExists set, the dialog itself refuses a name that does not exist.
			.CheckFileExists = True
			.CheckPathExists = True
			.CheckPathExists = True
			.ShowReadOnly = False
			.Filter = "設定データ(*.velnenix)|*.velnenix"
			.Title = "作図設定データを開く"
			' Only the extension is preset as the initial name, unlike the save dialog's full
			' default name.
			.FileName = ".velnenix"
			If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
				Exit Sub
			Else
				newFname = CommonDialog1Open.FileName
				If newFname <> "" Then
					oFile = CreateObject("Scripting.FileSystemObject")
					' This check runs again after the dialog. If the file has disappeared in
					' between, the routine returns silently without changing any control.
					If oFile.FileExists(newFname) = False Then
						Exit Sub
					Else
						' openTextFile with only a path opens the file for reading.
						oText = oFile.openTextFile(newFname)
					End If
					' Every line is tested against every key below. A line without a known
					' four-character prefix, including a bare "A01" with no ";", changes nothing.
					Do Until oText.AtEndOfStream
						str = oText.readLine
						If Microsoft.VisualBasic.Left(str, 4) = "A01;" Then
							' The prefix contains ";", so Splitter has at least two elements and
							' Splitter(1) is always present. For example, "A01;gen2" splits into
							' {"A01", "gen2"}.
							Dim Splitter() As String = Split(str, ";", , CompareMethod.Binary)
							Select Case Splitter(1)
								Case "gen1"
									Opt_gen1.Checked = True
								Case "gen2"
									Opt_gen2.Checked = True
								Case "gen3"
									Opt_gen3.Checked = True
								Case "keba1"
									Opt_keba1.Checked = True
								Case "keba2"
									Opt_keba2.Checked = True
								Case "keikaku"
									Opt_keikaku.Checked = True
								Case "Houdo"
									Opt_Houdo1.Checked = True
								' An unknown or empty value, such as the line "A01;", selects gen1
								' and does not leave the group unchanged.
								Case Else
									Opt_gen1.Checked = True
							End Select
						End If
						If Microsoft.VisualBasic.Left(str, 4) = "A10;" Then
							Dim Splitter() As String = Split(str, ";", , CompareMethod.Binary)
							Select Case Splitter(1)
								Case "Draw4P"
									Opt_Draw4P.Checked = True
								Case "ObjDraw"
									Opt_ObjDraw.Checked = True
								' Unrecognised A10 values select ObjDraw.
								Case Else
									Opt_ObjDraw.Checked = True
							End Select
						End If
						If Microsoft.VisualBasic.Left(str, 4) = "A11;" Then
							Dim Splitter() As String = Split(str, ";", , CompareMethod.Binary)
							Select Case Splitter(1)
								Case "1"
									Chk_ObjDEL.CheckState = CheckState.Checked
								Case "0"
									Chk_ObjDEL.CheckState = CheckState.Unchecked
								' For each check box key, any value other than "1" or "0",
								' including empty, checks the box.
								Case Else
									Chk_ObjDEL.CheckState = CheckState.Checked
							End Select
						End If
						If Microsoft.VisualBasic.Left(str, 4) = "A12;" Then
							Dim Splitter() As String = Split(str, ";", , CompareMethod.Binary)
							Select Case Splitter(1)
								Case "1"
									Chk_tanbu.CheckState = CheckState.Checked
								Case "0"
									Chk_tanbu.CheckState = CheckState.Unchecked
								Case Else
									Chk_tanbu.CheckState = CheckState.Checked
							End Select
						End If
						If Microsoft.VisualBasic.Left(str, 4) = "A13;" Then
							Dim Splitter() As String = Split(str, ";", , CompareMethod.Binary)
							Select Case Splitter(1)
								Case "1"
									Chk_jiri.CheckState = CheckState.Checked
								Case "0"
									Chk_jiri.CheckState = CheckState.Unchecked
								Case Else
									Chk_jiri.CheckState = CheckState.Checked
							End Select
						End If
						If Microsoft.VisualBasic.Left(str, 4) = "A20;" Then
							Dim Splitter() As String = Split(str, ";", , CompareMethod.Binary)
							Select Case Splitter(1)
								Case "pit"
									Opt_pit.Checked = True
								Case "bunkatu"
									Opt_bunkatu.Checked = True
								' Unrecognised A20 values select pit.
								Case Else
									Opt_pit.Checked = True
							End Select
						End If
						If Microsoft.VisualBasic.Left(str, 4) = "A21;" Then
							Dim Splitter() As String = Split(str, ";", , CompareMethod.Binary)
							Select Case Splitter(1)
								Case "1"
									Chk_henka.CheckState = CheckState.Checked
								Case "0"
									Chk_henka.CheckState = CheckState.Unchecked
								Case Else
									Chk_henka.CheckState = CheckState.Checked
							End Select
						End If
						If Microsoft.VisualBasic.Left(str, 4) = "A22;" Then
							Dim Splitter() As String = Split(str, ";", , CompareMethod.Binary)
							' The combo's text is set straight from the file with no validation.
							' Only the part before any further ";" is used.
							Cbo_pit.Text = Splitter(1)
						End If
						If Microsoft.VisualBasic.Left(str, 4) = "A23;" Then
							Dim Splitter() As String = Split(str, ";", , CompareMethod.Binary)
							Cbo_bunkatu.Text = Splitter(1)
						End If
						If Microsoft.VisualBasic.Left(str, 4) = "A24;" Then
							Dim Splitter() As String = Split(str, ";", , CompareMethod.Binary)
							Cbo_henka.Text = Splitter(1)
						End If

						If Microsoft.VisualBasic.Left(str, 4) = "A25;" Then
							Dim Splitter() As String = Split(str, ";", , CompareMethod.Binary)
							Select Case Splitter(1)
								Case "1"
									Chk_henka2.CheckState = CheckState.Checked
								Case "0"
									Chk_henka2.CheckState = CheckState.Unchecked
								Case Else
									Chk_henka2.CheckState = CheckState.Checked
							End Select
						End If
						If Microsoft.VisualBasic.Left(str, 4) = "A26;" Then
							Dim Splitter() As String = Split(str, ";", , CompareMethod.Binary)
							Cbo_henka2.Text = Splitter(1)
						End If
						If Microsoft.VisualBasic.Left(str, 4) = "A30;" Then
							Dim Splitter() As String = Split(str, ";", , CompareMethod.Binary)
							Select Case Splitter(1)
								Case "haba"
									Opt_haba.Checked = True
								Case "habakotei"
									Opt_habakotei.Checked = True
								Case "hiritu"
									Opt_hiritu.Checked = True
								' Unrecognised A30 values select haba.
								Case Else
									Opt_haba.Checked = True
							End Select
						End If
						If Microsoft.VisualBasic.Left(str, 4) = "A31;" Then
							Dim Splitter() As String = Split(str, ";", , CompareMethod.Binary)
							Cbo_TPB.Text = Splitter(1)
						End If
						If Microsoft.VisualBasic.Left(str, 4) = "A32;" Then
							Dim Splitter() As String = Split(str, ";", , CompareMethod.Binary)
							Cbo_TPH.Text = Splitter(1)
						End If
						If Microsoft.VisualBasic.Left(str, 4) = "A33;" Then
							Dim Splitter() As String = Split(str, ";", , CompareMethod.Binary)
							Cbo_BWritu.Text = Splitter(1)
						End If
						If Microsoft.VisualBasic.Left(str, 4) = "A34;" Then
							Dim Splitter() As String = Split(str, ";", , CompareMethod.Binary)
							Cbo_HWritu.Text = Splitter(1)
						End If
						If Microsoft.VisualBasic.Left(str, 4) = "A35;" Then
							Dim Splitter() As String = Split(str, ";", , CompareMethod.Binary)
							Select Case Splitter(1)
								Case "1"
									Chk_tateline.CheckState = CheckState.Checked
								Case "0"
									Chk_tateline.CheckState = CheckState.Unchecked
								Case Else
									Chk_tateline.CheckState = CheckState.Checked
							End Select
						End If
						If Microsoft.VisualBasic.Left(str, 4) = "A40;" Then
							Dim Splitter() As String = Split(str, ";", , CompareMethod.Binary)
							Select Case Splitter(1)
								Case "1"
									Chk_kataW.CheckState = CheckState.Checked
								Case "0"
									Chk_kataW.CheckState = CheckState.Unchecked
								Case Else
									Chk_kataW.CheckState = CheckState.Checked
							End Select
						End If
						If Microsoft.VisualBasic.Left(str, 4) = "A41;" Then
							Dim Splitter() As String = Split(str, ";", , CompareMethod.Binary)
							Select Case Splitter(1)
								Case "1"
									Chk_siriW.CheckState = CheckState.Checked
								Case "0"
									Chk_siriW.CheckState = CheckState.Unchecked
								Case Else
									Chk_siriW.CheckState = CheckState.Checked
							End Select
						End If
						If Microsoft.VisualBasic.Left(str, 4) = "A42;" Then
							Dim Splitter() As String = Split(str, ";", , CompareMethod.Binary)
							Cbo_kataW.Text = Splitter(1)
						End If
						If Microsoft.VisualBasic.Left(str, 4) = "A43;" Then
							Dim Splitter() As String = Split(str, ";", , CompareMethod.Binary)
							Cbo_siriW.Text = Splitter(1)
						End If
					Loop
					' The stream is closed only after the whole file has been read. The references
					' are released afterwards.
					oText.Close()
					oFile = Nothing
					oText = Nothing
				End If
			End If
		End With
		newFname = ""
		Exit Sub
PROC_ERR: 
		Beep()
		' The message uses the same style as in Data_Save, so setErr2 receives the OK result.
		setErr2 = MsgBox("予期せぬエラーが発生しました、データ読込みを中断します。" & ControlChars.Cr & "ご迷惑をおかけして申し訳ございません。エラー「setErr2」", MsgBoxStyle.Question, "エラーが発生しました")
		Exit Sub
	End Sub

	Private Sub Cmd_Part_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Part.Click
		' A TopMost form stays above ordinary windows, so TopMost is cleared first to let Dialog1
		' appear in front of this form.
		TopMost = False
		' Show opens Dialog1 modeless, so this handler returns at once and both forms remain
		' usable.
		My.Forms.Dialog1.Show()
	End Sub
End Class
