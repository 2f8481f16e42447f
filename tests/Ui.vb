''' <summary>
''' Drives the program's own windows from the tests: the main window as the application opens it,
''' and the modal boxes that a user answers.
''' </summary>
Friend Module Ui
    Private Const Hidden As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    ''' <summary>
    ''' The main window's default instance, the one main_drw.vb and Dialog1.vb use.
    ''' </summary>
    Friend ReadOnly Property Main As Form_main
        Get
            Return slope_velnenix.My.MyProject.Forms.Form_main
        End Get
    End Property

    ''' <summary>
    ''' Opens the main window afresh, as MyApplication does at start, and returns the messages it
    ''' showed while loading.
    ''' </summary>
    Friend Function Start() As List(Of String)
        slope_velnenix.My.MyProject.Forms.Form_main = Nothing
        Return Answering(Sub() Main.Show())
    End Function

    ''' <summary>
    ''' Runs the action while each message box it opens is answered with the next reply (OK when
    ''' none is left) and each file dialog with fileName (Cancel when Nothing). Returns the texts of
    ''' the message boxes in order.
    ''' </summary>
    Friend Function Answering(action As Action, Optional fileName As String = Nothing, Optional replies As DialogResult() = Nothing) As List(Of String)
        Dim texts As New List(Of String)
        Dim pending As New Queue(Of DialogResult)(If(replies, {}))
        Dim timer As New Timer() With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In New ArrayList(Application.OpenForms)
                    If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                        texts.Add(CStr(f.GetType().GetField("msgbox_text", Hidden).GetValue(f)))
                        f.DialogResult = If(pending.Count > 0, pending.Dequeue(), DialogResult.OK)
                    ElseIf f.GetType().Name = "DialogForm" AndAlso f.Visible AndAlso f.Enabled Then
                        Dim dialog As FileDialog = If(Main.CommonDialog1Save.Visible(), Main.CommonDialog1Save, CType(Main.CommonDialog1Open, FileDialog))
                        If fileName Is Nothing Then
                            Field(Of Button)(dialog, "cancelButton").PerformClick()
                        Else
                            Field(Of ComboBox)(dialog, "fileNameComboBox").Text = fileName
                            ' Posted, so that this tick ends and a later one answers the box that
                            ' asks to overwrite; the dialog stays disabled while that box is open.
                            f.BeginInvoke(New Action(AddressOf Field(Of Button)(dialog, "openSaveButton").PerformClick))
                        End If
                    End If
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return texts
    End Function

    Private Function Field(Of T)(owner As Object, name As String) As T
        Return CType(GetType(FileDialog).GetField(name, Hidden).GetValue(owner), T)
    End Function

    <Runtime.CompilerServices.Extension>
    Private Function Visible(dialog As FileDialog) As Boolean
        Dim form = CType(GetType(FileDialog).GetField("form", Hidden).GetValue(dialog), Form)
        Return form IsNot Nothing AndAlso form.Visible
    End Function

    ''' <summary>
    ''' Raises a control's protected event method, such as OnKeyPress, as the user's input would.
    ''' </summary>
    Friend Sub Raise(control As Control, method As String, e As EventArgs)
        control.GetType().GetMethod(method, Hidden).Invoke(control, {e})
    End Sub
End Module
