' Takes a top and a low polyline exported from the running CAD session as DXF text and spaces
' sample points along the top line. From each sample it casts a short probe, finds where that
' probe's line crosses the low line, and writes a new DXF with line, tapered polyline, arc or
' block-insert symbols between each sample and its crossing. All routines share module-level
' lists, so they must run in this order. First an export routine sets DXFout_name, then
' top_Listup, top_datalist and top_length read the top line, and a second export with low_Listup,
' low_datalist and low_length reads the low line together with the header and objects text. After
' that, CAD_setei and get_HANDEL read settings and handles, Plan_TPcal or Plan_TPcal2 place
' samples, Plan_LWcal pairs them with crossings, ENTITIES_kigou fills Lst_ENTITIE, and DXF_Mkei
' rewrites temp.dxf. Most routines report failure by setting their ErrN field to nonzero rather
' than raising.
Option Strict Off
Option Explicit On

Imports System.Text
Imports System.IO

Module main_Drw
    '////////////////////////////////////////////////////////////////////////////
    ' 条件設定
    '////////////////////////////////////////////////////////////////////////////

    Private Const π As Double = 3.14159265358979

    '////////////////////////////////////////////////////////////////////////////
    '/             DXF出力用の設定
    '////////////////////////////////////////////////////////////////////////////
    Public DXFout_name As String
    ''' <summary>
    ''' Set by DXF_Mkei to DXFout_name, so the output overwrites the same temp.dxf that the reading
    ''' routines parsed.
    ''' </summary>
    Public strFileName As String
    ''' <summary>
    ''' Set by top_datalist and low_datalist to the second line of the ENTITIES section, the type
    ''' name that follows the first 0 group code.
    ''' </summary>
    Public objTYPE As String 'オブジェクト名
    ''' <summary>
    ''' Each routine clears its own flag to 0 on entry. On failure it stores the MsgBox result,
    ''' which for a Question box with only an OK button is MsgBoxResult.OK, so the flag becomes 1.
    ''' Err2, Err3, Err5, Err6 and Err9 are each shared by more than one routine, and callers can
    ''' test them after every step.
    ''' </summary>
    Public Err1 As Integer, Err2 As Integer, Err3 As Integer, Err4 As Integer, Err5 As Integer, Err6 As Integer, Err7 As Integer, Err8 As Integer, Err9 As Integer, Err10 As Integer
    ''' <summary>
    ''' 1 when the export returned nothing (GetDXF 0) or the wait in Make_polyDXFout returned 2; 0
    ''' after a successful export.
    ''' </summary>
    Public cancel1 As Integer
    ''' <summary>
    ''' Scratch values for the current sample: the point on the top line and TPTn, which Cos and Sin
    ''' treat as an angle in radians. Plan_TPcal and Plan_TPcal2 write them; Plan_LWcal declares
    ''' locals with the same names and leaves these alone.
    ''' </summary>
    Public TPXn As Double, TPYn As Double, TPTn As Double
    ''' <summary>
    ''' End point of the probe cast from the current sample, SKIP2 away from it along TPTn.
    ''' </summary>
    Public LwXn As Double, LwYn As Double
    ''' <summary>
    ''' Crossing point on the low line. NoriL and Plan_LWcal both overwrite these fields, so each
    ''' value is valid only until the next call of either.
    ''' </summary>
    Public LwXxi As Double, LwYyi As Double
    ''' <summary>
    ''' Total lengths of the top and low lines, summed segment by segment in top_length and
    ''' low_length. Ans_TPL is divided by the division count in Plan_TPcal.
    ''' </summary>
    Public Ans_TPL As Double, Ans_LWL As Double
    ''' <summary>
    ''' Block name chosen by Mak_BLOCK; the gen and keba2 writers put it in every INSERT, so
    ''' Mak_BLOCK has to run before they emit rows.
    ''' </summary>
    Public BLOKNAME As String
    ''' <summary>
    ''' CLAYER through AUPREC hold trimmed header values from CAD_setei. CLAYER, CELTYPE and CECOLOR
    ''' are copied as text into every new entity.
    ''' </summary>
    Public CLAYER As String
    Public CELTYPE As String
    Public CECOLOR As String
    Public LUNITS As String
    Public ANGBASE As String
    Public ANGDIR As String
    Public AUNITS As String
    Public AUPREC As String
    ''' <summary>
    ''' Filled from GetVariable in CAD_setei and written as group 370 of every new entity.
    ''' </summary>
    Public CELWEIGHT As String
    ''' <summary>
    ''' Type name of the first entity in the ENTITIES section, or "" when index 0 is not a 0 group
    ''' code.
    ''' </summary>
    Public LINETYPE As String
    ''' <summary>
    ''' Number of decimals for rounding the pitch in Plan_TPcal; CInt converts it there, so
    ''' CAD_setei must have read $LUPREC first.
    ''' </summary>
    Public LUPREC As String
    ''' <summary>
    ''' Public because make_ransu sets it to 1 before each use.
    ''' </summary>
    Public max As Integer
    Public pChar As String
    ''' <summary>
    ''' Lines of the ENTITIES section from the line after "ENTITIES" through the "ENDSEC" line.
    ''' Lst_Low holds the same for the second export.
    ''' </summary>
    Public Lst_Top() As String
    Public Lst_Low() As String
    ''' <summary>
    ''' Slices of Lst_Top and Lst_Low that start at the first vertex X code (10) and end before the
    ''' closing 0/ENDSEC pair.
    ''' </summary>
    Public Lst_TopData() As String
    Public Lst_LowData() As String
    ''' <summary>
    ''' Segment lengths in vertex order, one per segment.
    ''' </summary>
    Public Lst_TopLL() As Double
    Public Lst_LowLL() As Double
    ''' <summary>
    ''' Per-sample results, indexed like Lst_TPXn. A slot counts only where Plan_LWcal's flgx is 1,
    ''' and only those slots are copied into Lst_TPXxi and its companions.
    ''' </summary>
    Public Ary_TPXxi() As Double
    Public Ary_TPYyi() As Double
    Public Ary_LWXxi() As Double
    Public Ary_LWYyi() As Double
    ''' <summary>
    ''' The six counters end as the highest index of their array, not its length, after each
    ''' routine's final decrement.
    ''' </summary>
    Public TopCnt As Integer
    Public LowCnt As Integer
    Public TopDataCnt As Integer
    Public LowDataCnt As Integer
    Public TopLLCnt As Integer
    Public LowLLCnt As Integer
    ''' <summary>
    ''' Every DXF read in this module decodes with Shift-JIS.
    ''' </summary>
    Public Enc As Encoding = Encoding.GetEncoding("shift_jis")
    ''' <summary>
    ''' Lst_ENTITIE collects the lines of the new entities. Lst_HEADER holds every line up to and
    ''' including "ENTITIES", Lst_BLOCK holds a block definition from Mak_BLOCK, and Lst_OBJECT
    ''' holds everything after the entities' ENDSEC through EOF.
    ''' </summary>
    Public Lst_ENTITIE As New List(Of String)
    Public Lst_HEADER As New List(Of String)
    Public Lst_BLOCK As New List(Of String)
    Public Lst_OBJECT As New List(Of String)
    ''' <summary>
    ''' Vertices of the top line (TP) and the low line (LW). The type ("ARC" or "LINE") and bulge at
    ''' index k describe the segment from vertex k to vertex k+1, so the last entry of Typ and D is
    ''' a placeholder that no loop reads.
    ''' </summary>
    Public Lst_TPPtX As New List(Of Double)
    Public Lst_TPPtY As New List(Of Double)
    Public Lst_LWPtX As New List(Of Double)
    Public Lst_LWPtY As New List(Of Double)
    Public Lst_TPPt_Typ As New List(Of String)
    Public Lst_LWPt_Typ As New List(Of String)
    Public Lst_TPPt_D As New List(Of Double)
    Public Lst_LWPt_D As New List(Of Double)
    ''' <summary>
    ''' Sample points on the top line (TPXn, TPYn) and the probe end for each sample (LWXn, LWYn).
    ''' The LW lists hold probe ends, not points on the low line.
    ''' </summary>
    Public Lst_TPXn As New List(Of Double)
    Public Lst_TPYn As New List(Of Double)
    Public Lst_LWXn As New List(Of Double)
    Public Lst_LWYn As New List(Of Double)
    ''' <summary>
    ''' Accepted pairs in sample order: a point on the top line (TP) and its crossing on the low
    ''' line (LW). Every writer draws from these.
    ''' </summary>
    Public Lst_TPXxi As New List(Of Double)
    Public Lst_TPYyi As New List(Of Double)
    Public Lst_LWXxi As New List(Of Double)
    Public Lst_LWYyi As New List(Of Double)
    ''' <summary>
    ''' Handle values from the header and objects text, sorted ascending, so the last element is the
    ''' largest and new handles are numbered above it.
    ''' </summary>
    Public Lst_HANDEL As New List(Of Double)
    ''' <summary>
    ''' One shared geometry helper that every calculation here calls.
    ''' </summary>
    Private coord As New Class_coord

    '////////////////////////////////////////////////////////////////////////////
    '/ 点DXF出力（　）
    '////////////////////////////////////////////////////////////////////////////
    Public Sub Pline_DXFout()
        'オブジェクトのDXF出力が行われた場合の処理（2004.08.23サブルーチン化）
        Err1 = 0
        ' Normal exits leave Err1 at 0; only a runtime error reaches L0 and sets it.
        On Error GoTo L0
        Call com_Acad()
        ' Both checks exit without touching cancel1, so it keeps its value from an earlier run.
        If Acad.procName = "" Then
            MessageBox.Show("AutoCADが起動していません", "警告", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If Acad.dwgName = "" Then   'カレントドキュメントがあるかチェック
            MessageBox.Show("図面が開かれていません。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Brings the CAD process to the front so that the commands sent next reach it.
        Call AppActivate(Acad.proId)
        ' Fixed name beside the executable; the readers and DXF_Mkei all use this path, so each
        ' export replaces the previous file.
        DXFout_name = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & "\temp.dxf"

        Call CommandWaited()

        ' Requests the export in DXF release "2000" form with the "Single" selection mode;
        ' Make_polyDXFout uses "Last" instead.
        Call DXFout_S_Re("2000", "Single", 16)

        ' A zero result from GetDXF marks the run as cancelled; any other value clears the cancel
        ' flag.
        If GetDXF = 0 Then
            cancel1 = 1
            Exit Sub
        Else
            cancel1 = 0
            Exit Sub
        End If
L0:
        Beep()
        Err1 = MsgBox("予期せぬエラーが発生しました、データの取得を中断します。" & vbCr & "ご迷惑をおかけして申し訳ございません。エラー「1」", MsgBoxStyle.Question, "エラーが発生しました")

    End Sub

    ''' <summary>
    ''' Reads temp.dxf for the top line: it skips to the "ENTITIES" line, then copies every
    ''' following line into Lst_Top up to and including "ENDSEC". Lst_Top is first sized to the
    ''' file's whole line count, so the copy cannot run past its end, and it is then shrunk to what
    ''' was read. Errors set Err2.
    ''' </summary>
    Public Sub top_Listup() 'top線dxfをListBox1にする（2004.09.05上下分割）
        Err2 = 0
        On Error GoTo L0
        Dim TextLine As String
        Dim I As Integer

        Dim objReader As StreamReader
        '行おきに行う
        ReDim Lst_Top(UBound(System.IO.File.ReadAllLines(DXFout_name, Enc)))

        objReader = New StreamReader(DXFout_name, Enc)
        ' Left compares a prefix of the untrimmed line, so the first line that begins with
        ' "ENTITIES" ends the skip.
        Do While objReader.Peek() <> -1     'ファイル終端まで繰り返し
            TextLine = objReader.ReadLine()  '1行読み込み

            If Left(TextLine, 8) = "ENTITIES" Then
                Exit Do
            End If
        Loop
        TopCnt = 0
        ' The ENDSEC line is stored before the loop stops, so it becomes the last element.
        Do While objReader.Peek() <> -1     'ファイル終端まで繰り返し
            TextLine = objReader.ReadLine()
            Lst_Top(TopCnt) = TextLine
            TopCnt = TopCnt + 1
            If Left(TextLine, 6) = "ENDSEC" Then Exit Do
        Loop
        ' Example: 50 lines copied leave TopCnt 49, the index of the ENDSEC line, and Lst_Top
        ' keeps elements 0 to 49.
        TopCnt = TopCnt - 1
        ReDim Preserve Lst_Top(TopCnt)

        objReader.Close()
        objReader = Nothing

        '点種類
        For I = 0 To TopCnt
            ' Only even indices hold group codes. The section normally opens with code 0 at index
            ' 0, so LINETYPE becomes Lst_Top(1), the first entity's type, and the loop stops at
            ' once.
            If I Mod 2 <> 1 Then
                If Trim(Lst_Top(I)) = "0" Then
                    LINETYPE = Trim(Lst_Top(I + 1))
                    Exit For
                Else
                    LINETYPE = ""
                End If
            End If
        Next I

        Exit Sub
L0:
        Beep()
        Err2 = MsgBox("予期せぬエラーが発生しました、データの取得を中断します。" & vbCr & "ご迷惑をおかけして申し訳ございません。エラー「2」", MsgBoxStyle.Question, "エラーが発生しました")

    End Sub
    ''' <summary>
    ''' Reads temp.dxf for the low line, like top_Listup, and also splits the rest of the file.
    ''' Every line up to "ENTITIES" goes to Lst_HEADER, the entities section to Lst_Low, and
    ''' everything after ENDSEC through EOF to Lst_OBJECT. Those two lists are later written back
    ''' unchanged by DXF_Mkei, so the output inherits this export's header and objects. Failures
    ''' share Err2 with top_Listup.
    ''' </summary>
    Public Sub low_Listup() 'low線dxfをListBox1にする（2004.09.05上下分割）
        Err2 = 0
        On Error GoTo L0
        Dim TextLine As String
        Dim i As Integer

        Dim objReader As StreamReader
        '行おきに行う
        ReDim Lst_Low(UBound(System.IO.File.ReadAllLines(DXFout_name, Enc)))

        Lst_ENTITIE.Clear()
        Lst_HEADER.Clear()
        Lst_OBJECT.Clear()
        LowCnt = 0

        objReader = New StreamReader(DXFout_name, Enc)
        Do While objReader.Peek() <> -1     'ファイル終端まで繰り返し
            TextLine = objReader.ReadLine()  '1行読み込み
            ' The line is stored before the test, so Lst_HEADER ends with "SECTION", "2",
            ' "ENTITIES" preceded by their 0 code. DXF_Mkei depends on exactly those last lines.
            Lst_HEADER.Add(TextLine)
            If Left(TextLine, 8) = "ENTITIES" Then
                Exit Do
            End If
        Loop

        Do While objReader.Peek() <> -1     'ファイル終端まで繰り返し
            TextLine = objReader.ReadLine()
            Lst_Low(LowCnt) = TextLine
            LowCnt = LowCnt + 1
            If Left(TextLine, 6) = "ENDSEC" Then Exit Do
        Loop

        LowCnt = LowCnt - 1
        ReDim Preserve Lst_Low(LowCnt)

        ' Continues from where the entities loop stopped, so Lst_OBJECT starts after the entities'
        ' ENDSEC.
        Do While objReader.Peek() <> -1     'ファイル終端まで繰り返し
            TextLine = objReader.ReadLine()
            Lst_OBJECT.Add(TextLine)
            If Left(TextLine, 3) = "EOF" Then Exit Do
        Loop

        objReader.Close()
        objReader = Nothing

        '点種類
        For i = 0 To LowCnt
            If i Mod 2 <> 1 Then
                If Trim(Lst_Low(i)) = "0" Then
                    LINETYPE = Trim(Lst_Low(i + 1))
                    Exit For
                Else
                    LINETYPE = ""
                End If
            End If
        Next i

        Exit Sub
L0:
        Beep()
        Err2 = MsgBox("予期せぬエラーが発生しました、データの取得を中断します。" & vbCr & "ご迷惑をおかけして申し訳ございません。エラー「2」", MsgBoxStyle.Question, "エラーが発生しました")

    End Sub

    ''' <summary>
    ''' Cuts Lst_Top down to the vertex data. It expects each vertex as 10, X, 20, Y, optionally
    ''' followed by 42 and a bulge, which is the layout top_length, Plan_TPcal and Plan_LWcal read
    ''' by fixed offsets from each 10.
    ''' </summary>
    Public Sub top_datalist() 'DXF文字列を必要なデータにしあげる工程（2004.09.05上下分割）
        Dim I As Integer
        Dim LNum As Integer
        Err3 = 0
        On Error GoTo L0

        ReDim Lst_TopData(TopCnt)
        TopDataCnt = 0
        ' Index 1 is the value after the first 0 code, the entity type.
        objTYPE = Lst_Top(1)    'オブジェクト名を得る

        ' The loop starts at 1 but tests only even indices, so index 2 is checked first. If no 10
        ' is found, LNum stays 0 and the copy starts at the beginning.
        For i = 1 To TopCnt
            If i Mod 2 <> 1 Then
                If Trim(Lst_Top(i)) = "10" Then
                    LNum = i
                    Exit For
                End If
            End If
        Next i

        ' TopCnt is the ENDSEC index and TopCnt-1 its 0 code, so stopping at TopCnt-2 drops both.
        ' Example: TopCnt 49 and LNum 20 copy elements 20 to 47, 28 lines.
        For i = LNum To TopCnt - 2
            Lst_TopData(TopDataCnt) = Lst_Top(i)
            TopDataCnt = TopDataCnt + 1
        Next i

        ' TopDataCnt becomes the highest index in Lst_TopData, which the loops below use as their
        ' upper bound.
        TopDataCnt = TopDataCnt - 1
        ReDim Preserve Lst_TopData(TopDataCnt)

        Exit Sub
L0:
        Beep()
        Err3 = MsgBox("予期せぬエラーが発生しました、データの取得を中断します。" & vbCr & "ご迷惑をおかけして申し訳ございません。エラー「3」", MsgBoxStyle.Question, "エラーが発生しました")

    End Sub
    ''' <summary>
    ''' Same cut as top_datalist, applied to Lst_Low; it overwrites objTYPE and shares Err3.
    ''' </summary>
    Public Sub low_datalist() 'DXF文字列を必要なデータにしあげる工程（2004.09.05上下分割）
        Dim I As Integer
        Dim LNum As Integer
        Err3 = 0
        On Error GoTo L0

        ReDim Lst_LowData(LowCnt)
        LowDataCnt = 0
        objTYPE = Lst_Low(1)    'オブジェクト名を得る

        For i = 1 To LowCnt
            If i Mod 2 <> 1 Then
                If Trim(Lst_Low(i)) = "10" Then
                    LNum = i
                    Exit For
                End If
            End If
        Next i

        For i = LNum To LowCnt - 2
            Lst_LowData(LowDataCnt) = Lst_Low(i)
            LowDataCnt = LowDataCnt + 1
        Next i

        LowDataCnt = LowDataCnt - 1
        ReDim Preserve Lst_LowData(LowDataCnt)

        Exit Sub
L0:
        Beep()
        Err3 = MsgBox("予期せぬエラーが発生しました、データの取得を中断します。" & vbCr & "ご迷惑をおかけして申し訳ございません。エラー「3」", MsgBoxStyle.Question, "エラーが発生しました")
    End Sub

    ''' <summary>
    ''' Walks the top vertices segment by segment and rebuilds Lst_TPPtX, Lst_TPPtY, Lst_TPPt_Typ
    ''' and Lst_TPPt_D for Plan_TPcal2. It also stores each segment length in Lst_TopLL and their
    ''' sum in Ans_TPL. It has no On Error, so a failure goes to the caller and Err5 stays 0.
    ''' </summary>
    Public Sub top_length()
        Err5 = 0
        Dim i As Integer
        Dim LX_1 As Double, LY_1 As Double
        Dim LX_2 As Double, LY_2 As Double
        Dim Bow As Double, M_tmp As Double
        Dim WK_tmp As Double


        ReDim Lst_TopLL(TopDataCnt)
        TopLLCnt = 0
        Lst_TPPtX.Clear()
        Lst_TPPtY.Clear()
        Lst_TPPt_Typ.Clear()
        Lst_TPPt_D.Clear()
        Ans_TPL = 0.0#

        ' Stopping at TopDataCnt-7 keeps the last vertex from starting a segment. Example: three
        ' plain vertices fill indices 0 to 11, so the bound is 4; the passes at 0 and 4 start the
        ' two segments, and index 8 is never reached.
        For i = 0 To TopDataCnt - 7
            If i Mod 2 <> 1 Then
                If Trim(Lst_TopData(i)) = "10" Then
                    LX_1 = Val(Lst_TopData(i + 1))
                    LY_1 = Val(Lst_TopData(i + 3))
                    Lst_TPPtX.Add(LX_1)
                    Lst_TPPtY.Add(LY_1)
                    ' With a bulge, the next vertex sits 6 lines later (42, bulge, 10, X, 20, Y);
                    ' without one it sits 4 lines later. The offsets read X and Y at +7/+9 or
                    ' +5/+7 for that reason.
                    If Trim(Lst_TopData(i + 4)) = "42" Then
                        LX_2 = Val(Lst_TopData(i + 7))
                        LY_2 = Val(Lst_TopData(i + 9))
                        Bow = Val(Lst_TopData(i + 5))
                        ' The value from Arc_CV_R is passed on to Arc_dist, and the result counts
                        ' as this segment's length.
                        M_tmp = coord.Arc_CV_R(Bow, LX_1, LY_1, LX_2, LY_2)
                        WK_tmp = coord.Arc_dist(M_tmp, LX_1, LY_1, LX_2, LY_2, Bow)
                        Lst_TPPt_Typ.Add("ARC")
                        Lst_TPPt_D.Add(Bow)
                    Else
                        LX_2 = Val(Lst_TopData(i + 5))
                        LY_2 = Val(Lst_TopData(i + 7))
                        WK_tmp = coord.line_dist(LX_1, LY_1, LX_2, LY_2)
                        Lst_TPPt_Typ.Add("LINE")
                        Lst_TPPt_D.Add(0.0#)
                    End If
                    Lst_TopLL(TopLLCnt) = WK_tmp
                    TopLLCnt = TopLLCnt + 1
                    Ans_TPL = Ans_TPL + WK_tmp
                End If
            End If
        Next i
        ' The loop stores only segment starts, so the end of the last segment is added here as a
        ' placeholder LINE entry with bulge 0.
        Lst_TPPtX.Add(LX_2)
        Lst_TPPtY.Add(LY_2)
        Lst_TPPt_Typ.Add("LINE")
        Lst_TPPt_D.Add(0.0#)

        ' Example: two segments leave TopLLCnt 1 and Lst_TopLL with elements 0 and 1.
        TopLLCnt = TopLLCnt - 1
        ReDim Preserve Lst_TopLL(TopLLCnt)

    End Sub
    ''' <summary>
    ''' Mirrors top_length for the low line and fills the Lst_LWPt lists and Ans_LWL, which
    ''' Plan_TPcal2's crossing search needs. Unlike top_length, a failure here is caught and sets
    ''' Err5.
    ''' </summary>
    Public Sub low_length()
        Dim i As Integer
        Dim LX_1 As Double, LY_1 As Double
        Dim LX_2 As Double, LY_2 As Double
        Dim Bow As Double, m_tmp As Double
        Dim WK_tmp As Double
        Err5 = 0
        On Error GoTo L0

        ReDim Lst_LowLL(LowDataCnt)
        LowLLCnt = 0
        Lst_LWPtX.Clear()
        Lst_LWPtY.Clear()
        Lst_LWPt_Typ.Clear()
        Lst_LWPt_D.Clear()
        Ans_LWL = 0.0#

        For i = 0 To LowDataCnt - 7
            If i Mod 2 <> 1 Then
                If Trim(Lst_LowData(i)) = "10" Then
                    LX_1 = Val(Lst_LowData(i + 1))
                    LY_1 = Val(Lst_LowData(i + 3))
                    Lst_LWPtX.Add(LX_1)
                    Lst_LWPtY.Add(LY_1)
                    If Trim(Lst_LowData(i + 4)) = "42" Then
                        LX_2 = Val(Lst_LowData(i + 7))
                        LY_2 = Val(Lst_LowData(i + 9))
                        Bow = Val(Lst_LowData(i + 5))
                        m_tmp = coord.Arc_CV_R(Bow, LX_1, LY_1, LX_2, LY_2)
                        WK_tmp = coord.Arc_dist(m_tmp, LX_1, LY_1, LX_2, LY_2, Bow)
                        Lst_LWPt_Typ.Add("ARC")
                        Lst_LWPt_D.Add(Bow)
                    Else
                        LX_2 = Val(Lst_LowData(i + 5))
                        LY_2 = Val(Lst_LowData(i + 7))
                        WK_tmp = coord.line_dist(LX_1, LY_1, LX_2, LY_2)
                        Lst_LWPt_Typ.Add("LINE")
                        Lst_LWPt_D.Add(0.0#)
                    End If
                    Lst_LowLL(LowLLCnt) = WK_tmp
                    LowLLCnt = LowLLCnt + 1
                    Ans_LWL = Ans_LWL + WK_tmp
                End If
            End If
        Next i

        Lst_LWPtX.Add(LX_2)
        Lst_LWPtY.Add(LY_2)
        Lst_LWPt_Typ.Add("LINE")
        Lst_LWPt_D.Add(0.0#)

        LowLLCnt = LowLLCnt - 1
        ReDim Preserve Lst_LowLL(LowLLCnt)
        Exit Sub
L0:
        Beep()
        Err5 = MsgBox("予期せぬエラーが発生しました、データの取得を中断します。" & vbCr & "ご迷惑をおかけして申し訳ございません。エラー「5」", MsgBoxStyle.Question, "エラーが発生しました")
    End Sub

    ''' <summary>
    ''' Places samples along the top line at a fixed spacing, which is half of the chosen pitch. For
    ''' each sample it stores the point and a probe end in the Lst_TPXn and Lst_LWXn lists. Distance
    ''' runs continuously across segments, and each segment is sampled with either the arc or the
    ''' line routine. Plan_LWcal then looks for crossings using these probes.
    ''' </summary>
    Public Sub Plan_TPcal()
        Err6 = 0
        On Error GoTo L0

        Dim SKIP As Double, SKIP2 As Double, i As Integer, l As Integer
        Dim LX_1 As Double, LY_1 As Double
        Dim LX_2 As Double, LY_2 As Double
        Dim M_tmp As Double, Bow As Double, KD As Double
        Dim ibowt As Double, Lw_tmp As Double
        Dim TPTs As Double

        TPTs = 0.0#
        Lw_tmp = 0.0#
        Dim siteirep As Integer
        '''''''''''''''''''''''''''''''''
        '/ピッチの割り出し（1/2サイク
        '''''''''''''''''''''''''''''''''
        If Form_main.Opt_pit.Checked = True Then
            If Form_main.Opt_keikaku.Checked = True Then
                SKIP = Val(Form_main.Cbo_TPB.Text)
                SKIP = SKIP / 2
            Else
                SKIP = Val(Form_main.Cbo_pit.Text)
                SKIP = SKIP / 2
            End If
        ElseIf Form_main.Opt_bunkatu.Checked = True Then
            If Form_main.Opt_keikaku.Checked = True Then
                ' Example: Ans_TPL 25 and a count of 4 give 6.25, and rounding to LUPREC 1 away
                ' from zero gives 6.3, so samples fall every 3.15. A text that is not a number
                ' raises an error and goes to L0.
                SKIP = Ans_TPL / Form_main.Cbo_bunkatu.Text
                SKIP = System.Math.Round(SKIP, CInt(LUPREC), MidpointRounding.AwayFromZero)
                ' The rounded pitch is written back to Cbo_TPB, because Plan_TPcal2 and the
                ' writers read their pitch or width from that box.
                Form_main.Cbo_TPB.Text = CStr(SKIP)
                SKIP = SKIP / 2
            Else
                SKIP = Ans_TPL / Form_main.Cbo_bunkatu.Text
                SKIP = System.Math.Round(SKIP, CInt(LUPREC), MidpointRounding.AwayFromZero)
                Form_main.Cbo_TPB.Text = CStr(SKIP)
                SKIP = SKIP / 2
            End If
        End If
        ' An empty or zero pitch never moves the samples along, so it ends in L0 too.
        If SKIP <= 0 Then GoTo L0
        siteirep = 0
        ' Probes are at least 1 unit long; from a pitch of 2 upward they are as long as the
        ' spacing itself.
        If SKIP <= 1 Then
            SKIP2 = 1
        Else
            SKIP2 = SKIP
        End If
        Lst_TPXn.Clear()
        Lst_TPYn.Clear()
        Lst_LWXn.Clear()
        Lst_LWYn.Clear()

        ' Same vertex walk and bound as top_length. TPTs holds the distance to this segment's
        ' start and Lw_tmp the distance to its end.
        For i = 0 To TopDataCnt - 7
            If i Mod 2 <> 1 Then
                If Trim(Lst_TopData(i)) = "10" Then
                    TPTs = Lw_tmp
                    LX_1 = Val(Lst_TopData(i + 1))
                    LY_1 = Val(Lst_TopData(i + 3))
                    If Trim(Lst_TopData(i + 4)) = "42" Then
                        LX_2 = Val(Lst_TopData(i + 7))
                        LY_2 = Val(Lst_TopData(i + 9))
                        Bow = Val(Lst_TopData(i + 5))
                        M_tmp = coord.Arc_CV_R(Bow, LX_1, LY_1, LX_2, LY_2)
                        ibowt = coord.Arc_dist(M_tmp, LX_1, LY_1, LX_2, LY_2, Bow)
                        '''曲点面積の割り出し（Jun 2004
                        '''''''''''''''''''''''''''''''''
                        '/縁石面の曲頂点の割り出し（10
                        '''''''''''''''''''''''''''''''''
                        If Math.Abs(Bow) <= 1 Then
                            If Bow < 0 Then
                                KD = 1
                            Else
                                KD = -1
                            End If
                            l = 1
                        ElseIf Math.Abs(Bow) > 1 Then
                            If Bow < 0 Then
                                KD = -1
                            Else
                                KD = 1
                            End If
                            l = -1
                        Else
                            KD = 1
                            l = 1
                        End If
                        Lw_tmp = TPTs + ibowt
                        ' siteirep counts samples across all segments, and TPTs is the running
                        ' length at this segment's start. Spacing therefore continues over
                        ' vertices. Example: with SKIP 2.5 and a first segment 6 long, samples
                        ' fall at 0, 2.5 and 5. The next one, at 7.5, lands 1.5 into the second
                        ' segment. SKIP is positive here, because with 0 the sample position never
                        ' passes the segment end and the loop does not finish.
                        Do While Lw_tmp >= SKIP * siteirep
                            ' The three calls pass identical arguments; only the final mode
                            ' changes, giving x, y and the angle.
                            TPXn = coord.arc_p2(LX_1, LY_1, LX_2, LY_2, M_tmp, KD, (SKIP * siteirep - TPTs) * l, Bow, 1)
                            TPYn = coord.arc_p2(LX_1, LY_1, LX_2, LY_2, M_tmp, KD, (SKIP * siteirep - TPTs) * l, Bow, 2)
                            TPTn = coord.arc_p2(LX_1, LY_1, LX_2, LY_2, M_tmp, KD, (SKIP * siteirep - TPTs) * l, Bow, 3)
                            ' The probe end lies SKIP2 from the sample along the angle TPTn.
                            ' Example: TPTn 0 and SKIP2 1 put it 1 unit in the +X direction.
                            LwXn = (System.Math.Cos(TPTn) * SKIP2) + TPXn
                            LwYn = (System.Math.Sin(TPTn) * SKIP2) + TPYn
                            siteirep = siteirep + 1
                            '書き込み
                            Lst_TPXn.Add(TPXn)
                            Lst_TPYn.Add(TPYn)
                            Lst_LWXn.Add(LwXn)
                            Lst_LWYn.Add(LwYn)
                        Loop
                        '''''''''''''''''''''''''''''''''
                        '/直線の縁石頂点の割り出し
                        '''''''''''''''''''''''''''''''''
                    Else
                        LX_2 = Val(Lst_TopData(i + 5))
                        LY_2 = Val(Lst_TopData(i + 7))
                        ibowt = coord.line_dist(LX_1, LY_1, LX_2, LY_2)
                        Lw_tmp = TPTs + ibowt
                        ' Because the test uses >=, a sample that lands exactly on a vertex is
                        ' taken at the end of this segment, and siteirep has already moved past it
                        ' when the next segment begins.
                        Do While Lw_tmp >= SKIP * siteirep
                            TPXn = coord.line_p(LX_1, LY_1, LX_2, LY_2, SKIP * siteirep - TPTs, 1)
                            TPYn = coord.line_p(LX_1, LY_1, LX_2, LY_2, SKIP * siteirep - TPTs, 2)
                            TPTn = coord.line_p(LX_1, LY_1, LX_2, LY_2, SKIP * siteirep - TPTs, 3)
                            LwXn = (System.Math.Cos(TPTn) * SKIP2) + TPXn
                            LwYn = (System.Math.Sin(TPTn) * SKIP2) + TPYn
                            siteirep = siteirep + 1
                            '書き込み
                            Lst_TPXn.Add(TPXn)
                            Lst_TPYn.Add(TPYn)
                            Lst_LWXn.Add(LwXn)
                            Lst_LWYn.Add(LwYn)
                        Loop
                    End If
                End If
            End If
        Next i

        Exit Sub
L0:
        Beep()
        Err6 = MsgBox("予期せぬエラーが発生しました、データの取得を中断します。" & vbCr & "ご迷惑をおかけして申し訳ございません。エラー「6」", MsgBoxStyle.Question, "エラーが発生しました")
    End Sub

    ''' <summary>
    ''' Places samples with a changing spacing. The first pass steps along the top line at half the
    ''' Cbo_TPB pitch until a probe crosses the low line, which gives the first sample. The second
    ''' pass starts there and, after each even-numbered sample, sets the next gap from NoriL's
    ''' distance to the crossing times the rate in Cbo_BWritu. It needs the vertex lists from
    ''' top_length and low_length, and it ends in L1 if no probe ever crosses.
    ''' </summary>
    Public Sub Plan_TPcal2()
        Err6 = 0
        On Error GoTo L1
        Dim SKIP As Double, SKIP2 As Double, I As Integer, l As Integer, H As Integer, N As Integer
        Dim LX_1 As Double, LY_1 As Double
        Dim LX_2 As Double, LY_2 As Double
        Dim M_tmp As Double, Bow As Double, KD As Double
        Dim ibowc As Double
        Dim TPTs As Double = 0.0#
        Dim Lwt_tmp As Double = 0.0#
        Dim ILW_l As Double, LWlx As Double, LWly As Double, ILw_tmp As Double, ilwbow As Double, ILW_KT As Double, tplw As Double, henkajop As Double
        Dim signko As String
        Dim henka As Double
        Dim tp_l As Double
        Dim tplw_st As Double
        Dim hitFlg As Boolean
        Dim I_st As Integer
        Dim siteirep As Short

        ' Rate that scales the crossing distance into the next pair of gaps.
        henkajop = Val(Form_main.Cbo_BWritu.Text)  '変化率

        ' In division mode this is the value Plan_TPcal wrote back, so that routine must have run
        ' first.
        SKIP = Val(Form_main.Cbo_TPB.Text)  'ピッチ固定
        SKIP = SKIP / 2
        N = 0
        If SKIP <= 1 Then
            SKIP2 = 1
        Else
            SKIP2 = SKIP
        End If
        Lst_TPXn.Clear()
        Lst_TPYn.Clear()
        Lst_LWXn.Clear()
        Lst_LWYn.Clear()

        tplw_st = 0.0#
        hitFlg = False
        ' First pass. N counts probes over the whole line, like siteirep in Plan_TPcal, so the
        ' spacing continues across vertices.
        For I = 0 To Lst_TPPtX.Count - 2
            ' TPTs carries the distance to the end of the previous segment, so Lwt_tmp is where
            ' this segment starts.
            Lwt_tmp = TPTs

            LX_1 = Lst_TPPtX(I)
            LY_1 = Lst_TPPtY(I)
            LX_2 = Lst_TPPtX(I + 1)
            LY_2 = Lst_TPPtY(I + 1)
            ILW_KT = 0.0#
            If Lst_TPPt_Typ(I) = "ARC" Then
                Bow = Lst_TPPt_D(I)
                M_tmp = coord.Arc_CV_R(Bow, LX_1, LY_1, LX_2, LY_2)
                ibowc = coord.Arc_dist(M_tmp, LX_1, LY_1, LX_2, LY_2, Bow)
                If Math.Abs(Bow) <= 1 Then
                    If Bow < 0 Then
                        KD = 1
                    Else
                        KD = -1
                    End If
                    l = 1
                ElseIf Math.Abs(Bow) > 1 Then
                    If Bow < 0 Then
                        KD = -1
                    Else
                        KD = 1
                    End If
                    l = -1
                Else
                    KD = 1
                    l = 1
                End If

                TPTs = Lwt_tmp + ibowc
                Do While TPTs >= SKIP * N
                    TPXn = coord.arc_p2(LX_1, LY_1, LX_2, LY_2, M_tmp, KD, (SKIP * N - Lwt_tmp) * l, Bow, 1)
                    TPYn = coord.arc_p2(LX_1, LY_1, LX_2, LY_2, M_tmp, KD, (SKIP * N - Lwt_tmp) * l, Bow, 2)
                    TPTn = coord.arc_p2(LX_1, LY_1, LX_2, LY_2, M_tmp, KD, (SKIP * N - Lwt_tmp) * l, Bow, 3)
                    LwXn = (System.Math.Cos(TPTn) * SKIP2) + TPXn
                    LwYn = (System.Math.Sin(TPTn) * SKIP2) + TPYn
                    ' Tests the probe against each low segment in order; the first nonzero NoriL
                    ' result stops the scan, and zero means no crossing.
                    For H = 0 To Lst_LWPtX.Count - 2
                        ILW_l = Lst_LWPtX(H)
                        LWlx = Lst_LWPtY(H)
                        ILw_tmp = Lst_LWPtX(H + 1)
                        LWly = Lst_LWPtY(H + 1)
                        ilwbow = Lst_LWPt_D(H)
                        signko = Lst_LWPt_Typ(H)
                        '''判定直線を使って交点を求める
                        ILW_KT = NoriL(TPXn, TPYn, LwXn, LwYn, ILW_l, LWlx, ILw_tmp, LWly, ilwbow, signko)

                        If ILW_KT <> 0.0 Then
                            Exit For
                        End If
                    Next H

                    If ILW_KT <> 0.0 Then
                        ' Offset of the first hit measured from the start of segment I; the second
                        ' pass starts there.
                        tplw_st = SKIP * N - Lwt_tmp
                        hitFlg = True
                        Exit Do
                    End If
                    ' Without a pitch the next probe would be this one again, so no crossing is
                    ' found.
                    If SKIP <= 0 Then GoTo L1

                    N = N + 1
                Loop
            Else
                ibowc = coord.line_dist(LX_1, LY_1, LX_2, LY_2)
                TPTs = Lwt_tmp + ibowc
                Do While TPTs >= SKIP * N
                    TPXn = coord.line_p(LX_1, LY_1, LX_2, LY_2, SKIP * N - Lwt_tmp, 1)
                    TPYn = coord.line_p(LX_1, LY_1, LX_2, LY_2, SKIP * N - Lwt_tmp, 2)
                    TPTn = coord.line_p(LX_1, LY_1, LX_2, LY_2, SKIP * N - Lwt_tmp, 3)
                    LwXn = (System.Math.Cos(TPTn) * SKIP2) + TPXn
                    LwYn = (System.Math.Sin(TPTn) * SKIP2) + TPYn

                    For H = 0 To Lst_LWPtX.Count - 2
                        ILW_l = Lst_LWPtX(H)
                        LWlx = Lst_LWPtY(H)
                        ILw_tmp = Lst_LWPtX(H + 1)
                        LWly = Lst_LWPtY(H + 1)
                        ilwbow = Lst_LWPt_D(H)
                        signko = Lst_LWPt_Typ(H)

                        ILW_KT = NoriL(TPXn, TPYn, LwXn, LwYn, ILW_l, LWlx, ILw_tmp, LWly, ilwbow, signko)

                        If ILW_KT <> 0.0 Then
                            Exit For
                        End If
                    Next H

                    If ILW_KT <> 0.0 Then
                        tplw_st = SKIP * N - Lwt_tmp
                        hitFlg = True
                        Exit Do
                    End If
                    If SKIP <= 0 Then GoTo L1

                    N = N + 1
                Loop
            End If
            If hitFlg Then
                I_st = I
                Exit For
            End If
        Next I
        ' ILW_KT is nonzero only when the first pass broke out on a hit; otherwise control falls
        ' through to the error at L1.
        If ILW_KT <> 0.0 Then
            TPTs = 0.0#
            tp_l = 0.0#
            ' tp_l and TPTs restart at 0 from segment I_st, so tplw, the sample position, is
            ' measured from that segment's start and tplw_st fits that scale.
            tplw = tplw_st
            ILW_KT = 0.0#
            siteirep = 0
            For I = I_st To Lst_TPPtX.Count - 2
                tp_l = TPTs
                LX_1 = Lst_TPPtX(I)
                LY_1 = Lst_TPPtY(I)
                LX_2 = Lst_TPPtX(I + 1)
                LY_2 = Lst_TPPtY(I + 1)
                If Lst_TPPt_Typ(I) = "ARC" Then
                    Bow = Lst_TPPt_D(I)
                    M_tmp = coord.Arc_CV_R(Bow, LX_1, LY_1, LX_2, LY_2)
                    ibowc = coord.Arc_dist(M_tmp, LX_1, LY_1, LX_2, LY_2, Bow)
                    If Math.Abs(Bow) <= 1 Then
                        If Bow < 0 Then
                            KD = 1
                        Else
                            KD = -1
                        End If
                        l = 1
                    ElseIf Math.Abs(Bow) > 1 Then
                        If Bow < 0 Then
                            KD = -1
                        Else
                            KD = 1
                        End If
                        l = -1
                    Else
                        KD = 1
                        l = 1
                    End If

                    TPTs = tp_l + ibowc
                    ' Each pass stores one sample, then moves tplw forward by half of henka until
                    ' the segment end is passed.
                    Do While TPTs >= tplw
                        TPXn = coord.arc_p2(LX_1, LY_1, LX_2, LY_2, M_tmp, KD, (tplw - tp_l) * l, Bow, 1)
                        TPYn = coord.arc_p2(LX_1, LY_1, LX_2, LY_2, M_tmp, KD, (tplw - tp_l) * l, Bow, 2)
                        TPTn = coord.arc_p2(LX_1, LY_1, LX_2, LY_2, M_tmp, KD, (tplw - tp_l) * l, Bow, 3)
                        LwXn = (System.Math.Cos(TPTn) * SKIP2) + TPXn
                        LwYn = (System.Math.Sin(TPTn) * SKIP2) + TPYn
                        '書き込み
                        Lst_TPXn.Add(TPXn)
                        Lst_TPYn.Add(TPYn)
                        Lst_LWXn.Add(LwXn)
                        Lst_LWYn.Add(LwYn)
                        ' The distance is measured only on even samples; odd samples reuse the
                        ' last henka, so each pair of gaps shares one measurement.
                        If siteirep Mod 2 = 0 Then
                            '変化率を求める
                            For H = 0 To Lst_LWPtX.Count - 2
                                ILW_l = Lst_LWPtX(H)
                                LWlx = Lst_LWPtY(H)
                                ILw_tmp = Lst_LWPtX(H + 1)
                                LWly = Lst_LWPtY(H + 1)
                                ilwbow = Lst_LWPt_D(H)
                                signko = Lst_LWPt_Typ(H)

                                ILW_KT = NoriL(TPXn, TPYn, LwXn, LwYn, ILW_l, LWlx, ILw_tmp, LWly, ilwbow, signko)
                                If ILW_KT <> 0.0 Then
                                    ' Example: a crossing 8 away with rate 0.5 gives henka 4, so
                                    ' the next two samples follow at steps of 2. A product of 0.6
                                    ' is raised to 1, giving steps of 0.5. Once set, henka is
                                    ' never below 1, so the loop always advances.
                                    henka = ILW_KT * henkajop
                                    If henka >= 1 Then Exit For
                                    henka = 1
                                    Exit For
                                End If
                            Next H
                        End If
                        ' henka starts at 0 and is set only when a crossing is found; if the first
                        ' sample finds none, the step would be 0, so the routine stops in L1.
                        If siteirep = 0 And henka = 0 Then GoTo L1
                        tplw = tplw + (henka / 2)
                        siteirep = siteirep + 1
                    Loop
                    '''''''''''''''''''''''''''''''''
                    '/直線の縁石頂点の割り出し
                    '''''''''''''''''''''''''''''''''
                Else
                    ibowc = coord.line_dist(LX_1, LY_1, LX_2, LY_2)
                    TPTs = tp_l + ibowc
                    Do While TPTs >= tplw
                        TPXn = coord.line_p(LX_1, LY_1, LX_2, LY_2, tplw - tp_l, 1)
                        TPYn = coord.line_p(LX_1, LY_1, LX_2, LY_2, tplw - tp_l, 2)
                        TPTn = coord.line_p(LX_1, LY_1, LX_2, LY_2, tplw - tp_l, 3)
                        LwXn = (System.Math.Cos(TPTn) * SKIP2) + TPXn
                        LwYn = (System.Math.Sin(TPTn) * SKIP2) + TPYn
                        '書き込み
                        Lst_TPXn.Add(TPXn)
                        Lst_TPYn.Add(TPYn)
                        Lst_LWXn.Add(LwXn)
                        Lst_LWYn.Add(LwYn)
                        If siteirep Mod 2 = 0 Then
                            '変化率を求める
                            For H = 0 To Lst_LWPtX.Count - 2
                                ILW_l = Lst_LWPtX(H)
                                LWlx = Lst_LWPtY(H)
                                ILw_tmp = Lst_LWPtX(H + 1)
                                LWly = Lst_LWPtY(H + 1)
                                ilwbow = Lst_LWPt_D(H)
                                signko = Lst_LWPt_Typ(H)

                                ILW_KT = NoriL(TPXn, TPYn, LwXn, LwYn, ILW_l, LWlx, ILw_tmp, LWly, ilwbow, signko)
                                If ILW_KT <> 0.0 Then
                                    henka = ILW_KT * henkajop
                                    If henka >= 1 Then Exit For
                                    henka = 1
                                    Exit For
                                End If
                            Next H
                        End If
                        If siteirep = 0 And henka = 0 Then GoTo L1
                        tplw = tplw + (henka / 2)
                        siteirep = siteirep + 1
                    Loop
                End If
            Next I
            Exit Sub
        End If
' Reached on a runtime error and also when the first pass found no crossing.
L1:
        Beep()
        Err6 = MsgBox("予期せぬエラーが発生しました、データの取得を中断します。" & vbCr & "ご迷惑をおかけして申し訳ございません。エラー「6」", MsgBoxStyle.Question, "エラーが発生しました")
    End Sub

    ''' <summary>
    ''' Pairs each sample with a crossing point on the low line. For every low segment it intersects
    ''' every sample's probe line with that segment and keeps the point only when it lies on the
    ''' segment and, if the distance filters are switched on, when the sample-to-crossing distance
    ''' is inside the allowed range. A later segment that also accepts a sample overwrites the
    ''' earlier pair. Accepted pairs are copied in sample order into Lst_TPXxi, Lst_TPYyi, Lst_LWXxi
    ''' and Lst_LWYyi.
    ''' </summary>
    Public Sub Plan_LWcal()
        Dim I As Integer, N As Integer
        Dim LX_1 As Double, LY_1 As Double
        Dim LX_2 As Double, LY_2 As Double
        Dim M_tmp As Double, Bow As Double
        Dim ibowc As Double
        Dim Lw_tmp As Double = 0.0#
        Dim Lwt_tmp As Double = 0.0#
        Dim TPXn As Double, TPYn As Double
        Dim LwXn As Double, LwYn As Double

        Dim TPXn2 As Double
        Dim TPYn2 As Double

        Dim distance As Double
        Dim TPLW_distance As Double
        Dim TPArc_distance As Double
        Dim LWArc_distance As Double
        Dim TPline_distance As Double
        Dim LWline_distance As Double

        Dim Subarc As Double
        Dim Subline As Double

        Dim henkain As Double
        Dim henka2 As Double

        Dim TPXxi As Double
        Dim TPYyi As Double

        N = 0
        Err7 = 0
        On Error GoTo L0

        ' Upper distance limit, never below 1.
        henkain = Val(Form_main.Cbo_henka.Text)
        If henkain < 1 Then
            henkain = 1
        Else
            henkain = henkain
        End If

        ' Lower distance limit, capped at the upper one. Example: limits 10 and 2 keep a distance
        ' of 5 and drop 1.5 and 12.
        henka2 = Val(Form_main.Cbo_henka2.Text)
        If henka2 >= henkain Then
            henka2 = henkain
        Else
            henka2 = henka2
        End If

        ' One slot per sample. flgx(N) becomes 1 once any segment accepts sample N and is never
        ' cleared afterwards.
        ReDim Ary_TPXxi(Lst_TPXn.Count - 1)
        ReDim Ary_TPYyi(Lst_TPXn.Count - 1)
        ReDim Ary_LWXxi(Lst_TPXn.Count - 1)
        ReDim Ary_LWYyi(Lst_TPXn.Count - 1)
        Dim flgx(Lst_TPXn.Count - 1) As Integer
        Lst_TPXxi.Clear()
        Lst_TPYyi.Clear()
        Lst_LWXxi.Clear()
        Lst_LWYyi.Clear()

        ' Same vertex walk, bound and offsets as low_length.
        For I = 0 To LowDataCnt - 7
            If I Mod 2 <> 1 Then
                If Trim(Lst_LowData(I)) = "10" Then

                    Lwt_tmp = Lw_tmp
                    LX_1 = Val(Lst_LowData(I + 1))
                    LY_1 = Val(Lst_LowData(I + 3))

                    If Trim(Lst_LowData(I + 4)) = "42" Then
                        LX_2 = Val(Lst_LowData(I + 7))
                        LY_2 = Val(Lst_LowData(I + 9))
                        Bow = Val(Lst_LowData(I + 5))
                        M_tmp = coord.Arc_CV_R(Bow, LX_1, LY_1, LX_2, LY_2)
                        ibowc = coord.Arc_dist(M_tmp, LX_1, LY_1, LX_2, LY_2, Bow)
                        ' Arc_Mxy modes 1 and 2 give the two values passed to arc_line_p alongside
                        ' M_tmp.
                        TPXn2 = coord.Arc_Mxy(Bow, LX_1, LY_1, LX_2, LY_2, 1)
                        TPYn2 = coord.Arc_Mxy(Bow, LX_1, LY_1, LX_2, LY_2, 2)
                        Lw_tmp = Lwt_tmp + ibowc
                        For N = 0 To Lst_TPXn.Count - 1
                            If flgx(N) < 1 Then flgx(N) = 0
                            TPXn = Lst_TPXn(N)
                            TPYn = Lst_TPYn(N)
                            LwXn = Lst_LWXn(N)
                            LwYn = Lst_LWYn(N)
                            ' arc_line_p returns two candidate points: modes 1 and 2 give one,
                            ' modes 3 and 4 the other.
                            LwXxi = coord.arc_line_p(TPXn, TPYn, LwXn, LwYn, TPXn2, TPYn2, M_tmp, 1)
                            LwYyi = coord.arc_line_p(TPXn, TPYn, LwXn, LwYn, TPXn2, TPYn2, M_tmp, 2)
                            TPXxi = coord.arc_line_p(TPXn, TPYn, LwXn, LwYn, TPXn2, TPYn2, M_tmp, 3)
                            TPYyi = coord.arc_line_p(TPXn, TPYn, LwXn, LwYn, TPXn2, TPYn2, M_tmp, 4)
                            ' Distance between the two candidates. When it is 0, the sample is not
                            ' stored for this arc.
                            TPLW_distance = coord.line_dist(TPXxi, TPYyi, LwXxi, LwYyi)

                            LWArc_distance = coord.Arc_dist(M_tmp, LX_1, LY_1, LwXxi, LwYyi, Bow)
                            TPArc_distance = coord.Arc_dist(M_tmp, LX_2, LY_2, LwXxi, LwYyi, Bow)
                            LWline_distance = coord.Arc_dist(M_tmp, LX_1, LY_1, TPXxi, TPYyi, Bow)
                            TPline_distance = coord.Arc_dist(M_tmp, LX_2, LY_2, TPXxi, TPYyi, Bow)

                            ' A candidate lies on the arc when its arc distances to both ends add
                            ' up to the arc length within 0.1. Example: arc length 10 with parts 4
                            ' and 6.05 gives 0.05, so that candidate is kept. When neither fits,
                            ' the bulge sign decides.
                            Subarc = System.Math.Abs(LWArc_distance + TPArc_distance - ibowc)
                            Subline = System.Math.Abs(LWline_distance + TPline_distance - ibowc)
                            If Subarc < 0.1 Then
                                LwXxi = LwXxi
                                LwYyi = LwYyi
                                LWArc_distance = LWArc_distance
                                TPArc_distance = TPArc_distance
                            ElseIf Subline < 0.1 Then
                                LwXxi = TPXxi
                                LwYyi = TPYyi
                                LWArc_distance = LWline_distance
                                TPArc_distance = TPline_distance
                            Else
                                If Bow > 0 Then
                                    LwXxi = LwXxi
                                    LwYyi = LwYyi
                                    LWArc_distance = LWArc_distance
                                    TPArc_distance = TPArc_distance
                                Else
                                    LwXxi = TPXxi
                                    LwYyi = TPYyi
                                    LWArc_distance = LWline_distance
                                    TPArc_distance = TPline_distance
                                End If
                            End If
                            ' Distance from the sample to the chosen crossing, which the limit
                            ' filters test.
                            distance = coord.line_dist(TPXn, TPYn, LwXxi, LwYyi)
                            ' Both arc distances within the arc length means the crossing lies on
                            ' this arc.
                            If ibowc >= LWArc_distance And ibowc >= TPArc_distance Then
                                If TPLW_distance <> 0 Then
                                    ' The four checkbox combinations select both limits, only the
                                    ' upper one, only the lower one, or no filter.
                                    If Form_main.Chk_henka.CheckState = CheckState.Checked And Form_main.Chk_henka2.CheckState = CheckState.Checked Then
                                        If henkain >= distance And henka2 < distance Then
                                            Ary_TPXxi(N) = TPXn
                                            Ary_TPYyi(N) = TPYn
                                            Ary_LWXxi(N) = LwXxi
                                            Ary_LWYyi(N) = LwYyi
                                            flgx(N) = 1
                                        End If
                                    ElseIf Form_main.Chk_henka.CheckState = CheckState.Checked And Form_main.Chk_henka2.CheckState = CheckState.Unchecked Then
                                        If henkain >= distance Then
                                            Ary_TPXxi(N) = TPXn
                                            Ary_TPYyi(N) = TPYn
                                            Ary_LWXxi(N) = LwXxi
                                            Ary_LWYyi(N) = LwYyi
                                            flgx(N) = 1
                                        End If
                                    ElseIf Form_main.Chk_henka.CheckState = CheckState.Unchecked And Form_main.Chk_henka2.CheckState = CheckState.Checked Then
                                        If henka2 < distance Then
                                            Ary_TPXxi(N) = TPXn
                                            Ary_TPYyi(N) = TPYn
                                            Ary_LWXxi(N) = LwXxi
                                            Ary_LWYyi(N) = LwYyi
                                            flgx(N) = 1
                                        End If
                                    ElseIf Form_main.Chk_henka.CheckState = CheckState.Unchecked And Form_main.Chk_henka2.CheckState = CheckState.Unchecked Then
                                        Ary_TPXxi(N) = TPXn
                                        Ary_TPYyi(N) = TPYn
                                        Ary_LWXxi(N) = LwXxi
                                        Ary_LWYyi(N) = LwYyi
                                        flgx(N) = 1
                                    End If
                                End If
                            Else
                                ' On arcs larger than a semicircle, a crossing that fails the
                                ' on-arc test is still accepted, under the same filters.
                                If Math.Abs(Bow) > 1 Then
                                    If TPLW_distance <> 0 Then
                                        If Form_main.Chk_henka.CheckState = CheckState.Checked And Form_main.Chk_henka2.CheckState = CheckState.Checked Then
                                            If henkain >= distance And henka2 < distance Then
                                                Ary_TPXxi(N) = TPXn
                                                Ary_TPYyi(N) = TPYn
                                                Ary_LWXxi(N) = LwXxi
                                                Ary_LWYyi(N) = LwYyi
                                                flgx(N) = 1
                                            End If
                                        ElseIf Form_main.Chk_henka.CheckState = CheckState.Checked And Form_main.Chk_henka2.CheckState = CheckState.Unchecked Then
                                            If henkain >= distance Then
                                                Ary_TPXxi(N) = TPXn
                                                Ary_TPYyi(N) = TPYn
                                                Ary_LWXxi(N) = LwXxi
                                                Ary_LWYyi(N) = LwYyi
                                                flgx(N) = 1
                                            End If
                                        ElseIf Form_main.Chk_henka.CheckState = CheckState.Unchecked And Form_main.Chk_henka2.CheckState = CheckState.Checked Then
                                            If henka2 < distance Then
                                                Ary_TPXxi(N) = TPXn
                                                Ary_TPYyi(N) = TPYn
                                                Ary_LWXxi(N) = LwXxi
                                                Ary_LWYyi(N) = LwYyi
                                                flgx(N) = 1
                                            End If
                                        ElseIf Form_main.Chk_henka.CheckState = CheckState.Unchecked And Form_main.Chk_henka2.CheckState = CheckState.Unchecked Then
                                            Ary_TPXxi(N) = TPXn
                                            Ary_TPYyi(N) = TPYn
                                            Ary_LWXxi(N) = LwXxi
                                            Ary_LWYyi(N) = LwYyi
                                            flgx(N) = 1
                                        End If
                                    End If
                                End If
                            End If
                        Next N
                    Else
                        LX_2 = Val(Lst_LowData(I + 5))
                        LY_2 = Val(Lst_LowData(I + 7))
                        ibowc = coord.line_dist(LX_1, LY_1, LX_2, LY_2)
                        Lw_tmp = Lwt_tmp + ibowc
                        For N = 0 To Lst_TPXn.Count - 1
                            ' Resets only slots that are not yet accepted, so an accepted sample
                            ' stays accepted while later segments may overwrite its points.
                            If flgx(N) < 1 Then flgx(N) = 0
                            TPXn = Lst_TPXn(N)
                            TPYn = Lst_TPYn(N)
                            LwXn = Lst_LWXn(N)
                            LwYn = Lst_LWYn(N)
                            ' Meeting point of the segment's line with the probe's line.
                            LwXxi = coord.twoline_p(LX_1, LY_1, LX_2, LY_2, TPXn, TPYn, LwXn, LwYn, 1)
                            LwYyi = coord.twoline_p(LX_1, LY_1, LX_2, LY_2, TPXn, TPYn, LwXn, LwYn, 2)
                            LWline_distance = coord.line_dist(LX_1, LY_1, LwXxi, LwYyi)
                            LWArc_distance = coord.line_dist(LX_2, LY_2, LwXxi, LwYyi)
                            distance = coord.line_dist(TPXn, TPYn, LwXxi, LwYyi)
                            ' The point is on the segment when neither end is farther from it than
                            ' the segment length. Example: length 10 with distances 3 and 7
                            ' passes; 12 and 2 fails.
                            If ibowc >= LWline_distance And ibowc >= LWArc_distance Then
                                If Form_main.Chk_henka.CheckState = CheckState.Checked And Form_main.Chk_henka2.CheckState = CheckState.Checked Then
                                    If henkain >= distance And henka2 < distance Then
                                        Ary_TPXxi(N) = TPXn
                                        Ary_TPYyi(N) = TPYn
                                        Ary_LWXxi(N) = LwXxi
                                        Ary_LWYyi(N) = LwYyi
                                        flgx(N) = 1
                                    End If
                                ElseIf Form_main.Chk_henka.CheckState = CheckState.Checked And Form_main.Chk_henka2.CheckState = CheckState.Unchecked Then
                                    If henkain >= distance Then
                                        Ary_TPXxi(N) = TPXn
                                        Ary_TPYyi(N) = TPYn
                                        Ary_LWXxi(N) = LwXxi
                                        Ary_LWYyi(N) = LwYyi
                                        flgx(N) = 1
                                    End If
                                ElseIf Form_main.Chk_henka.CheckState = CheckState.Unchecked And Form_main.Chk_henka2.CheckState = CheckState.Checked Then
                                    If henka2 < distance Then
                                        Ary_TPXxi(N) = TPXn
                                        Ary_TPYyi(N) = TPYn
                                        Ary_LWXxi(N) = LwXxi
                                        Ary_LWYyi(N) = LwYyi
                                        flgx(N) = 1
                                    End If
                                ElseIf Form_main.Chk_henka.CheckState = CheckState.Unchecked And Form_main.Chk_henka2.CheckState = CheckState.Unchecked Then
                                    Ary_TPXxi(N) = TPXn
                                    Ary_TPYyi(N) = TPYn
                                    Ary_LWXxi(N) = LwXxi
                                    Ary_LWYyi(N) = LwYyi
                                    flgx(N) = 1
                                End If
                            End If
                        Next N
                    End If
                End If
            End If
        Next I

        ' Copies only accepted samples into the output lists, keeping their order.
        For N = 0 To Lst_TPXn.Count - 1
            If flgx(N) = 1 Then
                Lst_TPXxi.Add(Ary_TPXxi(N))
                Lst_TPYyi.Add(Ary_TPYyi(N))
                Lst_LWXxi.Add(Ary_LWXxi(N))
                Lst_LWYyi.Add(Ary_LWYyi(N))
            End If
        Next N

        Exit Sub
L0:
        Beep()
        Err7 = MsgBox("予期せぬエラーが発生しました、データの取得を中断します。" & vbCr & "ご迷惑をおかけして申し訳ございません。エラー「7」", MsgBoxStyle.Question, "エラーが発生しました")
    End Sub

    Public Sub CAD_setei() 'CAD設定項目の自動取り込み
        Dim I As Integer
        Err4 = 0
        On Error GoTo L0

        For I = 0 To Lst_HEADER.Count - 1
            If I Mod 2 = 1 Then
                If Trim(Lst_HEADER(I)) = "$CLAYER" Then
                    CLAYER = Trim(Lst_HEADER(I + 2))
                End If
                If Trim(Lst_HEADER(I)) = "$CELTYPE" Then
                    CELTYPE = Trim(Lst_HEADER(I + 2))
                End If
                If Trim(Lst_HEADER(I)) = "$CECOLOR" Then
                    CECOLOR = Trim(Lst_HEADER(I + 2))
                End If
                If Trim(Lst_HEADER(I)) = "$LUNITS" Then
                    LUNITS = Trim(Lst_HEADER(I + 2))
                End If
                If Trim(Lst_HEADER(I)) = "$LUPREC" Then
                    LUPREC = Trim(Lst_HEADER(I + 2))
                End If
                If Trim(Lst_HEADER(I)) = "$ANGBASE" Then
                    ANGBASE = Trim(Lst_HEADER(I + 2))
                End If
                If Trim(Lst_HEADER(I)) = "$ANGDIR" Then
                    ANGDIR = Trim(Lst_HEADER(I + 2))
                End If
                If Trim(Lst_HEADER(I)) = "$AUNITS" Then
                    AUNITS = Trim(Lst_HEADER(I + 2))
                End If
                If Trim(Lst_HEADER(I)) = "$AUPREC" Then
                    AUPREC = Trim(Lst_HEADER(I + 2))
                End If
            End If
        Next I

        ' GetVariable leaves its answer in System_text, which is read right after the call.
        GetVariable("CELWEIGHT")
        CELWEIGHT = System_text
        '''''''''''''''''''''''''''''''''''''''''''
        Exit Sub
L0:
        Beep()
        Err4 = MsgBox("予期せぬエラーが発生しました、データの取得を中断します。" & vbCr & "ご迷惑をおかけして申し訳ございません。エラー「4」", MsgBoxStyle.Question, "エラーが発生しました")

    End Sub

    ''' <summary>
    ''' Builds pChar from random characters chosen from the digits 0–9 and the letters A–F.
    ''' </summary>
    Public Sub make_ransu() 'マルチテキスト用の文字形成

        Dim i As Integer, j As Integer
        Dim intWork(0 To 35) As String
        Dim intMin As Integer
        intMin = 1
        max = 1
        pChar = "" 'Chara内容の私用
        Randomize()       '実行日時を乱数に用いる
        ' With intMin and max both 1, this evaluates to CInt(1 + 0 + 1), so i is 2 and pChar
        ' always gets two characters.
        i = CInt(intMin + Rnd() * (max - intMin) + intMin)

        For j = 0 To 9
            intWork(j) = CStr(j)           '数字
        Next j

        For j = 1 To 6
            intWork(j + 9) = Chr(j + 64)   '文字
        Next j

        For j = 1 To i
            ' Int(Rnd()*16) ranges from 0 to 15, so only the sixteen filled entries of intWork are
            ' ever used.
            pChar = pChar & intWork(CInt(Int(Rnd() * 16)))
        Next j

    End Sub
    ''' <summary>
    ''' Collects every handle (the value after a 5 code) in the header and objects text into
    ''' Lst_HANDEL, and sorts it so that its last element is the largest. The writers and Mak_BLOCK
    ''' number their new handles above that value.
    ''' </summary>
    Public Sub get_HANDEL() 'HANDEL
        Dim I As Integer
        Dim s As String, H As Double
        Err8 = 0
        On Error GoTo L0
        Lst_HANDEL.Clear()

        For I = 0 To Lst_HEADER.Count - 1
            If I Mod 2 <> 1 Then
                If Trim(Lst_HEADER(I)) = "5" Then
                    s = Trim(Lst_HEADER(I + 1))
                    ' ABC_10 is called with the handle text and 16; its result is stored as the
                    ' handle value.
                    H = coord.ABC_10(s, 16)
                    Lst_HANDEL.Add(H)
                End If
            End If
        Next I

        For I = 0 To Lst_OBJECT.Count - 1
            If I Mod 2 <> 1 Then
                If Trim(Lst_OBJECT(I)) = "5" Then
                    s = Trim(Lst_OBJECT(I + 1))
                    H = coord.ABC_10(s, 16)
                    Lst_HANDEL.Add(H)
                End If
            End If
        Next I
        Lst_HANDEL.Sort()

        Exit Sub
L0:
        Beep()
        Err8 = MsgBox("予期せぬエラーが発生しました、データの取得を中断します。" & vbCr & "ご迷惑をおかけして申し訳ございません。エラー「8」", MsgBoxStyle.Question, "エラーが発生しました")

    End Sub

    ''' <summary>
    ''' Writes one LINE per accepted pair, from the sample to its crossing, with handles counting up
    ''' from above the largest existing one and the header's layer, linetype, colour and lineweight.
    ''' The section ends with 0/ENDSEC.
    ''' </summary>
    Public Sub make_ENTITIES()  'ENTITIE部の生成
        Dim I As Integer
        Dim LX_1 As Double, LY_1 As Double
        Dim LX_2 As Double, LY_2 As Double
        Dim LX_3 As Double, C_z As Double
        Dim LX_4 As Double, C_x As Double
        Dim LX_5 As Double, LY_5 As Double, C_y As Double
        Dim c_as As Double = 0.0#
        Dim c_handel As String
        Err9 = 0
        On Error GoTo L0

        Lst_ENTITIE.Clear()

        Dim c_movehan As Single
        ' Handles are numbered upward from the largest existing one, and Hex turns each number
        ' back into the text form a DXF handle uses. Example: a largest handle of 672 gives 674
        ' for the first line, written as "2A2".
        c_movehan = Lst_HANDEL(Lst_HANDEL.Count - 1)
        c_movehan = c_movehan + 1

        For I = 0 To Lst_TPXxi.Count - 1
            LX_1 = Lst_TPXxi(I)
            LY_1 = Lst_TPYyi(I)
            LX_2 = Lst_LWXxi(I)
            LY_2 = Lst_LWYyi(I)

            If coord.line_dist(LX_1, LY_1, LX_2, LY_2) > LX_3 + LX_4 Then
                If LX_3 > 0 Or LX_4 > 0 Then
                    LX_5 = coord.line_p(LX_1, LY_1, LX_2, LY_2, LX_3, 1)
                    LY_5 = coord.line_p(LX_1, LY_1, LX_2, LY_2, LX_3, 2)
                    C_x = coord.line_p(LX_2, LY_2, LX_1, LY_1, LX_4, 1)
                    C_x = coord.line_p(LX_2, LY_2, LX_1, LY_1, LX_4, 2)
                    '''No#L258kk（2004.05.02No.261kk）

                    '-----handel
                    c_movehan = c_movehan + 1
                    c_handel = Hex(c_movehan)

                Else
                    ' In this branch the line runs straight from the sample point to its crossing.
                    c_movehan = c_movehan + 1
                    c_handel = Hex(c_movehan)   '10進数を16進数に変換
                    LX_5 = LX_1
                    LY_5 = LY_1
                    C_x = LX_2
                    C_y = LY_2
                End If
                With Lst_ENTITIE
                    .Add("0")
                    .Add("LINE")
                    .Add("5")       'HANDEL
                    .Add(c_handel)
                    .Add("100")
                    .Add("AcDbEntity")
                    .Add("8")           'LAYER
                    .Add(CLAYER)
                    .Add("6")
                    .Add(CELTYPE)
                    .Add("62")
                    .Add(CECOLOR)
                    .Add("370")
                    .Add(CELWEIGHT)         '追加（2004.09.17上下分割）
                    .Add("100")
                    .Add("AcDbLine")
                    .Add("10")      'X1
                    .Add(CStr(LX_5))
                    .Add("20")      'Y1
                    .Add(CStr(LY_5))
                    .Add("30")      'Z1
                    .Add(CStr(c_as))
                    .Add("11")      'X2
                    .Add(CStr(C_x))
                    .Add("21")      'Y2
                    .Add(CStr(C_y))
                    .Add("31")      'Z2
                    .Add(CStr(C_z))
                End With
            End If
        Next I

        With Lst_ENTITIE
            .Add("0")
            .Add("ENDSEC")
        End With
        Exit Sub
L0:
        Beep()
        Err9 = MsgBox("予期せぬエラーが発生しました、データ作成を中断します。" & vbCr & "ご迷惑をおかけして申し訳ございません。エラー「9」", MsgBoxStyle.Question, "エラーが発生しました")

    End Sub

    ''' <summary>
    ''' Calls the entity writer for each checked output option. Every writer starts by clearing
    ''' Lst_ENTITIE, so if more than one were called only the last one's output would remain.
    ''' </summary>
    Public Sub ENTITIES_kigou() '記号/オブジェクト部分の設定
        If Form_main.Opt_gen1.Checked = True Or Form_main.Opt_gen2.Checked = True Or Form_main.Opt_gen3.Checked = True Then 'zk1
            Call obj_ENTITIES_gen1()
        End If
        If Form_main.Opt_keba1.Checked = True Then 'ke1
            Call obj_ENTITIES_keba1()
        End If
        If Form_main.Opt_keba2.Checked = True Then 'ke2
            Call obj_ENTITIES_keba2()
        End If
        If Form_main.Opt_keikaku.Checked = True Then 'kp
            Call obj_ENTITIES_1()
        End If
        If Form_main.Opt_Houdo1.Checked = True Then 'Ho
            Call obj_ENTITIES_houdo1()
        End If
    End Sub

    ''' <summary>
    ''' Draws the planning lines from the accepted pairs. Every pair gets a LINE starting KataW from
    ''' its start point. Even rows end siriW short of the far point; odd rows end at INTERVAL, a
    ''' shorter mark. Rows no longer than KataW plus siriW are skipped.
    ''' </summary>
    Public Sub obj_ENTITIES_1()  'ENTITIE部の生成
        '''''''''''''''''''''''''''''''''/ 計画を書く''''''''''''''''''''''''''''''
        Dim I As Integer, kL As Integer
        Dim LX_1 As Double, LY_1 As Double
        Dim LX_2 As Double, LY_2 As Double
        Dim LX_3 As Double, LY_3 As Double
        Dim LX_4 As Double, LY_4 As Double
        Dim INTERVAL As Double
        Dim c_as As Double = 0.0#
        Dim c_cs As Double = 0.0#
        Dim KataW As Double, siriW As Double
        Dim c_handel As String
        Dim TP_width As Double
        Dim LW_Kakudo As Double
        Dim distance As Double

        If Form_main.Chk_kataW.CheckState = CheckState.Checked Then
            KataW = Val(Form_main.Cbo_kataW.Text)
        Else
            KataW = 0#
        End If

        If Form_main.Chk_siriW.CheckState = CheckState.Checked Then
            siriW = Val(Form_main.Cbo_siriW.Text)
        Else
            siriW = 0#
        End If
        TP_width = Val(Form_main.Cbo_TPH.Text)
        ' Share of the usable row length for the odd-row mark, clamped to 0.01..1.
        LW_Kakudo = Val(Form_main.Cbo_HWritu.Text)
        If LW_Kakudo > 1 Then
            LW_Kakudo = 1
        ElseIf LW_Kakudo <= 0.01 Then
            LW_Kakudo = 0.01
        Else
            LW_Kakudo = LW_Kakudo
        End If
        Err9 = 0
        On Error GoTo L0

        Lst_ENTITIE.Clear()

        Dim c_movehan As Single
        ' Starts one above the largest existing handle; each drawn row takes the next value.
        c_movehan = Lst_HANDEL(Lst_HANDEL.Count - 1)
        c_movehan = c_movehan + 1
        For I = 0 To Lst_TPXxi.Count - 1
            ' Rows alternate by index, so with the half-pitch samples every second row is full
            ' length.
            kL = I Mod 2

            ' When Chk_jiri is checked, each row is drawn from its low-line end toward the top
            ' line.
            If Form_main.Chk_jiri.CheckState = CheckState.Unchecked Then
                LX_1 = Lst_TPXxi(I)
                LY_1 = Lst_TPYyi(I)
                LX_2 = Lst_LWXxi(I)
                LY_2 = Lst_LWYyi(I)
            Else
                LX_2 = Lst_TPXxi(I)
                LY_2 = Lst_TPYyi(I)
                LX_1 = Lst_LWXxi(I)
                LY_1 = Lst_LWYyi(I)
            End If
            distance = coord.line_dist(LX_1, LY_1, LX_2, LY_2)
            ' Opt_haba gives a fixed mark length (Cbo_TPH plus KataW). The other two options use a
            ' share of the usable length. Example: distance 10, KataW 1, siriW 1 and share 0.5
            ' give 8 × 0.5 + 1 = 5.
            If Form_main.Opt_haba.Checked = True Then
                INTERVAL = TP_width + KataW
            ElseIf Form_main.Opt_habakotei.Checked = True Or Form_main.Opt_hiritu.Checked = True Then
                INTERVAL = ((distance - (KataW + siriW)) * LW_Kakudo) + KataW
            End If

            If distance > KataW + siriW Then
                If KataW > 0 Or siriW > 0 Then
                    If kL <> 1 Then
                        LX_3 = coord.line_p(LX_1, LY_1, LX_2, LY_2, KataW, 1)
                        LY_3 = coord.line_p(LX_1, LY_1, LX_2, LY_2, KataW, 2)
                        LX_4 = coord.line_p(LX_2, LY_2, LX_1, LY_1, siriW, 1)
                        LY_4 = coord.line_p(LX_2, LY_2, LX_1, LY_1, siriW, 2)
                    Else
                        LX_3 = coord.line_p(LX_1, LY_1, LX_2, LY_2, KataW, 1)
                        LY_3 = coord.line_p(LX_1, LY_1, LX_2, LY_2, KataW, 2)
                        LX_4 = coord.line_p(LX_1, LY_1, LX_2, LY_2, INTERVAL, 1)
                        LY_4 = coord.line_p(LX_1, LY_1, LX_2, LY_2, INTERVAL, 2)
                    End If

                    'オブジェクトの設定

                    c_movehan = c_movehan + 1
                    c_handel = Hex(c_movehan)

                Else
                    If kL <> 1 Then
                        LX_3 = LX_1
                        LY_3 = LY_1
                        LX_4 = LX_2
                        LY_4 = LY_2
                    Else
                        LX_3 = LX_1
                        LY_3 = LY_1
                        LX_4 = coord.line_p(LX_1, LY_1, LX_2, LY_2, INTERVAL, 1)
                        LY_4 = coord.line_p(LX_1, LY_1, LX_2, LY_2, INTERVAL, 2)
                    End If

                    'オブジェクトの設定

                    c_movehan = c_movehan + 1
                    c_handel = Hex(c_movehan)   '10進数を16進数に変換
                End If
                ' No SECTION opening is written here: in this mode DXF_Mkei writes Lst_HEADER in
                ' full, and it already ends with the ENTITIES section start.
                With Lst_ENTITIE
                    .Add("0")
                    .Add("LINE")
                    .Add("5")       'HANDEL
                    .Add(c_handel)
                    .Add("100")
                    .Add("AcDbEntity")
                    .Add("8")           'LAYER
                    .Add(CLAYER)
                    .Add("6")
                    .Add(CELTYPE)
                    .Add("62")
                    .Add(CECOLOR)
                    .Add("370")
                    .Add(CELWEIGHT)         '追加（2004.09.17上下分割）
                    .Add("100")
                    .Add("AcDbLine")
                    .Add("10")      'X1
                    .Add(CStr(LX_3))
                    .Add("20")      'Y1
                    .Add(CStr(LY_3))
                    .Add("30")      'Z1
                    .Add(CStr(c_as))
                    .Add("11")      'X2
                    .Add(CStr(LX_4))
                    .Add("21")      'Y2
                    .Add(CStr(LY_4))
                    .Add("31")      'Z2
                    .Add(CStr(c_cs))
                End With
            End If
        Next I
        With Lst_ENTITIE
            .Add("0")
            .Add("ENDSEC")
        End With
        Exit Sub
L0:
        Beep()
        Err9 = MsgBox("予期せぬエラーが発生しました、データ作成を中断します。" & vbCr & "ご迷惑をおかけして申し訳ございません。エラー「9」", MsgBoxStyle.Question, "エラーが発生しました")

    End Sub

    ''' <summary>
    ''' Draws slope symbols: for each row of the selected parity, an INSERT of the gen block scaled
    ''' and rotated along the row, plus a LINE for the rest of the row when room remains. Mak_BLOCK
    ''' runs first to define the block and set BLOKNAME.
    ''' </summary>
    Public Sub obj_ENTITIES_gen1()  'ENTITIE部の生成
        '''''''''''''''''''''''''''''''''/ 勾配を書く''''''''''''''''''''''''''''''
        Dim I As Integer, kL2 As Integer
        Dim LX_1 As Double, LY_1 As Double
        Dim LX_2 As Double, LY_2 As Double
        Dim LX_3 As Double, LY_3 As Double
        Dim C_z As Double = 0.0#
        Dim LX_4 As Double, LY_4 As Double
        Dim c_cs As Double = 0.0#
        Dim LX_5 As Double, LY_5 As Double
        Dim c_as As Double = 0.0#
        Dim VW As Double
        Dim KataW As Double
        Dim siriW As Double
        Dim KataL As Double
        Dim siriL As Double
        Dim TP_width As Double
        Dim LW_width As Double
        Dim LW_Kakudo As Double
        Dim b_baikaku As Double
        Dim h_baikaku As Double
        Dim X_baikaku As Double
        Dim Y_baikaku As Double
        Dim tateline As Double
        Dim h_gen1 As Single, h_gen2 As Single, h_gen3 As Single
        Dim c_handel As String, c_handel2 As String

        If Form_main.Chk_kataW.CheckState = CheckState.Checked Then
            KataW = Val(Form_main.Cbo_kataW.Text)
        Else
            KataW = 0#
        End If

        If Form_main.Chk_siriW.CheckState = CheckState.Checked Then
            siriW = Val(Form_main.Cbo_siriW.Text)
        Else
            siriW = 0#
        End If
        TP_width = Val(Form_main.Cbo_TPB.Text)
        LW_width = Val(Form_main.Cbo_TPH.Text)
        tateline = Val(Form_main.Cbo_BWritu.Text)
        LW_Kakudo = Val(Form_main.Cbo_HWritu.Text)
        If LW_Kakudo > 1 Then
            LW_Kakudo = 1
        ElseIf LW_Kakudo <= 0.01 Then
            LW_Kakudo = 0.01
        Else
            LW_Kakudo = LW_Kakudo
        End If

        ' Chk_tateline picks the X divisor for each gen style. The block's lines reach x 0.4
        ' (gen1), 0.5 (gen2) or 0.2 (gen3), so a divisor equal to that extent makes the symbol end
        ' exactly at VW.
        If Form_main.Chk_tateline.CheckState = CheckState.Unchecked Then
            h_gen1 = 0.5
            h_gen2 = 0.5
            h_gen3 = 0.3
        Else
            h_gen1 = 0.4
            h_gen2 = 0.4
            h_gen3 = 0.2
        End If
        Err9 = 0
        On Error GoTo L0

        Call Mak_BLOCK()        '2004.08.02kk

        Lst_ENTITIE.Clear()

        ' In this mode DXF_Mkei leaves out the header's last six lines (the BLOCKS ENDSEC and the
        ' ENTITIES opening), so this list must reopen the section.
        With Lst_ENTITIE
            .Add("0")
            .Add("SECTION")
            .Add("2")
            .Add("ENTITIES")
        End With
        Dim c_movehan As Single
        c_movehan = Lst_HANDEL(Lst_HANDEL.Count - 1)
        ' Skips the handles Mak_BLOCK used. Example for gen1: Mak_BLOCK starts at largest+1, gives
        ' the BLOCK_RECORD largest+2, moves to largest+3 and numbers its block lines up to
        ' largest+8, so adding 8 here avoids them. gen2 ends at +11, gen3 at +7.
        If Form_main.Opt_gen1.Checked = True Then
            b_baikaku = 1
            h_baikaku = h_gen1
            c_movehan = c_movehan + 8
        ElseIf Form_main.Opt_gen2.Checked = True Then
            b_baikaku = 1
            h_baikaku = h_gen2
            c_movehan = c_movehan + 11
        ElseIf Form_main.Opt_gen3.Checked = True Then
            b_baikaku = 1
            h_baikaku = h_gen3
            c_movehan = c_movehan + 7
        End If

        ' Chk_tanbu chooses which half of the rows carries symbols: checked draws even indices,
        ' unchecked odd ones.
        If Form_main.Chk_tanbu.CheckState = CheckState.Checked Then
            kL2 = 1
        Else
            kL2 = 0
        End If
        For I = 0 To Lst_TPXxi.Count - 1
            If I Mod 2 <> kL2 Then

                If Form_main.Chk_jiri.CheckState = CheckState.Unchecked Then
                    LX_1 = Lst_TPXxi(I)
                    LY_1 = Lst_TPYyi(I)
                    LX_2 = Lst_LWXxi(I)
                    LY_2 = Lst_LWYyi(I)
                    KataL = coord.line_dist(LX_1, LY_1, LX_2, LY_2)
                    ' siriL is the row direction from line_Angl and becomes the INSERT rotation
                    ' (code 50).
                    siriL = coord.line_Angl(LX_1, LY_1, LX_2, LY_2)
                Else
                    LX_2 = Lst_TPXxi(I)
                    LY_2 = Lst_TPYyi(I)
                    LX_1 = Lst_LWXxi(I)
                    LY_1 = Lst_LWYyi(I)
                    KataL = coord.line_dist(LX_1, LY_1, LX_2, LY_2)
                    siriL = coord.line_Angl(LX_1, LY_1, LX_2, LY_2)
                End If

                ' VW is where the symbol ends along the row. Opt_hiritu also sets the symbol width
                ' from the usable length times Cbo_BWritu; in the other modes the Cbo_TPB width
                ' stays for every row.
                If Form_main.Opt_haba.Checked = True Then
                    TP_width = TP_width
                    VW = LW_width + KataW
                ElseIf Form_main.Opt_habakotei.Checked = True Then
                    TP_width = TP_width
                    VW = ((KataL - (KataW + siriW)) * LW_Kakudo) + KataW
                ElseIf Form_main.Opt_hiritu.Checked = True Then
                    TP_width = (KataL - (KataW + siriW)) * tateline
                    VW = ((KataL - (KataW + siriW)) * LW_Kakudo) + KataW
                End If

                If KataL > KataW + siriW Then
                    If KataW > 0 Or siriW > 0 Then
                        LX_3 = coord.line_p(LX_1, LY_1, LX_2, LY_2, KataW, 1)   '下端の座標を求める
                        LY_3 = coord.line_p(LX_1, LY_1, LX_2, LY_2, KataW, 2)
                        LX_4 = coord.line_p(LX_2, LY_2, LX_1, LY_1, siriW, 1)   '上端の座標を求める
                        LY_4 = coord.line_p(LX_2, LY_2, LX_1, LY_1, siriW, 2)
                        LX_5 = coord.line_p(LX_1, LY_1, LX_2, LY_2, VW, 1)      '上部天端の座標を求める
                        LY_5 = coord.line_p(LX_1, LY_1, LX_2, LY_2, VW, 2)
                        ' Example: VW - KataW 4 with divisor 0.4 gives X scale 10, so the block's
                        ' x 0.4 lands 4 along the row. The axis line spans y -0.5 to 0.5, so Y
                        ' scale TP_width makes it TP_width wide.
                        X_baikaku = (VW - KataW) / h_baikaku
                        Y_baikaku = TP_width / b_baikaku
                        'オブジェクトの設定
                        c_movehan = c_movehan + 1
                        c_handel = Hex(c_movehan)
                        c_movehan = c_movehan + 1
                        c_handel2 = Hex(c_movehan)

                    Else
                        LX_3 = LX_1
                        LY_3 = LY_1
                        LX_4 = LX_2
                        LY_4 = LY_2
                        LX_5 = coord.line_p(LX_1, LY_1, LX_2, LY_2, VW, 1)
                        LY_5 = coord.line_p(LX_1, LY_1, LX_2, LY_2, VW, 2)
                        X_baikaku = (VW - KataW) / h_baikaku
                        Y_baikaku = TP_width / b_baikaku
                        'オブジェクトの設定
                        c_movehan = c_movehan + 1
                        c_handel = Hex(c_movehan)   '10進数を16進数に変換
                        c_movehan = c_movehan + 1
                        c_handel2 = Hex(c_movehan)
                    End If

                    With Lst_ENTITIE
                        .Add("0")
                        .Add("INSERT")
                        .Add("5")       'HANDEL
                        .Add(c_handel)
                        .Add("100")
                        .Add("AcDbEntity")
                        .Add("8")           'LAYER
                        .Add(CLAYER)
                        .Add("6")
                        .Add(CELTYPE)
                        .Add("62")
                        .Add(CECOLOR)
                        .Add("370")
                        .Add(CELWEIGHT)
                        .Add("100")
                        .Add("AcDbBlockReference")
                        .Add("2")
                        .Add(BLOKNAME)
                        .Add("10")      'X
                        .Add(CStr(LX_3))
                        .Add("20")      'Y
                        .Add(CStr(LY_3))
                        .Add("30")      'Z
                        .Add(CStr(C_z))
                        .Add("41")      'X倍率
                        .Add(CStr(X_baikaku))
                        .Add("42")      'Y倍率
                        .Add(CStr(Y_baikaku))
                        .Add("50")      'Angle
                        .Add(CStr(siriL))
                        ' Example: KataL 10, KataW 1, siriW 1 and a share of 0.3 give VW 3.4, so
                        ' the line runs from 3.4 to 9 along the row.
                        If KataL > VW + siriW Then
                            .Add("0")
                            .Add("LINE")
                            .Add("5")       'HANDEL
                            .Add(c_handel2)
                            .Add("100")
                            .Add("AcDbEntity")
                            .Add("8")           'LAYER
                            .Add(CLAYER)
                            .Add("6")
                            .Add(CELTYPE)
                            .Add("62")
                            .Add(CECOLOR)
                            .Add("370")
                            .Add(CELWEIGHT)
                            .Add("100")
                            .Add("AcDbLine")
                            .Add("10")      'X1
                            .Add(CStr(LX_5))
                            .Add("20")      'Y1
                            .Add(CStr(LY_5))
                            .Add("30")      'Z1
                            .Add(CStr(c_as))
                            .Add("11")      'X2
                            .Add(CStr(LX_4))
                            .Add("21")      'Y2
                            .Add(CStr(LY_4))
                            .Add("31")      'Z2
                            .Add(CStr(c_cs))
                        End If
                    End With
                End If
            End If
        Next I

        With Lst_ENTITIE
            .Add("0")
            .Add("ENDSEC")
        End With
        Exit Sub
L0:
        Beep()
        Err9 = MsgBox("予期せぬエラーが発生しました、データ作成を中断します。" & vbCr & "ご迷惑をおかけして申し訳ございません。エラー「9」", MsgBoxStyle.Question, "エラーが発生しました")

    End Sub
    ''' <summary>
    ''' Draws a two-vertex LWPOLYLINE on each row of the selected parity, from KataW along the row
    ''' to siriW short of its end. Its start width is a tenth of the Cbo_TPB width (or of the
    ''' Opt_hiritu value), and the width tapers to 0.
    ''' </summary>
    Public Sub obj_ENTITIES_keba1()  'ENTITIE部の生成
        '''''''''''''''''''''''''''''''''/ 計画を書く''''''''''''''''''''''''''''''
        Dim I As Integer, kL2 As Integer
        Dim LX_1 As Double, LY_1 As Double
        Dim LX_2 As Double, LY_2 As Double
        Dim LX_3 As Double, LY_3 As Double
        Dim LX_4 As Double, LY_4 As Double
        Dim LY_7 As Double
        Dim KataW As Double
        Dim siriW As Double
        Dim KataL As Double
        Dim TP_width As Double
        Dim c_handel As String

        If Form_main.Chk_kataW.CheckState = CheckState.Checked Then
            KataW = Val(Form_main.Cbo_kataW.Text)
        Else
            KataW = 0#
        End If

        If Form_main.Chk_siriW.CheckState = CheckState.Checked Then
            siriW = Val(Form_main.Cbo_siriW.Text)
        Else
            siriW = 0#
        End If
        TP_width = Val(Form_main.Cbo_TPB.Text)
        Dim tateline As Double
        tateline = Val(Form_main.Cbo_BWritu.Text)
        Err9 = 0
        On Error GoTo L0

        Lst_ENTITIE.Clear()
        Dim c_movehan As Single
        c_movehan = Lst_HANDEL(Lst_HANDEL.Count - 1)
        c_movehan = c_movehan + 1
        If Form_main.Chk_tanbu.CheckState = CheckState.Checked Then
            kL2 = 1
        Else
            kL2 = 0
        End If
        For I = 0 To Lst_TPXxi.Count - 1
            If I Mod 2 <> kL2 Then
                If Form_main.Chk_jiri.CheckState = CheckState.Unchecked Then
                    LX_1 = Lst_TPXxi(I)
                    LY_1 = Lst_TPYyi(I)
                    LX_2 = Lst_LWXxi(I)
                    LY_2 = Lst_LWYyi(I)
                Else
                    LX_2 = Lst_TPXxi(I)
                    LY_2 = Lst_TPYyi(I)
                    LX_1 = Lst_LWXxi(I)
                    LY_1 = Lst_LWYyi(I)
                End If
                KataL = coord.line_dist(LX_1, LY_1, LX_2, LY_2)

                If Form_main.Opt_haba.Checked = True Then
                    TP_width = TP_width
                ElseIf Form_main.Opt_habakotei.Checked = True Then
                    TP_width = TP_width
                ElseIf Form_main.Opt_hiritu.Checked = True Then
                    TP_width = ((KataL - (KataW + siriW)) * tateline)
                End If


                If KataL > KataW + siriW Then
                    If KataW > 0 Or siriW > 0 Then

                        LX_3 = coord.line_p(LX_1, LY_1, LX_2, LY_2, KataW, 1)   '下端の座標を求める
                        LY_3 = coord.line_p(LX_1, LY_1, LX_2, LY_2, KataW, 2)
                        LX_4 = coord.line_p(LX_2, LY_2, LX_1, LY_1, siriW, 1)   '上端の座標を求める
                        LY_4 = coord.line_p(LX_2, LY_2, LX_1, LY_1, siriW, 2)
                        ' Example: TP_width 3 gives a start width of 0.3 (code 40 on the first
                        ' vertex); both widths of the second vertex are 0.
                        LY_7 = TP_width / 10
                        'オブジェクトの設定
                        c_movehan = c_movehan + 1
                        c_handel = Hex(c_movehan)

                    Else

                        LX_3 = LX_1
                        LY_3 = LY_1
                        LX_4 = LX_2
                        LY_4 = LY_2
                        LY_7 = TP_width / 10

                        'オブジェクトの設定

                        c_movehan = c_movehan + 1
                        c_handel = Hex(c_movehan)   '10進数を16進数に変換
                    End If
                    With Lst_ENTITIE
                        .Add("0")
                        .Add("LWPOLYLINE")
                        .Add("5")       'HANDEL
                        .Add(c_handel)
                        .Add("100")
                        .Add("AcDbEntity")
                        .Add("8")           'LAYER
                        .Add(CLAYER)
                        .Add("6")
                        .Add(CELTYPE)
                        .Add("62")
                        .Add(CECOLOR)
                        .Add("370")
                        .Add(CELWEIGHT)         '追加（2004.09.17上下分割）
                        .Add("100")
                        .Add("AcDbPolyline")
                        .Add("90")      '頂点のカウント数
                        .Add("2")
                        .Add("70")
                        .Add("0")       '閉じる・開くフラグ
                        .Add("10")      'X1
                        .Add(CStr(LX_3))
                        .Add("20")      'Y1
                        .Add(CStr(LY_3))
                        .Add("40")      '開始幅
                        .Add(CStr(LY_7))
                        .Add("41")      '終了幅
                        .Add("0")
                        .Add("10")      'X2
                        .Add(CStr(LX_4))
                        .Add("20")      'Y2
                        .Add(CStr(LY_4))
                        .Add("40")      '開始幅
                        .Add("0")
                        .Add("41")      '終了幅
                        .Add("0")
                    End With
                End If
            End If
        Next I
        With Lst_ENTITIE
            .Add("0")
            .Add("ENDSEC")
        End With
        Exit Sub
L0:
        Beep()
        Err9 = MsgBox("予期せぬエラーが発生しました、データ作成を中断します。" & vbCr & "ご迷惑をおかけして申し訳ございません。エラー「9」", MsgBoxStyle.Question, "エラーが発生しました")

    End Sub

    ''' <summary>
    ''' Draws the keba2 symbol on each row of the selected parity: an INSERT of sibkeba_2 stretched
    ''' over the usable part of the row.
    ''' </summary>
    Public Sub obj_ENTITIES_keba2()  'ENTITIE部の生成
        '''''''''''''''''''''''''''''''''/ 計画を書く''''''''''''''''''''''''''''''
        Dim I As Integer, kL2 As Integer
        Dim LX_1 As Double, LY_1 As Double
        Dim LX_2 As Double, LY_2 As Double
        Dim LX_3 As Double, LY_3 As Double
        Dim C_z As Double = 0.0#
        Dim LX_4 As Double, LY_4 As Double
        Dim VW As Double
        Dim KataW As Double
        Dim siriW As Double
        Dim KataL As Double
        Dim siriL As Double
        Dim TP_width As Double
        Dim TP_height As Double
        Dim tateline As Double
        Dim tateline2 As Double
        Dim h_baikaku As Double
        Dim s_baikaku As Double
        Dim X_baikaku As Double
        Dim Y_baikaku As Double
        Dim c_handel As String

        If Form_main.Chk_kataW.CheckState = CheckState.Checked Then
            KataW = Val(Form_main.Cbo_kataW.Text)
        Else
            KataW = 0#
        End If

        If Form_main.Chk_siriW.CheckState = CheckState.Checked Then
            siriW = Val(Form_main.Cbo_siriW.Text)
        Else
            siriW = 0#
        End If
        TP_width = Val(Form_main.Cbo_TPB.Text)
        TP_height = Val(Form_main.Cbo_TPH.Text)
        tateline = Val(Form_main.Cbo_BWritu.Text)
        tateline2 = Val(Form_main.Cbo_HWritu.Text)
        If tateline2 > 1 Then
            tateline2 = 1
        ElseIf tateline2 <= 0.01 Then
            tateline2 = 0.01
        Else
            tateline2 = tateline2
        End If
        Err9 = 0
        On Error GoTo L0

        ' Defines the block and sets BLOKNAME before any INSERT refers to it.
        Call Mak_BLOCK()

        Lst_ENTITIE.Clear()
        With Lst_ENTITIE
            .Add("0")
            .Add("SECTION")
            .Add("2")
            .Add("ENTITIES")
        End With
        Dim c_movehan As Single
        c_movehan = Lst_HANDEL(Lst_HANDEL.Count - 1)
        ' Nine handles above the largest are used by Mak_BLOCK for keba2 (largest+4 through
        ' largest+9 for the block itself), so row handles start above them.
        If Form_main.Opt_keba2.Checked = True Then
            h_baikaku = 1
            s_baikaku = 1
            c_movehan = c_movehan + 9

        End If
        If Form_main.Chk_tanbu.CheckState = CheckState.Checked Then
            kL2 = 1
        Else
            kL2 = 0
        End If
        For I = 0 To Lst_TPXxi.Count - 1
            If I Mod 2 <> kL2 Then

                If Form_main.Chk_jiri.CheckState = CheckState.Unchecked Then
                    LX_1 = Lst_TPXxi(I)
                    LY_1 = Lst_TPYyi(I)
                    LX_2 = Lst_LWXxi(I)
                    LY_2 = Lst_LWYyi(I)
                Else
                    LX_2 = Lst_TPXxi(I)
                    LY_2 = Lst_TPYyi(I)
                    LX_1 = Lst_LWXxi(I)
                    LY_1 = Lst_LWYyi(I)
                End If
                KataL = coord.line_dist(LX_1, LY_1, LX_2, LY_2)
                siriL = coord.line_Angl(LX_1, LY_1, LX_2, LY_2)
                If Form_main.Opt_haba.Checked = True Then
                    TP_width = TP_width
                    ' VW is the usable length in every mode, so the symbol always spans from KataW
                    ' to siriW short of the far end.
                    VW = KataL - (KataW + siriW)
                ElseIf Form_main.Opt_habakotei.Checked = True Then
                    TP_width = TP_width
                    VW = KataL - (KataW + siriW)
                ElseIf Form_main.Opt_hiritu.Checked = True Then
                    TP_width = (KataL - (KataW + siriW)) * tateline
                    VW = KataL - (KataW + siriW)
                End If

                If KataL > KataW + siriW Then
                    If KataW > 0 Or siriW > 0 Then

                        LX_3 = coord.line_p(LX_1, LY_1, LX_2, LY_2, KataW, 1)   '下端の座標を求める
                        LY_3 = coord.line_p(LX_1, LY_1, LX_2, LY_2, KataW, 2)
                        LX_4 = coord.line_p(LX_2, LY_2, LX_1, LY_1, siriW, 1)   '上端の座標を求める
                        LY_4 = coord.line_p(LX_2, LY_2, LX_1, LY_1, siriW, 2)
                        ' The block's lines run from x 0 to 1, so X scale VW stretches them over
                        ' the usable length. Their y range of ±0.05 makes the symbol 0.1 ×
                        ' TP_width wide.
                        X_baikaku = VW / s_baikaku
                        Y_baikaku = TP_width / h_baikaku

                        c_movehan = c_movehan + 1
                        c_handel = Hex(c_movehan)

                    Else

                        LX_3 = LX_1
                        LY_3 = LY_1
                        X_baikaku = (VW - KataW) / s_baikaku
                        Y_baikaku = TP_width / h_baikaku
                        'オブジェクトの設定

                        c_movehan = c_movehan + 1
                        c_handel = Hex(c_movehan)   '10進数を16進数に変換
                    End If
                    With Lst_ENTITIE
                        .Add("0")
                        .Add("INSERT")
                        .Add("5")
                        .Add(c_handel)
                        .Add("100")
                        .Add("AcDbEntity")
                        .Add("8")           'LAYER
                        .Add(CLAYER)
                        .Add("6")
                        .Add(CELTYPE)
                        .Add("62")
                        .Add(CECOLOR)
                        .Add("370")
                        .Add(CELWEIGHT)
                        .Add("100")
                        .Add("AcDbBlockReference")
                        .Add("2")
                        .Add(BLOKNAME)
                        .Add("10")      'X
                        .Add(CStr(LX_3))
                        .Add("20")      'Y
                        .Add(CStr(LY_3))
                        .Add("30")      'Z
                        .Add(CStr(C_z))
                        .Add("41")      'X倍率
                        .Add(CStr(X_baikaku))
                        .Add("42")      'Y倍率
                        .Add(CStr(Y_baikaku))
                        .Add("50")      'Angle
                        .Add(CStr(siriL))
                    End With
                End If
            End If
        Next I
        With Lst_ENTITIE
            .Add("0")
            .Add("ENDSEC")
        End With
        Exit Sub
L0:
        Beep()
        Err9 = MsgBox("予期せぬエラーが発生しました、データ作成を中断します。" & vbCr & "ご迷惑をおかけして申し訳ございません。エラー「9」", MsgBoxStyle.Question, "エラーが発生しました")

    End Sub

    ''' <summary>
    ''' Draws a LINE on every row, trimmed by KataW and siriW, and, for every row except the last,
    ''' an ARC from this row's trimmed start to the next row's trimmed start, bulging by the height
    ''' in Cbo_TPH. The next row's two points are read ahead so the arc can join them.
    ''' </summary>
    Public Sub obj_ENTITIES_houdo1()  'ENTITIE部の生成
        '''''''''''''''''''''''''''''''''/ 計画を書く''''''''''''''''''''''''''''''
        Dim I As Integer, kL As Integer
        Dim LX_1 As Double, LY_1 As Double
        Dim LX_2 As Double, LY_2 As Double
        Dim LX_3 As Double, LY_3 As Double
        Dim LYn_x As Double, LYn_y As Double
        Dim LX_4 As Double, LY_4 As Double
        Dim LX_5 As Double, LY_5 As Double
        Dim LYi_x As Double, LYi_y As Double
        Dim C_x As Double, C_y As Double
        Dim LX_8 As Double, LY_8 As Double
        Dim LY_9 As Double, LY_10 As Double
        Dim ARC_R As Double
        Dim c_as As Double = 0.0#     '軸線の設定
        Dim c_cs As Double = 0.0#
        Dim KataW As Double
        Dim siriW As Double
        Dim c_handel As String, c_handel2 As String
        Dim Hangen As Double
        Dim LYk_x, LYk_y As Double
        Dim LMk As Double
        Dim LSk As Double
        Dim LKKk As Double
        Dim TKK As Double
        Dim TKKb As Double
        Dim TKKa As Double

        With Form_main
            If .Chk_kataW.CheckState = CheckState.Checked Then
                KataW = Val(.Cbo_kataW.Text)
            Else
                KataW = 0#
            End If

            If .Chk_siriW.CheckState = CheckState.Checked Then
                siriW = Val(.Cbo_siriW.Text)
            Else
                siriW = 0#
            End If

        End With
        Err9 = 0
        On Error GoTo L0

        Lst_ENTITIE.Clear()


        Dim c_movehan As Single

        c_movehan = Lst_HANDEL(Lst_HANDEL.Count - 1)
        c_movehan = c_movehan + 1
        For I = 0 To Lst_TPXxi.Count - 1
            kL = I Mod 2

            If Form_main.Chk_jiri.CheckState = CheckState.Unchecked Then
                LX_1 = Lst_TPXxi(I)
                LY_1 = Lst_TPYyi(I)
                LX_2 = Lst_LWXxi(I)
                LY_2 = Lst_LWYyi(I)
                ' The next sample's points feed the arc. The last sample has none, so these keep
                ' the previous values and it gets no arc.
                If I < Lst_TPXxi.Count - 1 Then
                    LYn_x = Lst_TPXxi(I + 1)
                    LYn_y = Lst_TPYyi(I + 1)
                    LYi_x = Lst_LWXxi(I + 1)
                    LYi_y = Lst_LWYyi(I + 1)
                End If
            Else
                LX_2 = Lst_TPXxi(I)
                LY_2 = Lst_TPYyi(I)
                LX_1 = Lst_LWXxi(I)
                LY_1 = Lst_LWYyi(I)
                If I < Lst_TPXxi.Count - 1 Then
                    LYi_x = Lst_TPXxi(I + 1)
                    LYi_y = Lst_TPYyi(I + 1)
                    LYn_x = Lst_LWXxi(I + 1)
                    LYn_y = Lst_LWYyi(I + 1)
                End If
            End If

            ' Rows no longer than KataW plus siriW get neither a line nor an arc.
            If coord.line_dist(LX_1, LY_1, LX_2, LY_2) > KataW + siriW Then
                If KataW > 0 Or siriW > 0 Then
                    If kL <> 1 Then
                        LX_3 = coord.line_p(LX_1, LY_1, LX_2, LY_2, KataW, 1)   '下端の座標を求める
                        LY_3 = coord.line_p(LX_1, LY_1, LX_2, LY_2, KataW, 2)
                        LX_4 = coord.line_p(LX_2, LY_2, LX_1, LY_1, siriW, 1)   '上端の座標を求める
                        LY_4 = coord.line_p(LX_2, LY_2, LX_1, LY_1, siriW, 2)
                        ' The same trim applied to the next row gives LYk (its near end) and LX_5
                        ' (its far end) for the arc.
                        LYk_x = coord.line_p(LYn_x, LYn_y, LYi_x, LYi_y, KataW, 1)
                        LYk_y = coord.line_p(LYn_x, LYn_y, LYi_x, LYi_y, KataW, 2)
                        LX_5 = coord.line_p(LYi_x, LYi_y, LYn_x, LYn_y, siriW, 1)
                        LY_5 = coord.line_p(LYi_x, LYi_y, LYn_x, LYn_y, siriW, 2)
                    Else
                        LX_3 = coord.line_p(LX_1, LY_1, LX_2, LY_2, KataW, 1)
                        LY_3 = coord.line_p(LX_1, LY_1, LX_2, LY_2, KataW, 2)
                        LX_4 = coord.line_p(LX_2, LY_2, LX_1, LY_1, siriW, 1)
                        LY_4 = coord.line_p(LX_2, LY_2, LX_1, LY_1, siriW, 2)
                        LYk_x = coord.line_p(LYn_x, LYn_y, LYi_x, LYi_y, KataW, 1)
                        LYk_y = coord.line_p(LYn_x, LYn_y, LYi_x, LYi_y, KataW, 2)
                        LX_5 = coord.line_p(LYi_x, LYi_y, LYn_x, LYn_y, siriW, 1)
                        LY_5 = coord.line_p(LYi_x, LYi_y, LYn_x, LYn_y, siriW, 2)
                    End If

                    'オブジェクトの設定
                    c_movehan = c_movehan + 1
                    c_handel = Hex(c_movehan)
                    c_movehan = c_movehan + 2
                    c_handel2 = Hex(c_movehan)
                Else
                    If kL <> 1 Then
                        LX_3 = LX_1
                        LY_3 = LY_1
                        LX_4 = LX_2
                        LY_4 = LY_2
                        LYk_x = LYn_x
                        LYk_y = LYn_y
                        LX_5 = LYi_x
                        LY_5 = LYi_y
                    Else
                        LX_3 = LX_1
                        LY_3 = LY_1
                        LX_4 = LX_2
                        LY_4 = LY_2
                        LYk_x = LYn_x
                        LYk_y = LYn_y
                        LX_5 = LYi_x
                        LY_5 = LYi_y
                    End If
                    'オブジェクトの設定
                    c_movehan = c_movehan + 1
                    c_handel = Hex(c_movehan)   '10進数を16進数に変換
                    c_movehan = c_movehan + 2
                    c_handel2 = Hex(c_movehan) '点の基点を変更
                End If

                If I < Lst_TPXxi.Count - 1 Then
                    ' LMk is the chord direction to the next row's start and LSk the direction to
                    ' its far end, both in degrees. Their difference, brought into 0..360, shows
                    ' which side of the chord the rows lie on.
                    LMk = coord.line_Angl(LX_3, LY_3, LYk_x, LYk_y)
                    LSk = coord.line_Angl(LX_3, LY_3, LX_5, LY_5)
                    LKKk = LMk - LSk
                    If LKKk < 0 Then
                        LKKk = LKKk + 360
                    Else
                        LKKk = LKKk
                    End If
                    Hangen = 0
                    ' The height is limited to half the chord. Example: a chord of 4 with Cbo_TPH
                    ' 3 uses 2, which the existing formula turns into a half circle.
                    TKK = Val(Form_main.Cbo_TPH.Text)  'それぞれの場合分けが必要
                    TKKb = coord.line_dist(LX_3, LY_3, LYk_x, LYk_y)
                    If TKKb / 2 > TKK Then
                        TKK = TKK
                    Else
                        TKK = TKKb / 2
                    End If
                    ' Radius from chord c and height h. With a = atan(h/(c/2)), R = c/(2·sin 2a),
                    ' which equals ((c/2)²+h²)/(2h). Example: c 4 and h 1 give R 2.5. At the cap,
                    ' a is 45° and R is c/2. A height of 0 would make sin 2a zero and the radius
                    ' unbounded, so it ends in L0.
                    If TKK <= 0 Then GoTo L0
                    TKKa = System.Math.Atan(TKK / (TKKb / 2))
                    ARC_R = TKKb / (2 * (System.Math.Sin(TKKa * 2)))

                    ' The center is R - h from the chord midpoint, perpendicular to the chord (LMk
                    ' ∓ 90°). Example: chord 4 and height 1 give R 2.5 and an offset of 1.5. DXF
                    ' draws an arc counterclockwise from code 50 to code 51, so the two angles are
                    ' swapped on the other side.
                    If LKKk < 180 Then
                        C_x = (ARC_R - TKK) * Math.Cos(((LMk - 90) * π) / 180)
                        C_y = (ARC_R - TKK) * Math.Sin(((LMk - 90) * π) / 180)
                        LX_8 = ((LX_3 + LYk_x) / 2) + C_x
                        LY_8 = ((LY_3 + LYk_y) / 2) + C_y
                        LY_9 = coord.line_Angl(LX_8, LY_8, LYk_x, LYk_y)
                        LY_10 = coord.line_Angl(LX_8, LY_8, LX_3, LY_3)
                    Else
                        C_x = (ARC_R - TKK) * Math.Cos(((LMk + 90) * π) / 180)
                        C_y = (ARC_R - TKK) * Math.Sin(((LMk + 90) * π) / 180)
                        LX_8 = ((LX_3 + LYk_x) / 2) + C_x
                        LY_8 = ((LY_3 + LYk_y) / 2) + C_y
                        LY_9 = coord.line_Angl(LX_8, LY_8, LX_3, LY_3)
                        LY_10 = coord.line_Angl(LX_8, LY_8, LYk_x, LYk_y)
                    End If
                End If

                'オブジェクトの設定
                With Lst_ENTITIE
                    .Add("0")
                    .Add("LINE")
                    .Add("5")
                    .Add(c_handel)
                    .Add("100")
                    .Add("AcDbEntity")
                    .Add("8")           'LAYER
                    .Add(CLAYER)
                    .Add("6")
                    .Add(CELTYPE)
                    .Add("62")
                    .Add(CECOLOR)
                    .Add("370")
                    .Add(CELWEIGHT)
                    .Add("100")
                    .Add("AcDbLine")
                    .Add("10")      'X1
                    .Add(CStr(LX_3))
                    .Add("20")      'Y1
                    .Add(CStr(LY_3))
                    .Add("30")      'Z1
                    .Add(CStr(c_as))
                    .Add("11")      'X2
                    .Add(CStr(LX_4))
                    .Add("21")      'Y2
                    .Add(CStr(LY_4))
                    .Add("31")      'Z2
                    .Add(CStr(c_cs))
                    ' The last row has no next row, so it gets only its line.
                    If I < Lst_TPXxi.Count - 1 Then
                        .Add("0")
                        .Add("ARC")
                        .Add("5")
                        .Add(c_handel2)
                        .Add("100")
                        .Add("AcDbEntity")
                        .Add("8")           'LAYER
                        .Add(CLAYER)
                        .Add("6")
                        .Add(CELTYPE)
                        .Add("62")
                        .Add(CECOLOR)
                        .Add("370")
                        .Add(CELWEIGHT)
                        .Add("100")
                        .Add("AcDbCircle")
                        .Add("10")      'X1
                        .Add(CStr(LX_8))
                        .Add("20")      'Y1
                        .Add(CStr(LY_8))
                        .Add("30")      'Z1
                        .Add(CStr(Hangen))
                        .Add("40")
                        .Add(CStr(ARC_R))
                        .Add("100")
                        .Add("AcDbArc")
                        .Add("50")
                        .Add(CStr(LY_9))
                        .Add("51")
                        .Add(CStr(LY_10))
                    End If
                End With
            End If
        Next I
        With Lst_ENTITIE
            .Add("0")
            .Add("ENDSEC")
        End With
        Exit Sub
L0:
        Beep()
        Err9 = MsgBox("予期せぬエラーが発生しました、データ作成を中断します。" & vbCr & "ご迷惑をおかけして申し訳ございません。エラー「9」", MsgBoxStyle.Question, "エラーが発生しました")

    End Sub

    ''' <summary>
    ''' Builds the block definition for the selected gen or keba2 style in Lst_BLOCK, closed by
    ''' 0/ENDSEC, and inserts a matching BLOCK_RECORD into Lst_HEADER. Handles count up from one
    ''' above the largest existing handle; the writers' offsets of 7, 8, 9 or 11 are set to skip
    ''' exactly these.
    ''' </summary>
    Public Sub Mak_BLOCK()    'BLOCKの作成をDXF作成オブジェクト化する(勾配)
        Dim Han_siku As Single
        Dim I As Integer
        Lst_BLOCK.Clear()
        ' Han_siku starts one above the largest handle; the record gets Han_siku+1 and the block's
        ' own handles start at Han_siku+1 after the shift by 2 below.
        Han_siku = Lst_HANDEL(Lst_HANDEL.Count - 1)
        Han_siku = Han_siku + 1
        If Form_main.Opt_gen1.Checked = True Then
            BLOKNAME = "sibgen_1"
        ElseIf Form_main.Opt_gen2.Checked = True Then
            BLOKNAME = "sibgen_2"
        ElseIf Form_main.Opt_gen3.Checked = True Then
            BLOKNAME = "sibgen_3"
        ElseIf Form_main.Opt_keba2.Checked = True Then
            BLOKNAME = "sibkeba_2"
        End If ''zk40'''zk60'''ke60

        For I = 0 To Lst_HEADER.Count - 1
            ' Needs an exact "BLOCKS" line. Eight lines before it, a standard TABLES section ends
            ' with 0/ENDTAB, 0/ENDSEC, 0/SECTION, 2, so inserting from I-7 puts the new record
            ' just before the ENDTAB pair of the last table. Each insert goes at the next index,
            ' so the twelve lines keep their order.
            If Lst_HEADER(I) = "BLOCKS" Then
                With Lst_HEADER
                    .Insert(I - 8 + 1, "0")
                    .Insert(I - 8 + 2, "BLOCK_RECORD")
                    .Insert(I - 8 + 3, "5")
                    .Insert(I - 8 + 4, Hex(Han_siku + 1))
                    .Insert(I - 8 + 5, "100")
                    .Insert(I - 8 + 6, "AcDbSymbolTableRecord")
                    .Insert(I - 8 + 7, "100")
                    .Insert(I - 8 + 8, "AcDbBlockTableRecord")
                    .Insert(I - 8 + 9, "2")
                    .Insert(I - 8 + 10, BLOKNAME)
                    .Insert(I - 8 + 11, "340")
                    .Insert(I - 8 + 12, "0")
                End With
                ' This shift happens only when BLOCKS was found; otherwise the block's handles
                ' start two lower, and the writers' fixed offsets no longer match.
                Han_siku = Han_siku + 2
                Exit For
            End If
        Next I

        ' gen1 block: a vertical axis line of length 1 at x 0, with lines of length 0.6 at x 0.2
        ' and 0.2 at x 0.4, all with layer 0, ByBlock linetype and colour 0, so each insert takes
        ' its own properties.
        If Form_main.Opt_gen1.Checked = True Then
            With Lst_BLOCK
                .Add("0")
                .Add("BLOCK")
                .Add("5")
                .Add(Hex(Han_siku + 1))
                .Add("100")
                .Add("AcDbEntity")
                .Add("8")
                .Add("0")
                .Add("100")
                .Add("AcDbBlockBegin")
                .Add("2")
                .Add(BLOKNAME)
                .Add("70")
                .Add("0")
                .Add("10")
                .Add("0")
                .Add("20")
                .Add("0")
                .Add("30")
                .Add("0")
                .Add("3")
                .Add(BLOKNAME)
                .Add("1")
                .Add("")

                '軸ブロック
                .Add("0")
                .Add("LINE")
                .Add("5")
                .Add(Hex(Han_siku + 2))
                .Add("100")
                .Add("AcDbEntity")
                .Add("8")
                .Add("0")
                .Add("6")
                .Add("ByBlock")
                .Add("62")
                .Add("0")
                .Add("370")
                .Add("-2")
                .Add("100")
                .Add("AcDbLine")
                .Add("10")
                .Add("0")
                .Add("20")
                .Add("-0.5")
                .Add("30")
                .Add("0")
                .Add("11")
                .Add("0")
                .Add("21")
                .Add("0.5")
                .Add("31")
                .Add("0")

                '縦ブロック
                .Add("0")
                .Add("LINE")
                .Add("5")
                .Add(Hex(Han_siku + 3))
                .Add("100")
                .Add("AcDbEntity")
                .Add("8")
                .Add("0")
                .Add("6")
                .Add("ByBlock")
                .Add("62")
                .Add("0")
                .Add("370")
                .Add("-2")
                .Add("100")
                .Add("AcDbLine")
                .Add("10")
                .Add("0.2")
                .Add("20")
                .Add("-0.3")
                .Add("30")
                .Add("0")
                .Add("11")
                .Add("0.2")
                .Add("21")
                .Add("0.3")
                .Add("31")
                .Add("0")

                '斜めブロック
                .Add("0")
                .Add("LINE")
                .Add("5")
                .Add(Hex(Han_siku + 4))
                .Add("100")
                .Add("AcDbEntity")
                .Add("8")
                .Add("0")
                .Add("6")
                .Add("ByBlock")
                .Add("62")
                .Add("0")
                .Add("370")
                .Add("-2")
                .Add("100")
                .Add("AcDbLine")
                .Add("10")
                .Add("0.4")
                .Add("20")
                .Add("-0.1")
                .Add("30")
                .Add("0")
                .Add("11")
                .Add("0.4")
                .Add("21")
                .Add("0.1")
                .Add("31")
                .Add("0")

                .Add("0")
                .Add("ENDBLK")
                .Add("5")
                .Add(Hex(Han_siku + 5))
                .Add("100")
                .Add("AcDbEntity")
                .Add("8")
                .Add("0")
                .Add("100")
                .Add("AcDbBlockEnd")

                ' This ENDSEC closes the BLOCKS section, because DXF_Mkei leaves the header's own
                ' closing lines out in these modes.
                .Add("0")
                .Add("ENDSEC")
            End With
        End If

        ' gen2 block: the same axis line plus a zigzag through (0,0.5), (0.2,-0.3), (0.2,0.3),
        ' (0.4,-0.1), (0.4,0.1) and (0.5,0), using handles up to Han_siku+8.
        If Form_main.Opt_gen2.Checked = True Then
            With Lst_BLOCK
                .Add("0")
                .Add("BLOCK")
                .Add("5")
                .Add(Hex(Han_siku + 1))
                .Add("100")
                .Add("AcDbEntity")
                .Add("8")
                .Add("0")
                .Add("100")
                .Add("AcDbBlockBegin")
                .Add("2")
                .Add(BLOKNAME)
                .Add("70")
                .Add("0")
                .Add("10")
                .Add("0")
                .Add("20")
                .Add("0")
                .Add("30")
                .Add("0")
                .Add("3")
                .Add(BLOKNAME)
                .Add("1")
                .Add("")

                '軸ブロック
                .Add("0")
                .Add("LINE")
                .Add("5")
                .Add(Hex(Han_siku + 2))
                .Add("100")
                .Add("AcDbEntity")
                .Add("8")
                .Add("0")
                .Add("6")
                .Add("ByBlock")
                .Add("62")
                .Add("0")
                .Add("370")
                .Add("-2")
                .Add("100")
                .Add("AcDbLine")
                .Add("10")
                .Add("0")
                .Add("20")
                .Add("-0.5")
                .Add("30")
                .Add("0")
                .Add("11")
                .Add("0")
                .Add("21")
                .Add("0.5")
                .Add("31")
                .Add("0")

                '縦ブロック(点線)
                .Add("0")
                .Add("LINE")
                .Add("5")
                .Add(Hex(Han_siku + 3))
                .Add("100")
                .Add("AcDbEntity")
                .Add("8")
                .Add("0")
                .Add("6")
                .Add("ByBlock")
                .Add("62")
                .Add("0")
                .Add("370")
                .Add("-2")
                .Add("100")
                .Add("AcDbLine")
                .Add("10")
                .Add("0")
                .Add("20")
                .Add("0.5")
                .Add("30")
                .Add("0")
                .Add("11")
                .Add("0.2")
                .Add("21")
                .Add("-0.3")
                .Add("31")
                .Add("0")

                .Add("0")
                .Add("LINE")
                .Add("5")
                .Add(Hex(Han_siku + 4))
                .Add("100")
                .Add("AcDbEntity")
                .Add("8")
                .Add("0")
                .Add("6")
                .Add("ByBlock")
                .Add("62")
                .Add("0")
                .Add("370")
                .Add("-2")
                .Add("100")
                .Add("AcDbLine")
                .Add("10")
                .Add("0.2")
                .Add("20")
                .Add("-0.3")
                .Add("30")
                .Add("0")
                .Add("11")
                .Add("0.2")
                .Add("21")
                .Add("0.3")
                .Add("31")
                .Add("0")

                .Add("0")
                .Add("LINE")
                .Add("5")
                .Add(Hex(Han_siku + 5))
                .Add("100")
                .Add("AcDbEntity")
                .Add("8")
                .Add("0")
                .Add("6")
                .Add("ByBlock")
                .Add("62")
                .Add("0")
                .Add("370")
                .Add("-1")
                .Add("100")
                .Add("AcDbLine")
                .Add("10")
                .Add("0.2")
                .Add("20")
                .Add("0.3")
                .Add("30")
                .Add("0")
                .Add("11")
                .Add("0.4")
                .Add("21")
                .Add("-0.1")
                .Add("31")
                .Add("0")

                .Add("0")
                .Add("LINE")
                .Add("5")
                .Add(Hex(Han_siku + 6))
                .Add("100")
                .Add("AcDbEntity")
                .Add("8")
                .Add("0")
                .Add("6")
                .Add("ByBlock")
                .Add("62")
                .Add("0")
                .Add("370")
                .Add("-2")
                .Add("100")
                .Add("AcDbLine")
                .Add("10")
                .Add("0.4")
                .Add("20")
                .Add("-0.1")
                .Add("30")
                .Add("0")
                .Add("11")
                .Add("0.4")
                .Add("21")
                .Add("0.1")
                .Add("31")
                .Add("0")

                .Add("0")
                .Add("LINE")
                .Add("5")
                .Add(Hex(Han_siku + 7))
                .Add("100")
                .Add("AcDbEntity")
                .Add("8")
                .Add("0")
                .Add("6")
                .Add("ByBlock")
                .Add("62")
                .Add("0")
                .Add("370")
                .Add("-1")
                .Add("100")
                .Add("AcDbLine")
                .Add("10")
                .Add("0.4")
                .Add("20")
                .Add("0.1")
                .Add("30")
                .Add("0")
                .Add("11")
                .Add("0.5")
                .Add("21")
                .Add("0")
                .Add("31")
                .Add("0")

                .Add("0")
                .Add("ENDBLK")
                .Add("5")
                .Add(Hex(Han_siku + 8))
                .Add("100")
                .Add("AcDbEntity")
                .Add("8")
                .Add("0")
                .Add("100")
                .Add("AcDbBlockEnd")

                .Add("0")
                .Add("ENDSEC")
            End With
        End If

        ' gen3 block: two full-height lines at x 0 and x 0.2, using handles up to Han_siku+4.
        If Form_main.Opt_gen3.Checked = True Then
            With Lst_BLOCK
                .Add("0")
                .Add("BLOCK")
                .Add("5")
                .Add(Hex(Han_siku + 1))
                .Add("100")
                .Add("AcDbEntity")
                .Add("8")
                .Add("0")
                .Add("100")
                .Add("AcDbBlockBegin")
                .Add("2")
                .Add(BLOKNAME)
                .Add("70")
                .Add("0")
                .Add("10")
                .Add("0")
                .Add("20")
                .Add("0")
                .Add("30")
                .Add("0")
                .Add("3")
                .Add(BLOKNAME)
                .Add("1")
                .Add("")

                '軸ブロック
                .Add("0")
                .Add("LINE")
                .Add("5")
                .Add(Hex(Han_siku + 2))
                .Add("100")
                .Add("AcDbEntity")
                .Add("8")
                .Add("0")
                .Add("6")
                .Add("ByBlock")
                .Add("62")
                .Add("0")
                .Add("370")
                .Add("-2")
                .Add("100")
                .Add("AcDbLine")
                .Add("10")
                .Add("0")
                .Add("20")
                .Add("-0.5")
                .Add("30")
                .Add("0")
                .Add("11")
                .Add("0")
                .Add("21")
                .Add("0.5")
                .Add("31")
                .Add("0")

                .Add("0")
                .Add("LINE")
                .Add("5")
                .Add(Hex(Han_siku + 3))
                .Add("100")
                .Add("AcDbEntity")
                .Add("8")
                .Add("0")
                .Add("6")
                .Add("ByBlock")
                .Add("62")
                .Add("0")
                .Add("370")
                .Add("-2")
                .Add("100")
                .Add("AcDbLine")
                .Add("10")
                .Add("0.2")
                .Add("20")
                .Add("-0.5")
                .Add("30")
                .Add("0")
                .Add("11")
                .Add("0.2")
                .Add("21")
                .Add("0.5")
                .Add("31")
                .Add("0")

                .Add("0")
                .Add("ENDBLK")
                .Add("5")
                .Add(Hex(Han_siku + 4))
                .Add("100")
                .Add("AcDbEntity")
                .Add("8")
                .Add("0")
                .Add("100")
                .Add("AcDbBlockEnd")

                .Add("0")
                .Add("ENDSEC")
            End With
        End If

        ' keba2 block: a short vertical line of height 0.1 at x 0 and three lines converging to
        ' (1,0), using handles up to Han_siku+6.
        If Form_main.Opt_keba2.Checked = True Then
            With Lst_BLOCK
                .Add("0")
                .Add("BLOCK")
                .Add("5")
                .Add(Hex(Han_siku + 1))
                .Add("100")
                .Add("AcDbEntity")
                .Add("8")
                .Add("0")
                .Add("100")
                .Add("AcDbBlockBegin")
                .Add("2")
                .Add(BLOKNAME)
                .Add("70")
                .Add("0")
                .Add("10")
                .Add("0")
                .Add("20")
                .Add("0")
                .Add("30")
                .Add("0")
                .Add("3")
                .Add(BLOKNAME)
                .Add("1")
                .Add("")

                '軸ブロック
                .Add("0")
                .Add("LINE")
                .Add("5")
                .Add(Hex(Han_siku + 2))
                .Add("100")
                .Add("AcDbEntity")
                .Add("8")
                .Add("0")
                .Add("6")
                .Add("ByBlock")
                .Add("62")
                .Add("0")
                .Add("370")
                .Add("-2")
                .Add("100")
                .Add("AcDbLine")
                .Add("10")
                .Add("0")
                .Add("20")
                .Add("-0.05")
                .Add("30")
                .Add("0")
                .Add("11")
                .Add("0")
                .Add("21")
                .Add("0.05")
                .Add("31")
                .Add("0")

                .Add("0")
                .Add("LINE")
                .Add("5")
                .Add(Hex(Han_siku + 3))
                .Add("100")
                .Add("AcDbEntity")
                .Add("8")
                .Add("0")
                .Add("6")
                .Add("ByBlock")
                .Add("62")
                .Add("0")
                .Add("370")
                .Add("-2")
                .Add("100")
                .Add("AcDbLine")
                .Add("10")
                .Add("0")
                .Add("20")
                .Add("0")
                .Add("30")
                .Add("0")
                .Add("11")
                .Add("1")
                .Add("21")
                .Add("0")
                .Add("31")
                .Add("0")

                .Add("0")
                .Add("LINE")
                .Add("5")
                .Add(Hex(Han_siku + 4))
                .Add("100")
                .Add("AcDbEntity")
                .Add("8")
                .Add("0")
                .Add("6")
                .Add("ByBlock")
                .Add("62")
                .Add("0")
                .Add("370")
                .Add("-2")
                .Add("100")
                .Add("AcDbLine")
                .Add("10")
                .Add("0")
                .Add("20")
                .Add("-0.05")
                .Add("30")
                .Add("0")
                .Add("11")
                .Add("1")
                .Add("21")
                .Add("0")
                .Add("31")
                .Add("0")

                .Add("0")
                .Add("LINE")
                .Add("5")
                .Add(Hex(Han_siku + 5))
                .Add("100")
                .Add("AcDbEntity")
                .Add("8")
                .Add("0")
                .Add("6")
                .Add("ByBlock")
                .Add("62")
                .Add("0")
                .Add("370")
                .Add("-2")
                .Add("100")
                .Add("AcDbLine")
                .Add("10")
                .Add("0")
                .Add("20")
                .Add("0.05")
                .Add("30")
                .Add("0")
                .Add("11")
                .Add("1")
                .Add("21")
                .Add("0")
                .Add("31")
                .Add("0")

                .Add("0")
                .Add("ENDBLK")
                .Add("5")
                .Add(Hex(Han_siku + 6))
                .Add("100")
                .Add("AcDbEntity")
                .Add("8")
                .Add("0")
                .Add("100")
                .Add("AcDbBlockEnd")

                .Add("0")
                .Add("ENDSEC")
            End With
        End If
    End Sub


    ''' <summary>
    ''' Rewrites temp.dxf from the stored lists: header, then the new block for the gen and keba2
    ''' modes, then the new entities, then the objects text read by low_Listup. The old file is
    ''' deleted and recreated empty before FileOpen writes it line by line.
    ''' </summary>
    Public Sub DXF_Mkei()
        '名前を付けて保存。場所と名前を決める
        Dim objfs
        Dim I As Integer
        Dim FileCheck As Boolean = False

        Err10 = 0
        On Error GoTo L0

        strFileName = DXFout_name

        ' FileSystemObject deletes any existing file and creates an empty one, so the output never
        ' mixes with the earlier export.
        objfs = CreateObject("scripting.FileSystemobject")
        If objfs.FileExists(strFileName) Then
            objfs.deletefile(strFileName)
        End If

        objfs.CreateTextFile(strFileName, False).Close()
        objfs = Nothing

        '空のファイルを開く
        FileOpen(1, strFileName, OpenMode.Output)


        ' Set only after FileOpen succeeds, so L0 closes file 1 only when it is open.
        FileCheck = True


        ' These three modes use no block, so the full header, ending with the ENTITIES section
        ' start, is written and their entity lists go straight after it.
        If Form_main.Opt_keikaku.Checked = True Or Form_main.Opt_keba1.Checked = True Or Form_main.Opt_Houdo1.Checked = True Then
            For I = 0 To Lst_HEADER.Count - 1
                PrintLine(1, Lst_HEADER(I))
            Next
        Else
            ' Leaving out the last six header lines drops the BLOCKS section's 0/ENDSEC and the
            ' ENTITIES opening. Lst_BLOCK then adds its block and closes BLOCKS, and the entity
            ' list reopens ENTITIES.
            For I = 0 To Lst_HEADER.Count - 7
                PrintLine(1, Lst_HEADER(I))
            Next
            For I = 0 To Lst_BLOCK.Count - 1
                PrintLine(1, Lst_BLOCK(I))
            Next
        End If

        For I = 0 To Lst_ENTITIE.Count - 1
            PrintLine(1, Lst_ENTITIE(I))
        Next

        ' The objects text runs from after the old entities' ENDSEC through EOF, so the file ends
        ' as the export did.
        For I = 0 To Lst_OBJECT.Count - 1
            PrintLine(1, Lst_OBJECT(I))
        Next

        FileCheck = False

        FileClose(1)
        Exit Sub
L0:
        Beep()
        Err10 = MsgBox("予期せぬエラーが発生しました、データ作成を中断します。" & vbCr & "ご迷惑をおかけして申し訳ございません。エラー「10」", MsgBoxStyle.Question, "エラーが発生しました")

        If FileCheck Then
            FileClose(1)
        End If

    End Sub

    ''' <summary>
    ''' Starts a polyline command in the CAD session when it is idle at the command prompt, waits
    ''' for the user to finish, and exports the last-created object to temp.dxf. It sets cancel1
    ''' like Pline_DXFout.
    ''' </summary>
    Public Sub Make_polyDXFout()
        'オブジェクトのDXF出力が行われた場合の処理（2004.08.23サブルーチン化）
        Err1 = 0
        On Error GoTo L0
        Call AppActivate(Acad.proId)

        Call GetCommand()

        ' Checks for both the full-width and half-width katakana forms of the idle prompt; PLINE
        ' is sent only when one of them matches.
        If CommandText = "コマンド: " Or CommandText = "ｺﾏﾝﾄﾞ: " Then
            SendText = "PLINE"
            Call send_Com(SendText)
            Call GetCommand()
        End If

        DXFout_name = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & "\temp.dxf"
        ' A result of 2 from CommandWaited ends the run as cancelled before any export.
        If CommandWaited() = 2 Then
            cancel1 = 1
            Exit Sub
        End If

        ' "Last" exports the most recent object, which is the polyline just drawn.
        Call DXFout_S_Re("2000", "Last", 16)

        If GetDXF = 0 Then
            cancel1 = 1
            Exit Sub
        Else
            cancel1 = 0
            Exit Sub
        End If
L0:
        Beep()
        Err1 = MsgBox("予期せぬエラーが発生しました、データの取得を中断します。" & vbCr & "ご迷惑をおかけして申し訳ございません。エラー「1」", MsgBoxStyle.Question, "エラーが発生しました")
    End Sub

    ''' <summary>
    ''' Tests whether the probe line through (T_X1,T_Y1) and (T_X2,T_Y2) crosses one low segment,
    ''' given as its ends, bulge D and [Type]. It returns the distance from (T_X1,T_Y1) to the
    ''' crossing, or 0 when the crossing lies off the segment or the arc candidates coincide. It
    ''' also leaves the crossing in the module fields LwXxi and LwYyi.
    ''' </summary>
    Private Function NoriL(ByVal T_X1 As Double, ByVal T_Y1 As Double, ByVal T_X2 As Double, ByVal T_Y2 As Double, ByVal LX_1 As Double, ByVal LY_1 As Double, ByVal LX_2 As Double, ByVal LY_2 As Double, ByVal D As Double, ByVal [Type] As String) As Double
        On Error GoTo L0
        Dim LX_3 As Double, LY_3 As Double
        Dim LX_4 As Double, LY_4 As Double
        Dim NX_1, NY_1, NX_2, NY_2 As Double
        Dim Tplcon1X, TPLcon2Y As Double
        Dim Lw_x, Lw_y As Double
        Dim Bow As Double, M_tmp As Double
        Dim LEN1 As Double, LEN0 As Double, LEN2 As Double, KATA_L As Double, SIRI_L As Double
        Dim SUB1 As Double, SUB2, K As Double

        NX_1 = T_X1
        NY_1 = T_Y1
        NX_2 = T_X2
        NY_2 = T_Y2
        LX_3 = LX_1
        LY_3 = LY_1
        LX_4 = LX_2
        LY_4 = LY_2
        Bow = D
        ' Arc case: same candidate choice as Plan_LWcal. The candidate whose two arc parts add up
        ' to the arc length within 0.1 wins; otherwise the bulge sign decides.
        If [Type] = "ARC" Then
            M_tmp = coord.Arc_CV_R(Bow, LX_3, LY_3, LX_4, LY_4)
            LEN1 = coord.Arc_dist(M_tmp, LX_3, LY_3, LX_4, LY_4, Bow)
            Lw_x = coord.Arc_Mxy(Bow, LX_3, LY_3, LX_4, LY_4, 1)
            Lw_y = coord.Arc_Mxy(Bow, LX_3, LY_3, LX_4, LY_4, 2)
            LwXxi = coord.arc_line_p(NX_1, NY_1, NX_2, NY_2, Lw_x, Lw_y, M_tmp, 1)
            LwYyi = coord.arc_line_p(NX_1, NY_1, NX_2, NY_2, Lw_x, Lw_y, M_tmp, 2)
            Tplcon1X = coord.arc_line_p(NX_1, NY_1, NX_2, NY_2, Lw_x, Lw_y, M_tmp, 3)
            TPLcon2Y = coord.arc_line_p(NX_1, NY_1, NX_2, NY_2, Lw_x, Lw_y, M_tmp, 4)
            LEN0 = coord.line_dist(Tplcon1X, TPLcon2Y, LwXxi, LwYyi)
            KATA_L = coord.Arc_dist(M_tmp, LX_3, LY_3, LwXxi, LwYyi, Bow)
            SIRI_L = coord.Arc_dist(M_tmp, LX_4, LY_4, LwXxi, LwYyi, Bow)
            SUB2 = coord.Arc_dist(M_tmp, LX_3, LY_3, Tplcon1X, TPLcon2Y, Bow)
            SUB1 = coord.Arc_dist(M_tmp, LX_4, LY_4, Tplcon1X, TPLcon2Y, Bow)
            ' K measures the first candidate and K2 the second. Example: arc length 10 with parts
            ' 3 and 7.2 gives K 0.2, which fails, so the second candidate is tried.
            K = System.Math.Abs(KATA_L + SIRI_L - LEN1)
            Dim K2 As Double = System.Math.Abs(SUB2 + SUB1 - LEN1)
            If K < 0.1 Then
                LwXxi = LwXxi
                LwYyi = LwYyi
                KATA_L = KATA_L
                SIRI_L = SIRI_L
            ElseIf K2 < 0.1 Then
                LwXxi = Tplcon1X
                LwYyi = TPLcon2Y
                KATA_L = SUB2
                SIRI_L = SUB1
            Else
                If Bow > 0 Then
                    LwXxi = LwXxi
                    LwYyi = LwYyi
                    KATA_L = KATA_L
                    SIRI_L = SIRI_L
                Else
                    LwXxi = Tplcon1X
                    LwYyi = TPLcon2Y
                    KATA_L = SUB2
                    SIRI_L = SUB1
                End If
            End If
            LEN2 = coord.line_dist(NX_1, NY_1, LwXxi, LwYyi)
            ' Unlike Plan_LWcal, there is no exception for arcs larger than a semicircle: a
            ' crossing off the arc always returns 0.
            If LEN1 >= KATA_L And LEN1 >= SIRI_L Then
                If LEN0 <> 0 Then
                    NoriL = LEN2
                Else
                    NoriL = 0
                End If
            Else
                NoriL = 0
            End If
        Else
            ' Line case: the crossing lies on the segment when neither end is farther from it than
            ' the segment length.
            LEN1 = coord.line_dist(LX_3, LY_3, LX_4, LY_4)
            LwXxi = coord.twoline_p(LX_3, LY_3, LX_4, LY_4, NX_1, NY_1, NX_2, NY_2, 1)
            LwYyi = coord.twoline_p(LX_3, LY_3, LX_4, LY_4, NX_1, NY_1, NX_2, NY_2, 2)
            KATA_L = coord.line_dist(LX_3, LY_3, LwXxi, LwYyi)
            SIRI_L = coord.line_dist(LX_4, LY_4, LwXxi, LwYyi)
            LEN2 = coord.line_dist(NX_1, NY_1, LwXxi, LwYyi)
            If LEN1 >= KATA_L And LEN1 >= SIRI_L Then
                NoriL = LEN2
            Else
                NoriL = 0
            End If
        End If
        Exit Function
' An error jumps here and leaves the function at its default of 0, which callers read as no
' crossing.
L0:

    End Function

End Module
