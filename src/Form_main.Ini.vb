' Saves the form's option settings to a text file named slope.ini beside the executable, and loads
' them back. out_ini writes one line per setting: a key such as A01, a semicolon, then a value
' taken from a radio button group, a check box or a combo box's text. set_ini reads the same file
' line by line and sets the same controls. The two routines share only the path and the key set,
' so a new setting must be added to both with the same key and the same value words. Each routine
' clears its own flag (setErr1 or setErr2) on entry and sets it only in its errSub handler.
Partial Friend Class Form_main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the settings in a fixed key order. Radio groups write a line only when one of their
    ''' listed buttons is checked. Check boxes always write 1 or 0. Combo boxes write their Text
    ''' unchanged.
    ''' </summary>
    Public Sub out_ini()

        '"A01"="データのみ"
        '"A10"="描画処理"
        '"A11"="オブジェクト削除処理"
        '"A12"="単分解処理"
        '"A13"="尻のみ拾い"
        '"A20"="PIT選択"
        '"A21"="PIT断面数変化有"
        '"A22"="PIT数値(変化無)"
        '"A23"="PIT数値(変化有la)"
        '"A24"="PIT数値(変化有tr)or(変化無)"
        '"A25"="PIT線区変化有"
        '"A26"="PIT線区数値(変化有)"
        '"A30"="幅設定"
        '"A31"="断面幅(top)"
        '"A32"="断面幅(bottom)"
        '"A33"="断面高(Write)"
        '"A34"="断面高(Height)"
        '"A35"="縦線描画"
        '"A40"="片勾配考慮"
        '"A41"="尻Wを測る"
        '"A42"="片勾配"
        '"A43"="尻W"

        setErr1 = 0 'Clear
        ' Any runtime error from here on, including one from the late-bound file object or from
        ' FileOpen, jumps to errSub and skips every write that follows.
        On Error GoTo errSub
        Dim objfile As Object, fn As String
        ' This is the same path that set_ini reads, so a saved file is picked up on the next load.
        fn = My.Application.Info.DirectoryPath & "\slope.ini"    'ini作成場所指定
        ' The FileSystemObject is created and called late-bound through Object. Its members are
        ' only resolved at run time, so a misspelt member fails there and lands in errSub.
        objfile = CreateObject("scripting.FileSystemobject")
        ' The old file is deleted first because CreateTextFile is called with overwrite set to
        ' False, which raises an error if the file already exists.
        If objfile.FileExists(fn) = True Then   'ファイルが存在する場合
            objfile.deletefile(fn)              'ファイルを削除
        End If
        ' Leaves an empty file at the path before it is reopened below through the Visual Basic
        ' file functions.
        objfile.CreateTextFile(fn, False).Close()
        objfile = Nothing

        ' File number 1 is fixed. If another routine has file number 1 open at this moment,
        ' FileOpen fails and control goes to errSub.
        FileOpen(1, fn, OpenMode.Output) '--------書込み処理開始
        ' Only the first checked button in this chain is written. The saved word must match a Case
        ' in set_ini, for example Opt_Houdo1 is written as Houdo.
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

        ' If neither drawing option is checked, no A10 line is written, and set_ini then leaves
        ' both buttons as they are.
        If Opt_Draw4P.Checked = True Then
            PrintLine(1, "A10;Draw4P")
        ElseIf Opt_ObjDraw.Checked = True Then
            PrintLine(1, "A10;ObjDraw")
        End If

        ' Indeterminate is stored as 0, the same as Unchecked.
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

        '=========================================================================================
        '=========================================================================================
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

        ' The combo text is written as it stands. If it contains a semicolon, set_ini keeps only
        ' the part before it; for example, text 3;5 is saved as A22;3;5 and read back as 3.
        PrintLine(1, "A22;" & Cbo_pit.Text)    'PIT数(throu)
        PrintLine(1, "A23;" & Cbo_bunkatu.Text)    'PIT数(Soil)
        PrintLine(1, "A24;" & Cbo_henka.Text)    'PIT数(変化)

        If Chk_henka2.CheckState = CheckState.Checked Then
            PrintLine(1, "A25;1")
        Else
            PrintLine(1, "A25;0")
        End If
        PrintLine(1, "A26;" & Cbo_henka2.Text)    'PIT数(変化)

        '=========================================================================================
        '=========================================================================================
        If Opt_haba.Checked = True Then
            PrintLine(1, "A30;haba")
        ElseIf Opt_habakotei.Checked = True Then
            PrintLine(1, "A30;habakotei")
        ElseIf Opt_hiritu.Checked = True Then
            PrintLine(1, "A30;hiritu")
        End If

        PrintLine(1, "A31;" & Cbo_TPB.Text)    '断面幅(top)
        PrintLine(1, "A32;" & Cbo_TPH.Text)    '断面幅(bottom)
        PrintLine(1, "A33;" & Cbo_BWritu.Text)    '断面高(Write)
        PrintLine(1, "A34;" & Cbo_HWritu.Text)    '断面高(Height)

        If Chk_tateline.CheckState = CheckState.Checked Then
            PrintLine(1, "A35;1")
        Else
            PrintLine(1, "A35;0")
        End If
        '=========================================================================================
        '=========================================================================================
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

        PrintLine(1, "A42;" & Cbo_kataW.Text)    '片勾配
        PrintLine(1, "A43;" & Cbo_siriW.Text)    '尻W
        ' Closing the file here, before Exit Sub, is what ends the normal path; the error path
        ' below does not reach this line.
        FileClose(1)
        Exit Sub '--------書込み処理終了

' MsgBox returns a MsgBoxResult, and with only the Question style there is a single OK button, so
' setErr1 becomes 1 (Ok). After a call, 0 means the save finished and nonzero means it was
' interrupted.
errSub:
        Beep()
        setErr1 = MsgBox("予期せぬエラーが発生しました、データ保存を中断します。" & Chr(13) & "ご迷惑をおかけして申し訳ございません。エラー「setErr1」",
                         MsgBoxStyle.Question, "エラーが発生しました")

        Exit Sub
    End Sub
    '/////////////////////////////////////////////////////////////////////////////////////////////////////
    Public Sub set_ini()
        ' Starts at 0, so the flag is nonzero afterwards only if errSub ran during this call.
        setErr2 = 0 'Clear
        On Error GoTo errSub
        Dim objfile As Object, fn As String
        fn = My.Application.Info.DirectoryPath & "\slope.ini"     'ini読込み場所指定
        objfile = CreateObject("Scripting.FileSystemObject")
        ' If there is no file, nothing is read and every control keeps the value it already has;
        ' this is not treated as an error.
        If objfile.FileExists(fn) = False Then          'ファイルが存在しない場合
            Exit Sub
        End If
        Dim mytextfile As Object, strTmp, strBuf As String
        ' openTextFile with only a path opens the file for reading. The same object is used for
        ' AtEndOfStream, readLine and Close below.
        mytextfile = objfile.openTextFile(fn)

        ' Keys can appear in any order. Lines with an unknown key are ignored. If a key appears
        ' twice, the later line wins because it is applied last.
        Do Until mytextfile.AtEndOfStream

            strTmp = mytextfile.readLine
            ' The four-character prefix includes the semicolon, so a line with no semicolon never
            ' matches. A line shorter than four characters also never matches, because Left
            ' returns the whole line.
            If Strings.Left(strTmp, 4) = "A01;" Then
                strBuf = strTmp
                ' Index 1 is the text between the first and second semicolons. For A01; with
                ' nothing after it, Split gives two items and index 1 is empty, which falls to
                ' Case Else.
                strBuf = Split(strBuf, ";")(1)
                Select Case (strBuf)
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
                    ' Any unrecognised or empty value selects the first button of the group rather
                    ' than leaving the group unchanged.
                    Case Else
                        Opt_gen1.Checked = True
                End Select
            End If
            If Strings.Left(strTmp, 4) = "A10;" Then
                strBuf = strTmp
                strBuf = Split(strBuf, ";")(1)
                Select Case (strBuf)
                    Case "Draw4P"
                        Opt_Draw4P.Checked = True
                    Case "ObjDraw"
                        Opt_ObjDraw.Checked = True
                    ' Unknown values here fall back to ObjDraw, not to the first Case.
                    Case Else
                        Opt_ObjDraw.Checked = True
                End Select
            End If

            If Strings.Left(strTmp, 4) = "A11;" Then
                strBuf = strTmp
                strBuf = Split(strBuf, ";")(1)
                Select Case (strBuf)
                    Case "1"
                        Chk_ObjDEL.CheckState = CheckState.Checked
                    Case "0"
                        Chk_ObjDEL.CheckState = CheckState.Unchecked
                    ' For every 0/1 check box key, any value other than 0, including an empty one,
                    ' turns the box on.
                    Case Else
                        Chk_ObjDEL.CheckState = CheckState.Checked
                End Select
            End If
            If Strings.Left(strTmp, 4) = "A12;" Then
                strBuf = strTmp
                strBuf = Split(strBuf, ";")(1)
                Select Case (strBuf)
                    Case "1"
                        Chk_tanbu.CheckState = CheckState.Checked
                    Case "0"
                        Chk_tanbu.CheckState = CheckState.Unchecked
                    Case Else
                        Chk_tanbu.CheckState = CheckState.Checked
                End Select
            End If
            If Strings.Left(strTmp, 4) = "A13;" Then
                strBuf = strTmp
                strBuf = Split(strBuf, ";")(1)
                Select Case (strBuf)
                    Case "1"
                        Chk_jiri.CheckState = CheckState.Checked
                    Case "0"
                        Chk_jiri.CheckState = CheckState.Unchecked
                    Case Else
                        Chk_jiri.CheckState = CheckState.Checked
                End Select
            End If
            '=========================================================================================
            '=========================================================================================
            If Strings.Left(strTmp, 4) = "A20;" Then
                strBuf = strTmp
                strBuf = Split(strBuf, ";")(1)
                Select Case (strBuf)
                    Case "pit"
                        Opt_pit.Checked = True
                    Case "bunkatu"
                        Opt_bunkatu.Checked = True
                    Case Else
                        Opt_pit.Checked = True
                End Select
            End If
            If Strings.Left(strTmp, 4) = "A21;" Then
                strBuf = strTmp
                strBuf = Split(strBuf, ";")(1)
                Select Case (strBuf)
                    Case "1"
                        Chk_henka.CheckState = CheckState.Checked
                    Case "0"
                        Chk_henka.CheckState = CheckState.Unchecked
                    Case Else
                        Chk_henka.CheckState = CheckState.Checked
                End Select
            End If
            ' A combo value is assigned to Text without any check, so an empty value clears the
            ' box and a value that is not in the list is still shown.
            If Strings.Left(strTmp, 4) = "A22;" Then
                strBuf = strTmp
                strBuf = Split(strBuf, ";")(1)
                Cbo_pit.Text = strBuf
            End If
            If Strings.Left(strTmp, 4) = "A23;" Then
                strBuf = strTmp
                strBuf = Split(strBuf, ";")(1)
                Cbo_bunkatu.Text = strBuf
            End If
            If Strings.Left(strTmp, 4) = "A24;" Then
                strBuf = strTmp
                strBuf = Split(strBuf, ";")(1)
                Cbo_henka.Text = strBuf
            End If
            If Strings.Left(strTmp, 4) = "A25;" Then
                strBuf = strTmp
                strBuf = Split(strBuf, ";")(1)
                Select Case (strBuf)
                    Case "1"
                        Chk_henka2.CheckState = CheckState.Checked
                    Case "0"
                        Chk_henka2.CheckState = CheckState.Unchecked
                    Case Else
                        Chk_henka2.CheckState = CheckState.Checked
                End Select
            End If
            If Strings.Left(strTmp, 4) = "A26;" Then
                strBuf = strTmp
                strBuf = Split(strBuf, ";")(1)
                Cbo_henka2.Text = strBuf
            End If
            '=========================================================================================
            '=========================================================================================
            If Strings.Left(strTmp, 4) = "A30;" Then
                strBuf = strTmp
                strBuf = Split(strBuf, ";")(1)
                Select Case (strBuf)
                    Case "haba"
                        Opt_haba.Checked = True
                    Case "habakotei"
                        Opt_habakotei.Checked = True
                    Case "hiritu"
                        Opt_hiritu.Checked = True
                    Case Else
                        Opt_haba.Checked = True
                End Select
            End If
            If Strings.Left(strTmp, 4) = "A31;" Then
                strBuf = strTmp
                strBuf = Split(strBuf, ";")(1)
                Cbo_TPB.Text = strBuf
            End If
            If Strings.Left(strTmp, 4) = "A32;" Then
                strBuf = strTmp
                strBuf = Split(strBuf, ";")(1)
                Cbo_TPH.Text = strBuf
            End If
            If Strings.Left(strTmp, 4) = "A33;" Then
                strBuf = strTmp
                strBuf = Split(strBuf, ";")(1)
                Cbo_BWritu.Text = strBuf
            End If
            If Strings.Left(strTmp, 4) = "A34;" Then
                strBuf = strTmp
                strBuf = Split(strBuf, ";")(1)
                Cbo_HWritu.Text = strBuf
            End If
            If Strings.Left(strTmp, 4) = "A35;" Then
                strBuf = strTmp
                strBuf = Split(strBuf, ";")(1)
                Select Case (strBuf)
                    Case "1"
                        Chk_tateline.CheckState = CheckState.Checked
                    Case "0"
                        Chk_tateline.CheckState = CheckState.Unchecked
                    Case Else
                        Chk_tateline.CheckState = CheckState.Checked
                End Select
            End If
            '=========================================================================================
            '=========================================================================================
            If Strings.Left(strTmp, 4) = "A40;" Then
                strBuf = strTmp
                strBuf = Split(strBuf, ";")(1)
                Select Case (strBuf)
                    Case "1"
                        Chk_kataW.CheckState = CheckState.Checked
                    Case "0"
                        Chk_kataW.CheckState = CheckState.Unchecked
                    Case Else
                        Chk_kataW.CheckState = CheckState.Checked
                End Select
            End If
            If Strings.Left(strTmp, 4) = "A41;" Then
                strBuf = strTmp
                strBuf = Split(strBuf, ";")(1)
                Select Case (strBuf)
                    Case "1"
                        Chk_siriW.CheckState = CheckState.Checked
                    Case "0"
                        Chk_siriW.CheckState = CheckState.Unchecked
                    Case Else
                        Chk_siriW.CheckState = CheckState.Checked
                End Select
            End If
            If Strings.Left(strTmp, 4) = "A42;" Then
                strBuf = strTmp
                strBuf = Split(strBuf, ";")(1)
                Cbo_kataW.Text = strBuf
            End If
            If Strings.Left(strTmp, 4) = "A43;" Then
                strBuf = strTmp
                strBuf = Split(strBuf, ";")(1)
                Cbo_siriW.Text = strBuf
            End If
        Loop
        ' Only reached after the last line has been read; an error inside the loop goes to errSub
        ' without passing here.
        mytextfile.Close()
        objfile = Nothing
        mytextfile = Nothing

        Exit Sub
        '/////////////////////////////////////////////////////////////////////
errSub:
        Beep()
        setErr2 = MsgBox("予期せぬエラーが発生しました、データ読込みを中断します。" & Chr(13) & "ご迷惑をおかけして申し訳ございません。エラー「setErr2」",
                         MsgBoxStyle.Question, "エラーが発生しました")
    End Sub

End Class
