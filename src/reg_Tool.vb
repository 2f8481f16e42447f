''' <summary>
''' The product registration, kept per user in the registry. Only Dialog1's right password calls
''' regSetM, so a fresh user starts unregistered.
''' </summary>
Module reg_Tool
    ''' <summary>
    ''' 1 when registered, else 0. Set by regGetM and regSetM.
    ''' </summary>
    Public regTyp As Integer

    Private Const regApp As String = "Auto_法面"
    Private Const regSection As String = "Regist"
    Private Const regKey As String = "regTyp"

    ''' <summary>登録状態の読込み</summary>
    Public Sub regGetM()
        If GetSetting(regApp, regSection, regKey, "0") = "1" Then
            regTyp = 1
        Else
            regTyp = 0
        End If
    End Sub

    ''' <summary>登録状態の保存</summary>
    Public Sub regSetM()
        SaveSetting(regApp, regSection, regKey, "1")
        regTyp = 1
    End Sub
End Module
