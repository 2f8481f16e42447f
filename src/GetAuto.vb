''' <summary>
''' Reads AutoCAD's text window: the command line as it shows now and the history above it.
''' com_Acad picks one of the four captions into TextWindname and its length into TextWindLen.
''' </summary>
Module GetAuto
    ' テキストウィンドウのタイトル（R16以降, R15以前, LT R16以降, LT R15以前）
    Public Const TextCaption As String = "AutoCAD テキスト ウィンドウ - "
    Public Const TextCaptionOL As String = "AutoCAD ﾃｷｽﾄ ｳｨﾝﾄﾞｳ - "
    Public Const TextLTCaption As String = "AutoCAD LT テキスト ウィンドウ - "
    Public Const TextLTCaptionOL As String = "AutoCAD LT ﾃｷｽﾄ ｳｨﾝﾄﾞｳ - "
    Public TextWindname As String = ""
    Public TextWindLen As String = "0"

    ''' <summary>
    ''' The command text the callers fill before send_Com.
    ''' </summary>
    Public SendText As String
    ''' <summary>
    ''' The command line, trailing space kept: "コマンド: " when idle.
    ''' </summary>
    Public CommandText As String = ""
    ''' <summary>
    ''' The history without the command line, line breaks removed and trailing blanks trimmed.
    ''' </summary>
    Public TextHist As String = ""

    Private Const WM_GETTEXT As Integer = &HD
    Private Const WM_GETTEXTLENGTH As Integer = &HE

    Private Delegate Function EnumWindowsProc(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Boolean
    Private Declare Auto Function EnumWindows Lib "user32" (ByVal lpEnumFunc As EnumWindowsProc, ByVal lParam As IntPtr) As Boolean
    Private Declare Auto Function EnumChildWindows Lib "user32" (ByVal hWndParent As IntPtr, ByVal lpEnumFunc As EnumWindowsProc, ByVal lParam As IntPtr) As Boolean
    Private Declare Auto Function GetWindowText Lib "user32" (ByVal hWnd As IntPtr, ByVal lpString As Text.StringBuilder, ByVal nMaxCount As Integer) As Integer
    Private Declare Auto Function GetClassName Lib "user32" (ByVal hWnd As IntPtr, ByVal lpClassName As Text.StringBuilder, ByVal nMaxCount As Integer) As Integer
    Private Declare Auto Function SendMessageLen Lib "user32" Alias "SendMessage" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    Private Declare Auto Function SendMessageText Lib "user32" Alias "SendMessage" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As Text.StringBuilder) As IntPtr

    ''' <summary>コマンドラインの取得</summary>
    Public Sub GetCommand()
        Dim strText As String = ReadTextWindow()
        CommandText = ""
        If strText Is Nothing Then Exit Sub
        ' The text window shows the command line as its last line.
        CommandText = strText.Substring(strText.LastIndexOf(vbLf) + 1)
    End Sub

    ''' <summary>コマンド履歴の取得</summary>
    Public Sub GetTextHist()
        Dim strText As String = ReadTextWindow()
        TextHist = ""
        If strText Is Nothing OrElse strText.LastIndexOf(vbLf) < 0 Then Exit Sub
        TextHist = strText.Substring(0, strText.LastIndexOf(vbLf)).Replace(vbCr, "").Replace(vbLf, "").TrimEnd()
    End Sub

    ''' <summary>
    ''' Returns the whole text of the text window, or Nothing when TextWindname is empty or no
    ''' top-level window's caption starts with it. Fills Acad.dwgName from the caption when empty.
    ''' </summary>
    Private Function ReadTextWindow() As String
        If TextWindname = "" Then Return Nothing
        Dim hText As IntPtr = IntPtr.Zero
        Dim strCaption As String = ""
        EnumWindows(Function(hWnd As IntPtr, lParam As IntPtr) As Boolean
                        Dim sb As New Text.StringBuilder(512)
                        GetWindowText(hWnd, sb, sb.Capacity)
                        If Strings.Left(sb.ToString(), CInt(TextWindLen)) = TextWindname Then
                            hText = hWnd
                            strCaption = sb.ToString()
                            Return False
                        End If
                        Return True
                    End Function, IntPtr.Zero)
        If hText = IntPtr.Zero Then Return Nothing

        If Acad.dwgName = "" Then
            Acad.dwgName = Mid(strCaption, CInt(TextWindLen) + 1)
        End If

        Dim hEdit As IntPtr = IntPtr.Zero
        EnumChildWindows(hText, Function(hWnd As IntPtr, lParam As IntPtr) As Boolean
                                    Dim sb As New Text.StringBuilder(256)
                                    GetClassName(hWnd, sb, sb.Capacity)
                                    If sb.ToString().IndexOf("Edit", StringComparison.OrdinalIgnoreCase) >= 0 Then
                                        hEdit = hWnd
                                        Return False
                                    End If
                                    Return True
                                End Function, IntPtr.Zero)
        If hEdit = IntPtr.Zero Then Return Nothing

        Dim intLen As Integer = SendMessageLen(hEdit, WM_GETTEXTLENGTH, IntPtr.Zero, IntPtr.Zero).ToInt32()
        Dim sbText As New Text.StringBuilder(intLen + 1)
        SendMessageText(hEdit, WM_GETTEXT, New IntPtr(sbText.Capacity), sbText)
        Return sbText.ToString()
    End Function
End Module
