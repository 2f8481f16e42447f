''' <summary>
''' Tests behind the registration check: each registers with the program's own regSetM, opens the
''' main window afresh, and afterwards removes the stored registration and the slope.ini that the
''' program writes beside itself, so a fresh start stays locked and starts from the defaults.
''' </summary>
Public MustInherit Class Registered
    Implements IDisposable

    Friend Shared ReadOnly Folder As String = IO.Path.GetDirectoryName(GetType(Form_main).Assembly.Location)
    Friend Shared ReadOnly IniPath As String = IO.Path.Combine(Folder, "slope.ini")

    Protected Sub New()
        regSetM()
        Start()
    End Sub

    Friend Shared Sub Unregister()
        If GetSetting("Auto_法面", "Regist", "regTyp") <> "" Then DeleteSetting("Auto_法面")
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        Unregister()
        IO.File.Delete(IniPath)
    End Sub
End Class
