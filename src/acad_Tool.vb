' Drives a running CAD program from outside by finding its process, sending typed command text to
' its main window through WM_COPYDATA, and polling the program's prompt and history text through
' the GetAuto module to learn when a command has finished. com_Acad must run first, because it
' fills the shared Acad record whose window handle and file version every send uses. send_Com and
' send_Esc pick a 32-bit or 64-bit message layout from that version. CommandWaited, SelectWaited
' and SelectSingleWaited block until the prompt returns to the command prompt and decode the
' outcome. DXFout_S_Re chains these to export a DXF file, DxfExtract2 pulls group values out of a
' DXF file, and GetVariable reads a setting.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Math
Imports System.Text
Module acad_Tool
    ''' <summary>
    ''' Shared by every method here; send_Com and send_Esc read passHwnd and ExeVer from it, so it
    ''' holds nothing useful until com_Acad has found a process.
    ''' </summary>
    Public Acad As acadType

    ' ウィンドウメッセージタイプ
    Public Const WM_COPYDATA As Integer = &H4A
    Public Const WM_NULL As Integer = &H0

    ''' <summary>
    ''' Outcome of the last selection wait: 0 none or unknown, 1 objects picked, 2 cancelled, 3 the
    ''' prompt was ended with nothing picked.
    ''' </summary>
    Public GetSelect As Integer
    ''' <summary>
    ''' Set to 1 by DXFout_S_Re once the exported file could be opened, otherwise 0.
    ''' </summary>
    Public GetDXF As Integer
    ''' <summary>
    ''' Filled by DxfExtract2 with "fileLine/value" entries, each followed by a tab.
    ''' </summary>
    Public DataList As String
    ''' <summary>
    ''' Value text of the last setting read by GetVariable, or empty when it found none.
    ''' </summary>
    Public System_text As String

    '文字列渡し用 COPYDATA_STRUCT 構造体
    Public Structure COPYDATA
        '任意指定データ (32bit)/作成するものによって好きなデータを入れる。
        Dim dwData As Int32
        '文字列の長さ (32bit)
        Dim cbData As Int32
        '送信する文字列
        Dim lpdata As String
    End Structure

    ''' <summary>
    ''' Layout for the 64-bit path: each field is 8 bytes wide, and lpdata carries the raw address
    ''' of a pinned byte buffer instead of a marshalled string.
    ''' </summary>
    Public Structure COPYDATA_7
        Dim dwData As Int64
        Dim cbData As Int64
        Dim lpdata As Int64
    End Structure

    ''' <summary>
    ''' The ANSI entry point, so the String in COPYDATA is marshalled as ANSI text, which is why its
    ''' byte length comes from LenB rather than Len.
    ''' </summary>
    Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As COPYDATA) As Integer
    Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    ''' <summary>
    ''' Same user32 entry point, declared again so the 64-bit structure can be passed by reference.
    ''' </summary>
    Declare Function SendMessage_7 Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As COPYDATA_7) As Long

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Sub com_Acad()
        Dim srchProcess As String
        '起動しているプロセスを調べる
        Dim myProcess As Process
        ' Takes the first process named "acad", "aclt" or "acadlt" and stops scanning; when none
        ' matches, Acad keeps whatever it held before.
        Dim p() As Process = Process.GetProcesses()

        For Each myProcess In p
            srchProcess = myProcess.ProcessName
            Select Case srchProcess
                Case Is = "acad"
                    Acad.passHwnd = CInt(myProcess.MainWindowHandle)
                    Acad.procName = "acad"
                    Acad.ExeVer = myProcess.MainModule.FileVersionInfo.FileVersion
                    extDwg(myProcess.MainWindowTitle)
                    Acad.mainTitle = myProcess.MainWindowTitle
                    Acad.proId = myProcess.Id
                    ' Skips the first character of the file version and parses the next five with
                    ' Val, which stops at the first character that is not part of a number.
                    Acad.VerNo = CSng(Val(Acad.ExeVer.Substring(1, 5)))

                    ' The prompt caption that GetAuto later looks for depends on the version
                    ' number, with 16 as the boundary between the two caption texts.
                    If Val(Acad.VerNo) >= 16 Then
                        GetAuto.TextWindname = GetAuto.TextCaption
                    Else
                        GetAuto.TextWindname = GetAuto.TextCaptionOL
                    End If

                    ' Stored as text, not as a number.
                    GetAuto.TextWindLen = CStr(Len(GetAuto.TextWindname))
                    Exit For
                Case Is = "aclt"
                    Acad.passHwnd = CInt(myProcess.MainWindowHandle)
                    Acad.procName = "aclt"
                    Acad.ExeVer = myProcess.MainModule.FileVersionInfo.FileVersion
                    extDwg(myProcess.MainWindowTitle)
                    Acad.mainTitle = myProcess.MainWindowTitle
                    Acad.proId = myProcess.Id
                    Acad.VerNo = CSng(Val(Acad.ExeVer.Substring(1, 5)))
                    If Val(Acad.VerNo) >= 16 Then
                        GetAuto.TextWindname = GetAuto.TextLTCaption
                    Else
                        GetAuto.TextWindname = GetAuto.TextLTCaptionOL
                    End If

                    GetAuto.TextWindLen = CStr(Len(GetAuto.TextWindname))
                    Exit For
                Case Is = "acadlt"
                    Acad.passHwnd = CInt(myProcess.MainWindowHandle)
                    Acad.procName = "acadlt"
                    Acad.ExeVer = myProcess.MainModule.FileVersionInfo.FileVersion
                    extDwg(myProcess.MainWindowTitle)
                    Acad.mainTitle = myProcess.MainWindowTitle
                    Acad.proId = myProcess.Id
                    ' This branch sets no VerNo and always uses the newer caption.
                    GetAuto.TextWindname = GetAuto.TextLTCaption
                    GetAuto.TextWindLen = CStr(Len(GetAuto.TextWindname))
                    Exit For
            End Select
        Next

        ' No bracketed drawing name could be taken from the title, so the command history is read
        ' instead.
        If Acad.dwgName = "" Then
            GetAuto.GetTextHist()
        End If

    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' <summary>AutoCADにメッセージを送信</summary>
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Sub send_Msg(ByVal hWnd As Integer, ByRef strText As String)
        Dim tCopy As COPYDATA = Nothing
        tCopy.dwData = 1
        ' CR ends the command line like Enter, and the trailing NUL is counted in cbData. For
        ' "LINE" the string is six characters, and LenB gives 6 bytes.
        tCopy.lpdata = strText & vbCr & vbNullChar
        tCopy.cbData = LenB(tCopy.lpdata)  '長さが小さいとエラー
        SendMessage(hWnd, WM_COPYDATA, &H1, tCopy)
        PostMessage(hWnd, WM_NULL, &H0, &H0)  '相手が反応しないので
    End Sub

    ''' <summary>
    ''' Sends the text as UTF-16 through a pinned buffer whose address travels in the 64-bit
    ''' structure.
    ''' </summary>
    Sub send_Msg_7(ByVal hWnd As Integer, ByRef strText As String)
        Dim CDS As COPYDATA_7

        ' 文字列をバイト配列に変換（Unicode → Byte）
        Dim byteData() As Byte = Encoding.Unicode.GetBytes(strText & vbCr & vbNullChar & vbNullChar)

        ' メモリ上にコピー（ポインタ取得）
        Dim handle As GCHandle = GCHandle.Alloc(byteData, GCHandleType.Pinned)
        ' The pinned address stays valid only while the handle is held, so the structure must be
        ' sent before Free.
        Dim ptr As IntPtr = handle.AddrOfPinnedObject()

        ' 構造体に設定
        CDS.lpdata = ptr.ToInt64()               ' ポインタ（IntPtr → Int64）
        CDS.dwData = 1  ' コマンドID（任意）
        ' Byte count of the whole array, including the two NUL characters. "LINE" plus CR plus two
        ' NULs is seven characters, or 14 bytes.
        CDS.cbData = UBound(byteData) - LBound(byteData) + 1  ' バイト数

        ' メッセージ送信
        SendMessage_7(hWnd, WM_COPYDATA, &H1&, CDS)
        ' The buffer stays pinned until SendMessage has returned.
        handle.Free()
        PostMessage(hWnd, WM_NULL, 0, 0)
    End Sub

    Sub send_Com(ByRef strText As String)
        ' Chooses the transport by version. Characters two to five of ExeVer parsed as 17 or more
        ' select the 64-bit layout. This test uses four characters, while com_Acad uses five for
        ' VerNo.
        If Val(Acad.ExeVer.Substring(1, 4)) >= 17 Then
            Call send_Msg_7(Acad.passHwnd, strText)
        Else
            Call send_Msg(Acad.passHwnd, strText)
        End If
    End Sub

    ''' <summary>
    ''' Same ANSI path as send_Msg, but the payload is one control character (code 3) with no CR.
    ''' </summary>
    Sub send_Esc_6(ByVal hWnd As Integer)
        Dim tCopy As COPYDATA = Nothing
        tCopy.dwData = 1
        ' Two characters in Shift_JIS, so cbData is 2.
        tCopy.lpdata = Chr(&H3) & vbNullChar
        tCopy.cbData = LenB(tCopy.lpdata)  '長さが小さいとエラー
        SendMessage(hWnd, WM_COPYDATA, &H1, tCopy)
        PostMessage(hWnd, WM_NULL, &H0, &H0)  '相手が反応しないので
    End Sub

    ''' <summary>
    ''' The 64-bit counterpart of send_Esc_6. The control character and two NULs make 6 bytes of
    ''' UTF-16.
    ''' </summary>
    Sub send_Esc_7(ByVal hWnd As Integer)
        Dim CDS As COPYDATA_7

        ' ESC文字列をUnicodeバイト配列にする（Unicode → Byte）
        Dim byteData() As Byte = Encoding.Unicode.GetBytes(Chr(&H3) & vbNullChar & vbNullChar)

        Dim handle As GCHandle = GCHandle.Alloc(byteData, GCHandleType.Pinned)
        Dim ptr As IntPtr = handle.AddrOfPinnedObject()

        ' 構造体にセット
        CDS.lpdata = ptr.ToInt64()
        CDS.dwData = 1
        CDS.cbData = UBound(byteData) - LBound(byteData) + 1

        ' メッセージ送信
        SendMessage_7(hWnd, WM_COPYDATA, &H1&, CDS)
        ' The buffer stays pinned until SendMessage has returned.
        handle.Free()
        PostMessage(hWnd, WM_NULL, 0, 0)
    End Sub

    Sub send_Esc()
        ' Uses the same version test as send_Com, so a command and its escape always travel by the
        ' same layout.
        If Val(Acad.ExeVer.Substring(1, 4)) >= 17 Then
            Call send_Esc_7(Acad.passHwnd)
        Else
            Call send_Esc_6(Acad.passHwnd)
        End If
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Function LenB(ByVal stTarget As String) As Integer
        ' Counts bytes in Shift_JIS, where ASCII takes one byte and full-width characters take
        ' two. "あA" gives 3.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        LenB = enc.GetByteCount(stTarget)
    End Function


    ''' <summary>
    ''' One record per found process. com_Acad fills every field except mainHWnd, and extDwg fills
    ''' dwgName.
    ''' </summary>
    Public Structure acadType
        Dim proId As Integer
        Dim passHwnd As Integer
        Dim mainHWnd As Integer
        Dim procName As String
        Dim ExeVer As String
        Dim dwgName As String
        Dim mainTitle As String
        Dim VerNo As Single
    End Structure

    Function extDwg(strString As String) As Integer
        ' Needs a "[" after the first character. A title like "App - [Plan1.dwg]" splits at "["
        ' and then "]", which leaves "Plan1.dwg".
        If strString.IndexOf("[") > 0 Then
            Dim divString As String() = strString.Split("[")
            Dim dwgInfo As String() = divString(1).Split("]")
            Acad.dwgName = dwgInfo(0)
        Else
            Call GetAuto.GetCommand()
        End If
    End Function

    ''' <summary>
    ''' Returns 1 if the command prompt is already showing. Otherwise it polls every 100 ms until
    ''' the prompt comes back, then reads the history: 2 if it ends with the cancel marker, 3 if it
    ''' ends with ":", and 1 in any other case.
    ''' </summary>
    Function CommandWaited() As Integer
        Dim CommandStatus As Integer = 0

        Call GetAuto.GetCommand()
        Dim Actext As String
        ' The label is the prompt text before its first colon, with leading spaces removed. Both
        ' the full-width and the half-width spellings of the command word count as idle.
        Actext = GetAuto.CommandText.Split(":")(0).TrimStart()
        If Actext = "コマンド" Or Actext = "ｺﾏﾝﾄﾞ" Then
            CommandStatus = 1
        Else
            CommandStatus = 0
            ' There is no retry limit, so this blocks until the prompt returns.
            Do Until Actext = "コマンド" Or Actext = "ｺﾏﾝﾄﾞ"

                System.Threading.Thread.Sleep(100)
                Call GetAuto.GetCommand()
                Actext = GetAuto.CommandText.Split(":")(0).TrimStart()

                If Actext = "コマンド" Or Actext = "ｺﾏﾝﾄﾞ" Then
                    Call GetAuto.GetTextHist()
                    ' The cancel marker is exactly seven characters, the asterisks included, so
                    ' seven characters from the end are enough to match it.
                    Dim strHist As String = Microsoft.VisualBasic.Right(GetAuto.TextHist, 7)
                    Dim strColon As String = Microsoft.VisualBasic.Right(GetAuto.TextHist, 1)
                    If strHist = "*キャンセル*" Or strHist = "*ｷｬﾝｾﾙ*" Then
                        CommandStatus = 2
                        Exit Do
                    ElseIf strColon = ":" Then
                        CommandStatus = 3
                        Exit Do
                    Else
                        CommandStatus = 1
                        Exit Do
                    End If
                Else
                    CommandStatus = 0
                End If
            Loop
        End If

        Return CommandStatus
    End Function

    ''' <summary>
    ''' Starts a selection and reports the result only through GetSelect, which is reset here to 0
    ''' so an earlier result cannot leak through.
    ''' </summary>
    Function SelectWaited() As Integer

        send_Com("select")
        GetSelect = 0

        Call GetAuto.GetCommand()
        Dim Actext As String
        Actext = GetAuto.CommandText.Split(":")(0).TrimStart()
        ' Waiting happens only if the prompt is already asking for objects. Any other prompt
        ' leaves GetSelect at 0.
        Select Case Actext
            Case Is = "オブジェクトを選択", "ｵﾌﾞｼﾞｪｸﾄを選択"
                Do Until Actext = "コマンド" Or Actext = "ｺﾏﾝﾄﾞ"
                    System.Threading.Thread.Sleep(100)
                    Call GetAuto.GetCommand()
                    Actext = GetAuto.CommandText.Split(":")(0).TrimStart()
                    If Actext = "コマンド" Or Actext = "ｺﾏﾝﾄﾞ" Then
                        Call GetAuto.GetTextHist()
                        ' The full-width select prompt with its colon is ten characters, so this
                        ' tests whether the history ends on that prompt.
                        Dim strHist As String = Microsoft.VisualBasic.Right(GetAuto.TextHist, 10)
                        Dim strCancel As String = Microsoft.VisualBasic.Right(GetAuto.TextHist, 7)
                        ' Sixteen from the end minus the ten prompt characters leaves six. If
                        ' those are "select", the prompt was closed right after the command with
                        ' nothing picked, which gives 3.
                        Dim strSelHist As String = Microsoft.VisualBasic.Right(GetAuto.TextHist, 16).Substring(0, 6)
                        If strHist = "オブジェクトを選択:" Or strHist = "ｵﾌﾞｼﾞｪｸﾄを選択:" Then
                            If strSelHist = "select" Then
                                GetSelect = 3
                            Else
                                GetSelect = 1
                            End If
                        ElseIf strCancel = "*キャンセル*" Or strCancel = "*ｷｬﾝｾﾙ*" Then
                            GetSelect = 2
                        Else
                            GetSelect = 0
                        End If
                    End If
                Loop

        End Select

    End Function

    ''' <summary>
    ''' Like SelectWaited, but sends the SI option as a second line so that only one pick is made.
    ''' </summary>
    Function SelectSingleWaited() As Integer
        send_Com("select" & vbCr & "SI") 'select→SI
        GetSelect = 0

        Call GetAuto.GetCommand()
        Dim Actext As String
        Actext = GetAuto.CommandText.Split(":")(0).TrimStart()
        Select Case Actext
            Case Is = "オブジェクトを選択", "ｵﾌﾞｼﾞｪｸﾄを選択"
                Do Until Actext = "コマンド" Or Actext = "ｺﾏﾝﾄﾞ"
                    System.Threading.Thread.Sleep(100)
                    Call GetAuto.GetCommand()
                    Actext = GetAuto.CommandText.Split(":")(0).TrimStart()
                    If Actext = "コマンド" Or Actext = "ｺﾏﾝﾄﾞ" Then
                        Call GetAuto.GetTextHist()
                        Dim strHist As String = Microsoft.VisualBasic.Right(GetAuto.TextHist, 1)
                        Dim strCancel As String = Microsoft.VisualBasic.Right(GetAuto.TextHist, 7)
                        ' Twelve from the end, first two characters: this checks whether "SI" sits
                        ' just before the ten-character prompt, meaning the prompt was closed
                        ' without a pick.
                        Dim strSelHist As String = Microsoft.VisualBasic.Right(GetAuto.TextHist, 12).Substring(0, 2)
                        If strSelHist = "SI" Then
                            GetSelect = 3
                        ElseIf strHist = "1" Then
                            GetSelect = 1
                        ElseIf strCancel = "*キャンセル*" Or strCancel = "*ｷｬﾝｾﾙ*" Then
                            GetSelect = 2
                        Else
                            GetSelect = 0
                        End If
                    End If
                Loop

        End Select

    End Function

    ''' <summary>
    ''' Exports to temp.DXF beside the executable. Opt chooses which objects: "True" and "Single"
    ''' select interactively first, "Last", "before" and "False" send fixed option letters, and
    ''' "NON" sends none. Ver and fig are typed as the answers that follow. Success is reported in
    ''' GetDXF.
    ''' </summary>
    Function DXFout_S_Re(Ver As String, Opt As String, fig As Integer) As Integer

        GetDXF = 0
        Dim FilePath As String = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & "\temp.DXF"
        ' Deletes the old file first so that a copy left by an earlier run cannot pass the
        ' existence check below.
        IO.File.Delete(FilePath)
        CommandWaited()
        ' Export runs only when the wait reports a plain return to the command prompt. A cancel or
        ' a bare colon ending skips everything, including the final escape.
        If CommandWaited() = 1 Then
            Select Case Opt
                Case "True"
                    Call SelectWaited()
                    If GetSelect = 1 Then
                        ' One line holds the whole dialog: raise expert to 2 and set filedia to 0
                        ' so that file dialogs are skipped, then dxfout with path, version, object
                        ' option and fig. The next send restores expert 0 and filedia 1.
                        GetAuto.SendText = "expert" & vbCr & "2" & vbCr & "filedia" & vbCr & "0" & vbCr & "dxfout" & vbCr & FilePath & vbCr & "v" & vbCr & Ver & vbCr & "o" & vbCr & "p" & vbCr & vbCr & fig
                        Call send_Com(GetAuto.SendText)
                        GetAuto.SendText = "expert" & vbCr & "0" & vbCr & "filedia" & vbCr & "1"
                        Call send_Com(GetAuto.SendText)
                        GetDXF = 1
                    Else
                        Beep()
                        MsgBox("オブジェクトが選択してありません？ ", MsgBoxStyle.SystemModal Or MsgBoxStyle.Question, "選択の確認")
                        GetSelect = 0
                    End If
                Case "Single"
                    Call SelectSingleWaited()
                    If GetSelect = 1 Then
                        GetAuto.SendText = "expert" & vbCr & "2" & vbCr & "filedia" & vbCr & "0" & vbCr & "dxfout" & vbCr & FilePath & vbCr & "v" & vbCr & Ver & vbCr & "o" & vbCr & "p" & vbCr & vbCr & fig
                        Call send_Com(GetAuto.SendText)
                        GetAuto.SendText = "expert" & vbCr & "0" & vbCr & "filedia" & vbCr & "1"
                        Call send_Com(GetAuto.SendText)
                        GetDXF = 1
                    Else
                        Beep()
                        MsgBox("オブジェクトが選択してありません？ ", MsgBoxStyle.SystemModal Or MsgBoxStyle.Question, "選択の確認")
                        GetSelect = 0
                    End If
                Case "Last"
                    GetAuto.SendText = "expert" & vbCr & "2" & vbCr & "filedia" & vbCr & "0" & vbCr & "dxfout" & vbCr & FilePath & vbCr & "v" & vbCr & Ver & vbCr & "o" & vbCr & "L" & vbCr & vbCr & fig
                    Call send_Com(GetAuto.SendText)
                    GetAuto.SendText = "expert" & vbCr & "0" & vbCr & "filedia" & vbCr & "1"
                    Call send_Com(GetAuto.SendText)
                    GetDXF = 1
                Case "before"
                    GetAuto.SendText = "expert" & vbCr & "2" & vbCr & "filedia" & vbCr & "0" & vbCr & "dxfout" & vbCr & FilePath & vbCr & "v" & vbCr & Ver & vbCr & "o" & vbCr & "P" & vbCr & vbCr & fig
                    Call send_Com(GetAuto.SendText)
                    GetAuto.SendText = "expert" & vbCr & "0" & vbCr & "filedia" & vbCr & "1"
                    Call send_Com(GetAuto.SendText)
                    GetDXF = 1
                Case "False"
                    GetAuto.SendText = "expert" & vbCr & "2" & vbCr & "filedia" & vbCr & "0" & vbCr & "dxfout" & vbCr & FilePath & vbCr & "v" & vbCr & Ver & vbCr & "o" & vbCr & "All" & vbCr & vbCr & fig
                    Call send_Com(GetAuto.SendText)
                    GetAuto.SendText = "expert" & vbCr & "0" & vbCr & "filedia" & vbCr & "1"
                    Call send_Com(GetAuto.SendText)
                    GetDXF = 1
                Case "NON"
                    GetAuto.SendText = "expert" & vbCr & "2" & vbCr & "filedia" & vbCr & "0" & vbCr & "dxfout" & vbCr & FilePath & vbCr & "v" & vbCr & Ver & vbCr & fig
                    Call send_Com(GetAuto.SendText)
                    GetAuto.SendText = "expert" & vbCr & "0" & vbCr & "filedia" & vbCr & "1"
                    Call send_Com(GetAuto.SendText)
                    GetDXF = 1
                Case Else
                    Beep()
                    MsgBox("オプションの選択が適当でありません？ ", MsgBoxStyle.SystemModal Or MsgBoxStyle.Question, "コードの確認")
            End Select

            If GetDXF = 1 Then
                Dim sr As IO.StreamReader = Nothing
                ' Up to ten attempts to open the file, one second apart. A successful open sets
                ' GetDXF to 1 and leaves the loop, and ten failures leave it at 0.
                For Cnt As Integer = 0 To 9
                    Try
                        sr = New IO.StreamReader(FilePath)
                        sr.Close()
                        sr = Nothing
                        GetDXF = 1
                    Catch ex As Exception
                        System.Threading.Thread.Sleep(1000)
                        GetDXF = 0
                        ' Jumps past Exit For so the loop goes on to the next attempt.
                        GoTo endLoop
                    End Try
                    Exit For
endLoop:
                Next
                If sr IsNot Nothing Then
                    sr.Close()
                End If
            End If

            ' Sent after every export attempt, whether or not the export succeeded.
            Call send_Esc()
        End If
    End Function

    ''' <summary>
    ''' Reads MK_Autofile.dxf as Shift_JIS. When TABLE is empty it keeps the lines from the Section
    ''' line through ENDSEC, otherwise from the first TABLE line through ENDTAB. Then, for each
    ''' "/"-separated group code in Code, it collects the value that follows that code inside
    ''' records whose value equals Symbo.
    ''' </summary>
    Function DxfExtract2(ByVal Section As String, ByVal TABLE As String, ByVal Symbo As String, ByVal Code As String) As String
        Dim MyRes As String = ""
        ' TABLE may be empty, but Section, Symbo and Code must not be. Otherwise the result is an
        ' empty string and DataList keeps its old value.
        If Section <> "" And Symbo <> "" And Code <> "" Then
            Dim FilePath As String = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & "\MK_Autofile.dxf"
            Dim sr As New System.IO.StreamReader(FilePath, System.Text.Encoding.GetEncoding("shift_jis"))
            Dim StrLine As String
            Dim DxfContents As String = String.Empty
            Dim LineCount As Single = 0
            Dim SectionFirst As Single = 0
            Dim TableFirst As Single = 0

            ' Only the table or section lines are kept. The actual filtering by group codes is
            ' done in the second pass below.
            Do While sr.Peek() > -1
                LineCount = LineCount + 1
                StrLine = sr.ReadLine
                ' Lines are compared whole, so a later line equal to Section moves the start
                ' point. TABLE keeps its first line, where the collection and its numbering start.
                Select Case StrLine
                    Case Is = Section
                        SectionFirst = LineCount
                    Case Is = TABLE
                        If TableFirst = 0 Then TableFirst = LineCount
                End Select
                If TABLE = "" Then
                    If SectionFirst > 0 Then
                        If LineCount >= SectionFirst Then
                            DxfContents = DxfContents & StrLine & System.Environment.NewLine
                        End If
                        If StrLine = "ENDSEC" Then
                            Exit Do
                        End If
                    End If
                Else
                    ' In table mode, lines are kept once both markers have been seen, starting
                    ' from TableFirst.
                    If SectionFirst > 0 And TableFirst > 0 Then
                        If LineCount >= TableFirst Then
                            DxfContents = DxfContents & StrLine & System.Environment.NewLine
                        End If
                        If StrLine = "ENDTAB" Then
                            Exit Do
                        End If
                    End If
                End If
            Loop
            sr.Close()

            Dim CodeArray As String()
            CodeArray = Code.Split("/")
            ' The separator count is used as the loop's upper bound. "8/10/62" has two slashes, so
            ' i runs from 0 to 2 over three codes.
            Dim loopcount As Integer = CType(CntStr(Code, "/"), Integer)
            Dim EntityName As String = String.Empty
            Dim ItemData As String
            Dim LineStr As String = ""

            Dim CodeMode As Integer = Nothing
            Dim FindMode As Integer = 0
            Dim FindCount As Integer = 0
            Dim LineNo As Integer = 0
            Dim LineMLead As Integer = 0
            DataList = ""
            For i As Integer = 0 To loopcount
                Dim Reader As New System.IO.StringReader(DxfContents)
                LineCount = 0
                FindMode = 0
                LineNo = 0
                LineMLead = 0
                CodeMode = 0
                Do While Reader.Peek() > -1
                    LineCount = LineCount + 1
                    ' The kept block starts on a value line (the section or table name), so odd
                    ' lines are values (1) and even lines are group codes (0).
                    LineNo = LineCount Mod 2
                    ItemData = Reader.ReadLine
                    ' FindMode was set on the previous group-code line. This appends the value
                    ' line that follows it, but only while inside a record matching Symbo.
                    If FindMode = 1 And CodeMode = 2 Then
                        LineStr = LineStr & vbCr & ItemData
                        DataList = DataList & (If(TABLE = "", SectionFirst, TableFirst) + LineCount - 1) & "/" & ItemData & vbTab
                    End If
                    ' A value equal to Symbo opens a matching record (CodeMode 2), and the next
                    ' group code 0 closes it (CodeMode 1).
                    If LineNo = 1 And ItemData = Symbo Then
                        CodeMode = 2
                    ElseIf LineNo = 0 And Trim(ItemData) = "0" Then
                        CodeMode = 1
                    Else
                        CodeMode = CodeMode
                    End If
                    ' LineMLead > 0 ignores a Symbo match before the first group code 0, such as
                    ' the header line itself. The first header written is a tab plus code plus
                    ' "/". Later ones start on a new line. FindCount is not reset between codes.
                    If FindMode = 0 And CodeMode = 2 And ItemData = Symbo And LineMLead > 0 Then
                        Select Case FindCount
                            Case 0
                                LineStr = vbTab & LineStr & CodeArray(i) & "/"
                            Case Is > 0
                                LineStr = LineStr & vbCr & vbTab & CodeArray(i) & "/"
                        End Select
                        FindCount = FindCount + 1
                    End If
                    ' Group-code lines are compared after trimming, since DXF pads group codes
                    ' with spaces.
                    If LineNo = 0 And Trim(ItemData) = CodeArray(i) Then
                        FindMode = 1
                    Else
                        FindMode = 0
                    End If
                    ' Counts the group-code-0 lines seen in this pass.
                    If LineNo = 0 And Trim(ItemData) = "0" Then
                        LineMLead = LineMLead + 1
                    End If
                Loop
                Reader.Close()
            Next
            MyRes = LineStr
        End If
        Return MyRes
    End Function

    ''' <summary>
    ''' Types the setting name between two escapes and reports how it found the value: "1" from a
    ''' default shown in &lt;...&gt; on the prompt, "2" from text after the last "=" in the history,
    ''' "0" if neither was found.
    ''' </summary>
    Function GetVariable(Name As String) As String
        send_Esc()
        send_Com(Name)
        Call GetAuto.GetCommand()
        Dim myResult As String
        If InStr(GetAuto.CommandText, "<") > 0 And InStr(GetAuto.CommandText, ">") > 0 Then
            System_text = GetAuto.CommandText.Split("<")(1).Split(">")(0)
            myResult = "1"
        Else
            Call GetAuto.GetTextHist()
            ' The position of the last "=", or -1 if there is none. The test below requires it to
            ' be above 0.
            Dim myValue As Single = GetAuto.TextHist.LastIndexOf("="c)
            If GetAuto.TextHist.LastIndexOf("="c) > 0 Then
                ' Takes the text after "=" and splits it on spaces, keeping element 1. For "NAME =
                ' 5 more" the tail is " 5 more", and element 1 is "5".
                System_text = Microsoft.VisualBasic.Right(GetAuto.TextHist, Len(GetAuto.TextHist) - (myValue + 1)).Split(" ")(1)
                myResult = "2"
            Else
                System_text = ""
                myResult = "0"
            End If
        End If
        send_Esc()
        GetVariable = myResult
    End Function

    ''' <summary>
    ''' Counts occurrences that do not overlap, because each search resumes after the whole match.
    ''' CntStr("aaa", "aa") is 1, and CntStr("8/10", "/") is 1.
    ''' </summary>
    Public Function CntStr(S As String, org As String) As Long
        '-------------------------------------------------------------------------------
        '文字列orgがSの中でいくつ含まれるかを数える
        '-------------------------------------------------------------------------------
        Dim x As Integer          'カウント変数、SのＸ文字目からOrgを探す
        Dim y As Integer          'orgの文字数
        Dim cnt As Integer        '文字列数
        y = Microsoft.VisualBasic.Len(org)           'orgの文字数を求める
        x = 1                  'カウント変数初期化
        cnt = 0                '文字列数初期化
        Do
            x = InStr(x, S, org)
            If x > 0 Then            '文字列が見つかった時
                x = x + y              'Ｘをorgの文字数進める
                cnt = cnt + 1          '文字数を１つ加算
            End If
        Loop Until x = 0         '文字列が見つからなくなるまでループ

        CntStr = cnt
    End Function


End Module
