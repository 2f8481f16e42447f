' Designer-side part of a Windows Forms form that declares its controls and dialogs as WithEvents
' fields, builds them through InitializeComponent in the constructor and releases them in Dispose.
' Because the fields are WithEvents, methods of this class can bind to their events with Handles
' clauses.
Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form_main
    Inherits System.Windows.Forms.Form

    '一般座標0系クラスの宣言
	Dim coord As New Class_coord

    ''' <summary>
    ''' Both start at zero, the default for Short, since nothing here assigns them.
    ''' </summary>
    Private setErr1 As Short
    Private setErr2 As Short
#Region "Windows フォーム デザイナーで生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        ' The base Form must be constructed before InitializeComponent adds controls to it.
        MyBase.New()
        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub
    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only when Disposing is True, that is, on an explicit
        ' Dispose call rather than during finalization.
        If Disposing Then
            ' Skips the call when no container was ever assigned, avoiding a null reference.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' Runs on both paths so the base Form always frees its own window resources.
        MyBase.Dispose(Disposing)
    End Sub
    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
	Friend WithEvents Cbo_siriW As System.Windows.Forms.ComboBox
	Friend WithEvents Cmd_siriW As System.Windows.Forms.Button
	Friend WithEvents Fra_TP_LW As System.Windows.Forms.GroupBox
	Friend WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
	Friend WithEvents Cmd_help As System.Windows.Forms.Button
	Friend WithEvents Cmd_Cancel As System.Windows.Forms.Button
	Friend WithEvents Cmd_OK As System.Windows.Forms.Button
	Friend WithEvents Cmd_syoki As System.Windows.Forms.Button
	Friend WithEvents Chk_jiri As System.Windows.Forms.CheckBox
	Friend WithEvents Chk_tanbu As System.Windows.Forms.CheckBox
	Friend WithEvents Chk_ObjDEL As System.Windows.Forms.CheckBox
	Friend WithEvents Opt_ObjDraw As System.Windows.Forms.RadioButton
	Friend WithEvents Opt_Draw4P As System.Windows.Forms.RadioButton
	Friend WithEvents Fra_Type As System.Windows.Forms.GroupBox
	Friend WithEvents Opt_Houdo1 As System.Windows.Forms.RadioButton
	Friend WithEvents Opt_keikaku As System.Windows.Forms.RadioButton
	Friend WithEvents Opt_keba2 As System.Windows.Forms.RadioButton
	Friend WithEvents Opt_keba1 As System.Windows.Forms.RadioButton
	Friend WithEvents Opt_gen3 As System.Windows.Forms.RadioButton
	Friend WithEvents Opt_gen2 As System.Windows.Forms.RadioButton
	Friend WithEvents Opt_gen1 As System.Windows.Forms.RadioButton
	Friend WithEvents Fra_kigou As System.Windows.Forms.GroupBox
	Friend WithEvents Lbl_URL As System.Windows.Forms.Label
	''' <summary>
	''' The open and save dialogs are held as separate fields.
	''' </summary>
	Friend WithEvents CommonDialog1Open As System.Windows.Forms.OpenFileDialog
	Friend WithEvents CommonDialog1Save As System.Windows.Forms.SaveFileDialog
#End Region
End Class
