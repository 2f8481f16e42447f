''' <summary>
''' Drives AutoCAD's command line around the drawing: the block-name check before the finished DXF
''' is brought in, bringing it in, and the distance the form's measure buttons ask for.
''' </summary>
Module Acad_ctl
    ''' <summary>
    ''' "True" when the open drawing already defines a block named "temp", else "False".
    ''' </summary>
    Public tempname As String
    ''' <summary>
    ''' The distance Get_DIST measured, as AutoCAD prints it.
    ''' </summary>
    Public P2_DIST As String

    ''' <summary>
    ''' Exports the whole drawing to MK_Autofile.dxf, the file DxfExtract2 reads, and looks for a
    ''' block named "temp" among its BLOCK_RECORD names. temp.dxf is left alone, because it holds
    ''' the output that DXF_in brings in.
    ''' </summary>
    Public Sub chk_BLOCK()
        tempname = "False"
        Dim FilePath As String = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & "\MK_Autofile.dxf"
        IO.File.Delete(FilePath)
        CommandWaited()
        GetAuto.SendText = "expert" & vbCr & "2" & vbCr & "filedia" & vbCr & "0" & vbCr & "dxfout" & vbCr & FilePath & vbCr & "v" & vbCr & "2000" & vbCr & "16"
        Call send_Com(GetAuto.SendText)
        GetAuto.SendText = "expert" & vbCr & "0" & vbCr & "filedia" & vbCr & "1"
        Call send_Com(GetAuto.SendText)

        ' Waits for the file as DXFout_S_Re does: up to 10 open attempts 1 second apart.
        Dim Found As Boolean = False
        For Cnt As Integer = 0 To 9
            Try
                Dim sr As New IO.StreamReader(FilePath)
                sr.Close()
                Found = True
                Exit For
            Catch ex As Exception
                System.Threading.Thread.Sleep(1000)
            End Try
        Next
        If Not Found Then Exit Sub

        Dim Names As String = DxfExtract2("TABLES", "BLOCK_RECORD", "BLOCK_RECORD", "2")
        For Each BlockName As String In Names.Split(CChar(vbCr))
            If String.Compare(Trim(BlockName), "temp", True) = 0 Then
                tempname = "True"
            End If
        Next
    End Sub

    ''' <summary>
    ''' Inserts temp.dxf as block "temp" at 0,0 with scale 1 and rotation 0, explodes it so the
    ''' marks become plain entities, and purges the "temp" definition. cancel1 is 1 when AutoCAD
    ''' reports a cancel, else 0.
    ''' </summary>
    Public Sub DXF_in()
        cancel1 = 0
        CommandWaited()
        GetAuto.SendText = "-insert" & vbCr & "temp=" & DXFout_name & vbCr & "0,0" & vbCr & "1" & vbCr & "1" & vbCr & "0"
        Call send_Com(GetAuto.SendText)
        If CommandWaited() = 2 Then
            cancel1 = 1
            Exit Sub
        End If
        GetAuto.SendText = "explode" & vbCr & "L" & vbCr
        Call send_Com(GetAuto.SendText)
        If CommandWaited() = 2 Then
            cancel1 = 1
            Exit Sub
        End If
        GetAuto.SendText = "-purge" & vbCr & "b" & vbCr & "temp" & vbCr & "n"
        Call send_Com(GetAuto.SendText)
        If CommandWaited() = 2 Then
            cancel1 = 1
        End If
    End Sub

    ''' <summary>
    ''' Measures a distance with AutoCAD's DIST command while the user picks two points. cancel1 is
    ''' 1 when AutoCAD is not ready or the command was cancelled, and P2_DIST is then unchanged.
    ''' </summary>
    Public Sub Get_DIST()
        cancel1 = 1
        Call com_Acad()
        If Acad.procName = "" Then
            MessageBox.Show("AutoCADが起動していません", "警告", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If Acad.dwgName = "" Then
            MessageBox.Show("図面が開かれていません。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Call AppActivate(Acad.proId)
        CommandWaited()
        GetAuto.SendText = "dist"
        Call send_Com(GetAuto.SendText)
        If CommandWaited() = 2 Then Exit Sub

        GetVariable("DISTANCE")
        P2_DIST = System_text
        cancel1 = 0
    End Sub
End Module
