Partial Class Form_main
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_main))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Opt_ObjDraw = New System.Windows.Forms.RadioButton()
        Me.Lbl_URL = New System.Windows.Forms.Label()
        Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog()
        Me.CommonDialog1Save = New System.Windows.Forms.SaveFileDialog()
        Me.Cmd_Save = New System.Windows.Forms.Button()
        Me.Cmd_Load = New System.Windows.Forms.Button()
        Me.SSTab1 = New System.Windows.Forms.TabControl()
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage()
        Me.Fra_Drawtyp = New System.Windows.Forms.GroupBox()
        Me.Cbo_bunkatu = New System.Windows.Forms.ComboBox()
        Me.Cbo_pit = New System.Windows.Forms.ComboBox()
        Me.Cmd_henka2 = New System.Windows.Forms.Button()
        Me.Cbo_henka2 = New System.Windows.Forms.ComboBox()
        Me.Chk_henka2 = New System.Windows.Forms.CheckBox()
        Me.Opt_pit = New System.Windows.Forms.RadioButton()
        Me.Opt_bunkatu = New System.Windows.Forms.RadioButton()
        Me.Cmd_pit = New System.Windows.Forms.Button()
        Me.Chk_henka = New System.Windows.Forms.CheckBox()
        Me.Cbo_henka = New System.Windows.Forms.ComboBox()
        Me.Cmd_henka = New System.Windows.Forms.Button()
        Me.Lbl_henka2 = New System.Windows.Forms.Label()
        Me.Lbl_henka = New System.Windows.Forms.Label()
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage()
        Me.Fra_setkigo = New System.Windows.Forms.GroupBox()
        Me.PB_Kigo = New System.Windows.Forms.PictureBox()
        Me.Chk_tateline = New System.Windows.Forms.CheckBox()
        Me.Opt_haba = New System.Windows.Forms.RadioButton()
        Me.Opt_hiritu = New System.Windows.Forms.RadioButton()
        Me.Cbo_TPB = New System.Windows.Forms.ComboBox()
        Me.Cmd_TPB = New System.Windows.Forms.Button()
        Me.Cbo_TPH = New System.Windows.Forms.ComboBox()
        Me.Cmd_TPH = New System.Windows.Forms.Button()
        Me.Cbo_HWritu = New System.Windows.Forms.ComboBox()
        Me.Opt_habakotei = New System.Windows.Forms.RadioButton()
        Me.Cbo_BWritu = New System.Windows.Forms.ComboBox()
        Me.Lbl_TPB = New System.Windows.Forms.Label()
        Me.Lbl_TPH = New System.Windows.Forms.Label()
        Me.Lbl_HWritu = New System.Windows.Forms.Label()
        Me.Lbl_BWritu = New System.Windows.Forms.Label()
        Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage()
        Me.Fra_TP_LW = New System.Windows.Forms.GroupBox()
        Me.Chk_kataW = New System.Windows.Forms.CheckBox()
        Me.Chk_siriW = New System.Windows.Forms.CheckBox()
        Me.Cbo_kataW = New System.Windows.Forms.ComboBox()
        Me.Cmd_kataW = New System.Windows.Forms.Button()
        Me.Cbo_siriW = New System.Windows.Forms.ComboBox()
        Me.Cmd_siriW = New System.Windows.Forms.Button()
        Me.Cmd_Cancel = New System.Windows.Forms.Button()
        Me.Cmd_OK = New System.Windows.Forms.Button()
        Me.Cmd_syoki = New System.Windows.Forms.Button()
        Me.Fra_Type = New System.Windows.Forms.GroupBox()
        Me.Chk_jiri = New System.Windows.Forms.CheckBox()
        Me.Chk_tanbu = New System.Windows.Forms.CheckBox()
        Me.Chk_ObjDEL = New System.Windows.Forms.CheckBox()
        Me.Opt_Draw4P = New System.Windows.Forms.RadioButton()
        Me.Fra_kigou = New System.Windows.Forms.GroupBox()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.PB_Keikaku = New System.Windows.Forms.PictureBox()
        Me.PB_Gen3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.PB_Keba2 = New System.Windows.Forms.PictureBox()
        Me.PB_Gen2 = New System.Windows.Forms.PictureBox()
        Me.PB_Hodo = New System.Windows.Forms.PictureBox()
        Me.PB_Keba1 = New System.Windows.Forms.PictureBox()
        Me.PB_Gen1 = New System.Windows.Forms.PictureBox()
        Me.Opt_Houdo1 = New System.Windows.Forms.RadioButton()
        Me.Opt_keikaku = New System.Windows.Forms.RadioButton()
        Me.Opt_keba2 = New System.Windows.Forms.RadioButton()
        Me.Opt_keba1 = New System.Windows.Forms.RadioButton()
        Me.Opt_gen3 = New System.Windows.Forms.RadioButton()
        Me.Opt_gen2 = New System.Windows.Forms.RadioButton()
        Me.Opt_gen1 = New System.Windows.Forms.RadioButton()
        Me.Cmd_Part = New System.Windows.Forms.Button()
        Me.Cmd_help = New System.Windows.Forms.Button()
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me.Fra_Drawtyp.SuspendLayout()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me.Fra_setkigo.SuspendLayout()
        CType(Me.PB_Kigo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTab1_TabPage2.SuspendLayout()
        Me.Fra_TP_LW.SuspendLayout()
        Me.Fra_Type.SuspendLayout()
        Me.Fra_kigou.SuspendLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Keikaku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Gen3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Keba2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Gen2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Hodo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Keba1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Gen1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Opt_ObjDraw
        '
        Me.Opt_ObjDraw.BackColor = System.Drawing.SystemColors.Control
        Me.Opt_ObjDraw.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt_ObjDraw.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt_ObjDraw.Location = New System.Drawing.Point(110, 20)
        Me.Opt_ObjDraw.Name = "Opt_ObjDraw"
        Me.Opt_ObjDraw.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt_ObjDraw.Size = New System.Drawing.Size(102, 22)
        Me.Opt_ObjDraw.TabIndex = 31
        Me.Opt_ObjDraw.TabStop = True
        Me.Opt_ObjDraw.Text = "図形を選択"
        Me.ToolTip1.SetToolTip(Me.Opt_ObjDraw, "既存のポリラインを選択します")
        Me.Opt_ObjDraw.UseVisualStyleBackColor = False
        '
        'Lbl_URL
        '
        Me.Lbl_URL.BackColor = System.Drawing.SystemColors.Control
        Me.Lbl_URL.Font = New System.Drawing.Font("ＭＳ 明朝", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_URL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Lbl_URL.Location = New System.Drawing.Point(686, 334)
        Me.Lbl_URL.Name = "Lbl_URL"
        Me.Lbl_URL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_URL.Size = New System.Drawing.Size(109, 32)
        Me.Lbl_URL.TabIndex = 87
        Me.Lbl_URL.Text = "BRABETRA"
        Me.ToolTip1.SetToolTip(Me.Lbl_URL, "dalmeniaのホームページをオープン")
        '
        'Cmd_Save
        '
        Me.Cmd_Save.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Cmd_Save.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_Save.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_Save.Location = New System.Drawing.Point(429, 335)
        Me.Cmd_Save.Name = "Cmd_Save"
        Me.Cmd_Save.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_Save.Size = New System.Drawing.Size(52, 52)
        Me.Cmd_Save.TabIndex = 97
        Me.Cmd_Save.Text = "保存"
        Me.Cmd_Save.UseVisualStyleBackColor = False
        '
        'Cmd_Load
        '
        Me.Cmd_Load.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Cmd_Load.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_Load.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_Load.Location = New System.Drawing.Point(380, 335)
        Me.Cmd_Load.Name = "Cmd_Load"
        Me.Cmd_Load.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_Load.Size = New System.Drawing.Size(50, 52)
        Me.Cmd_Load.TabIndex = 96
        Me.Cmd_Load.Text = "読込"
        Me.Cmd_Load.UseVisualStyleBackColor = False
        '
        'SSTab1
        '
        Me.SSTab1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 22)
        Me.SSTab1.Location = New System.Drawing.Point(293, 10)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(486, 265)
        Me.SSTab1.TabIndex = 49
        '
        '_SSTab1_TabPage0
        '
        Me._SSTab1_TabPage0.Controls.Add(Me.Fra_Drawtyp)
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 26)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(478, 235)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "配置方法"
        '
        'Fra_Drawtyp
        '
        Me.Fra_Drawtyp.BackColor = System.Drawing.SystemColors.Control
        Me.Fra_Drawtyp.Controls.Add(Me.Cbo_bunkatu)
        Me.Fra_Drawtyp.Controls.Add(Me.Cbo_pit)
        Me.Fra_Drawtyp.Controls.Add(Me.Cmd_henka2)
        Me.Fra_Drawtyp.Controls.Add(Me.Cbo_henka2)
        Me.Fra_Drawtyp.Controls.Add(Me.Chk_henka2)
        Me.Fra_Drawtyp.Controls.Add(Me.Opt_pit)
        Me.Fra_Drawtyp.Controls.Add(Me.Opt_bunkatu)
        Me.Fra_Drawtyp.Controls.Add(Me.Cmd_pit)
        Me.Fra_Drawtyp.Controls.Add(Me.Chk_henka)
        Me.Fra_Drawtyp.Controls.Add(Me.Cbo_henka)
        Me.Fra_Drawtyp.Controls.Add(Me.Cmd_henka)
        Me.Fra_Drawtyp.Controls.Add(Me.Lbl_henka2)
        Me.Fra_Drawtyp.Controls.Add(Me.Lbl_henka)
        Me.Fra_Drawtyp.ForeColor = System.Drawing.Color.Blue
        Me.Fra_Drawtyp.Location = New System.Drawing.Point(6, 4)
        Me.Fra_Drawtyp.Name = "Fra_Drawtyp"
        Me.Fra_Drawtyp.Padding = New System.Windows.Forms.Padding(0)
        Me.Fra_Drawtyp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Fra_Drawtyp.Size = New System.Drawing.Size(468, 232)
        Me.Fra_Drawtyp.TabIndex = 50
        Me.Fra_Drawtyp.TabStop = False
        Me.Fra_Drawtyp.Text = "配置方法"
        '
        'Cbo_bunkatu
        '
        Me.Cbo_bunkatu.BackColor = System.Drawing.SystemColors.Window
        Me.Cbo_bunkatu.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cbo_bunkatu.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cbo_bunkatu.Location = New System.Drawing.Point(340, 27)
        Me.Cbo_bunkatu.Name = "Cbo_bunkatu"
        Me.Cbo_bunkatu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cbo_bunkatu.Size = New System.Drawing.Size(117, 20)
        Me.Cbo_bunkatu.TabIndex = 55
        Me.Cbo_bunkatu.Text = "Combo2"
        '
        'Cbo_pit
        '
        Me.Cbo_pit.BackColor = System.Drawing.SystemColors.Window
        Me.Cbo_pit.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cbo_pit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cbo_pit.Location = New System.Drawing.Point(89, 27)
        Me.Cbo_pit.Name = "Cbo_pit"
        Me.Cbo_pit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cbo_pit.Size = New System.Drawing.Size(117, 20)
        Me.Cbo_pit.TabIndex = 56
        Me.Cbo_pit.Text = "Combo1"
        '
        'Cmd_henka2
        '
        Me.Cmd_henka2.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_henka2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_henka2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_henka2.Image = CType(resources.GetObject("Cmd_henka2.Image"), System.Drawing.Image)
        Me.Cmd_henka2.Location = New System.Drawing.Point(427, 99)
        Me.Cmd_henka2.Name = "Cmd_henka2"
        Me.Cmd_henka2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_henka2.Size = New System.Drawing.Size(30, 30)
        Me.Cmd_henka2.TabIndex = 92
        Me.Cmd_henka2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Cmd_henka2.UseVisualStyleBackColor = False
        '
        'Cbo_henka2
        '
        Me.Cbo_henka2.BackColor = System.Drawing.SystemColors.Window
        Me.Cbo_henka2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cbo_henka2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cbo_henka2.Location = New System.Drawing.Point(303, 106)
        Me.Cbo_henka2.Name = "Cbo_henka2"
        Me.Cbo_henka2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cbo_henka2.Size = New System.Drawing.Size(117, 20)
        Me.Cbo_henka2.TabIndex = 90
        Me.Cbo_henka2.Text = "Combo1"
        '
        'Chk_henka2
        '
        Me.Chk_henka2.BackColor = System.Drawing.SystemColors.Control
        Me.Chk_henka2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chk_henka2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Chk_henka2.Location = New System.Drawing.Point(11, 103)
        Me.Chk_henka2.Name = "Chk_henka2"
        Me.Chk_henka2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chk_henka2.Size = New System.Drawing.Size(222, 22)
        Me.Chk_henka2.TabIndex = 89
        Me.Chk_henka2.Text = "最小法幅以下は作図しない"
        Me.Chk_henka2.UseVisualStyleBackColor = False
        '
        'Opt_pit
        '
        Me.Opt_pit.BackColor = System.Drawing.SystemColors.Control
        Me.Opt_pit.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt_pit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt_pit.Location = New System.Drawing.Point(10, 24)
        Me.Opt_pit.Name = "Opt_pit"
        Me.Opt_pit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt_pit.Size = New System.Drawing.Size(84, 25)
        Me.Opt_pit.TabIndex = 58
        Me.Opt_pit.TabStop = True
        Me.Opt_pit.Text = "配置間隔"
        Me.Opt_pit.UseVisualStyleBackColor = False
        '
        'Opt_bunkatu
        '
        Me.Opt_bunkatu.BackColor = System.Drawing.SystemColors.Control
        Me.Opt_bunkatu.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt_bunkatu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt_bunkatu.Location = New System.Drawing.Point(257, 24)
        Me.Opt_bunkatu.Name = "Opt_bunkatu"
        Me.Opt_bunkatu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt_bunkatu.Size = New System.Drawing.Size(92, 25)
        Me.Opt_bunkatu.TabIndex = 57
        Me.Opt_bunkatu.TabStop = True
        Me.Opt_bunkatu.Text = "分割配置"
        Me.Opt_bunkatu.UseVisualStyleBackColor = False
        '
        'Cmd_pit
        '
        Me.Cmd_pit.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_pit.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_pit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_pit.Image = CType(resources.GetObject("Cmd_pit.Image"), System.Drawing.Image)
        Me.Cmd_pit.Location = New System.Drawing.Point(212, 22)
        Me.Cmd_pit.Name = "Cmd_pit"
        Me.Cmd_pit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_pit.Size = New System.Drawing.Size(30, 30)
        Me.Cmd_pit.TabIndex = 54
        Me.Cmd_pit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Cmd_pit.UseVisualStyleBackColor = False
        '
        'Chk_henka
        '
        Me.Chk_henka.BackColor = System.Drawing.SystemColors.Control
        Me.Chk_henka.Checked = True
        Me.Chk_henka.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Chk_henka.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chk_henka.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Chk_henka.Location = New System.Drawing.Point(11, 63)
        Me.Chk_henka.Name = "Chk_henka"
        Me.Chk_henka.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chk_henka.Size = New System.Drawing.Size(220, 25)
        Me.Chk_henka.TabIndex = 53
        Me.Chk_henka.Text = "最大法幅以上は作図しない"
        Me.Chk_henka.UseVisualStyleBackColor = False
        '
        'Cbo_henka
        '
        Me.Cbo_henka.BackColor = System.Drawing.SystemColors.Window
        Me.Cbo_henka.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cbo_henka.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cbo_henka.Location = New System.Drawing.Point(303, 65)
        Me.Cbo_henka.Name = "Cbo_henka"
        Me.Cbo_henka.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cbo_henka.Size = New System.Drawing.Size(117, 20)
        Me.Cbo_henka.TabIndex = 52
        Me.Cbo_henka.Text = "Combo1"
        '
        'Cmd_henka
        '
        Me.Cmd_henka.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_henka.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_henka.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_henka.Image = CType(resources.GetObject("Cmd_henka.Image"), System.Drawing.Image)
        Me.Cmd_henka.Location = New System.Drawing.Point(427, 58)
        Me.Cmd_henka.Name = "Cmd_henka"
        Me.Cmd_henka.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_henka.Size = New System.Drawing.Size(30, 30)
        Me.Cmd_henka.TabIndex = 51
        Me.Cmd_henka.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Cmd_henka.UseVisualStyleBackColor = False
        '
        'Lbl_henka2
        '
        Me.Lbl_henka2.BackColor = System.Drawing.SystemColors.Control
        Me.Lbl_henka2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl_henka2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl_henka2.Location = New System.Drawing.Point(237, 107)
        Me.Lbl_henka2.Name = "Lbl_henka2"
        Me.Lbl_henka2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_henka2.Size = New System.Drawing.Size(62, 22)
        Me.Lbl_henka2.TabIndex = 91
        Me.Lbl_henka2.Text = "最小法幅"
        '
        'Lbl_henka
        '
        Me.Lbl_henka.BackColor = System.Drawing.SystemColors.Control
        Me.Lbl_henka.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl_henka.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl_henka.Location = New System.Drawing.Point(237, 68)
        Me.Lbl_henka.Name = "Lbl_henka"
        Me.Lbl_henka.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_henka.Size = New System.Drawing.Size(62, 22)
        Me.Lbl_henka.TabIndex = 59
        Me.Lbl_henka.Text = "最大法幅"
        '
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.Controls.Add(Me.Fra_setkigo)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 26)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(478, 235)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "記号サイズ"
        '
        'Fra_setkigo
        '
        Me.Fra_setkigo.BackColor = System.Drawing.SystemColors.Control
        Me.Fra_setkigo.Controls.Add(Me.PB_Kigo)
        Me.Fra_setkigo.Controls.Add(Me.Chk_tateline)
        Me.Fra_setkigo.Controls.Add(Me.Opt_haba)
        Me.Fra_setkigo.Controls.Add(Me.Opt_hiritu)
        Me.Fra_setkigo.Controls.Add(Me.Cbo_TPB)
        Me.Fra_setkigo.Controls.Add(Me.Cmd_TPB)
        Me.Fra_setkigo.Controls.Add(Me.Cbo_TPH)
        Me.Fra_setkigo.Controls.Add(Me.Cmd_TPH)
        Me.Fra_setkigo.Controls.Add(Me.Cbo_HWritu)
        Me.Fra_setkigo.Controls.Add(Me.Opt_habakotei)
        Me.Fra_setkigo.Controls.Add(Me.Cbo_BWritu)
        Me.Fra_setkigo.Controls.Add(Me.Lbl_TPB)
        Me.Fra_setkigo.Controls.Add(Me.Lbl_TPH)
        Me.Fra_setkigo.Controls.Add(Me.Lbl_HWritu)
        Me.Fra_setkigo.Controls.Add(Me.Lbl_BWritu)
        Me.Fra_setkigo.ForeColor = System.Drawing.Color.Blue
        Me.Fra_setkigo.Location = New System.Drawing.Point(3, 4)
        Me.Fra_setkigo.Name = "Fra_setkigo"
        Me.Fra_setkigo.Padding = New System.Windows.Forms.Padding(0)
        Me.Fra_setkigo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Fra_setkigo.Size = New System.Drawing.Size(469, 225)
        Me.Fra_setkigo.TabIndex = 60
        Me.Fra_setkigo.TabStop = False
        Me.Fra_setkigo.Text = "記号サイズ"
        '
        'PB_Kigo
        '
        Me.PB_Kigo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PB_Kigo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PB_Kigo.Image = My.Resources.Resources.Kigo
        Me.PB_Kigo.Location = New System.Drawing.Point(261, 9)
        Me.PB_Kigo.Name = "PB_Kigo"
        Me.PB_Kigo.Size = New System.Drawing.Size(200, 100)
        Me.PB_Kigo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PB_Kigo.TabIndex = 96
        Me.PB_Kigo.TabStop = False
        '
        'Chk_tateline
        '
        Me.Chk_tateline.BackColor = System.Drawing.SystemColors.Control
        Me.Chk_tateline.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chk_tateline.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Chk_tateline.Location = New System.Drawing.Point(10, 195)
        Me.Chk_tateline.Name = "Chk_tateline"
        Me.Chk_tateline.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chk_tateline.Size = New System.Drawing.Size(312, 22)
        Me.Chk_tateline.TabIndex = 94
        Me.Chk_tateline.Text = "現況法記号の縦線の離れを無しにする"
        Me.Chk_tateline.UseVisualStyleBackColor = False
        '
        'Opt_haba
        '
        Me.Opt_haba.BackColor = System.Drawing.SystemColors.Control
        Me.Opt_haba.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt_haba.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt_haba.Location = New System.Drawing.Point(10, 15)
        Me.Opt_haba.Name = "Opt_haba"
        Me.Opt_haba.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt_haba.Size = New System.Drawing.Size(212, 25)
        Me.Opt_haba.TabIndex = 75
        Me.Opt_haba.TabStop = True
        Me.Opt_haba.Text = "記号頭幅と高さを固定する"
        Me.Opt_haba.UseVisualStyleBackColor = False
        '
        'Opt_hiritu
        '
        Me.Opt_hiritu.BackColor = System.Drawing.SystemColors.Control
        Me.Opt_hiritu.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt_hiritu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt_hiritu.Location = New System.Drawing.Point(10, 84)
        Me.Opt_hiritu.Name = "Opt_hiritu"
        Me.Opt_hiritu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt_hiritu.Size = New System.Drawing.Size(212, 25)
        Me.Opt_hiritu.TabIndex = 74
        Me.Opt_hiritu.TabStop = True
        Me.Opt_hiritu.Text = "法幅に応じ頭幅と高さを変る"
        Me.Opt_hiritu.UseVisualStyleBackColor = False
        '
        'Cbo_TPB
        '
        Me.Cbo_TPB.BackColor = System.Drawing.SystemColors.Window
        Me.Cbo_TPB.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cbo_TPB.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cbo_TPB.Location = New System.Drawing.Point(90, 119)
        Me.Cbo_TPB.Name = "Cbo_TPB"
        Me.Cbo_TPB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cbo_TPB.Size = New System.Drawing.Size(117, 20)
        Me.Cbo_TPB.TabIndex = 73
        Me.Cbo_TPB.Text = "Combo1"
        '
        'Cmd_TPB
        '
        Me.Cmd_TPB.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_TPB.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_TPB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_TPB.Image = CType(resources.GetObject("Cmd_TPB.Image"), System.Drawing.Image)
        Me.Cmd_TPB.Location = New System.Drawing.Point(213, 114)
        Me.Cmd_TPB.Name = "Cmd_TPB"
        Me.Cmd_TPB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_TPB.Size = New System.Drawing.Size(30, 30)
        Me.Cmd_TPB.TabIndex = 72
        Me.Cmd_TPB.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Cmd_TPB.UseVisualStyleBackColor = False
        '
        'Cbo_TPH
        '
        Me.Cbo_TPH.BackColor = System.Drawing.SystemColors.Window
        Me.Cbo_TPH.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cbo_TPH.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cbo_TPH.Location = New System.Drawing.Point(90, 158)
        Me.Cbo_TPH.Name = "Cbo_TPH"
        Me.Cbo_TPH.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cbo_TPH.Size = New System.Drawing.Size(117, 20)
        Me.Cbo_TPH.TabIndex = 71
        Me.Cbo_TPH.Text = "Combo1"
        '
        'Cmd_TPH
        '
        Me.Cmd_TPH.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_TPH.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_TPH.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_TPH.Image = CType(resources.GetObject("Cmd_TPH.Image"), System.Drawing.Image)
        Me.Cmd_TPH.Location = New System.Drawing.Point(213, 153)
        Me.Cmd_TPH.Name = "Cmd_TPH"
        Me.Cmd_TPH.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_TPH.Size = New System.Drawing.Size(30, 30)
        Me.Cmd_TPH.TabIndex = 70
        Me.Cmd_TPH.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Cmd_TPH.UseVisualStyleBackColor = False
        '
        'Cbo_HWritu
        '
        Me.Cbo_HWritu.BackColor = System.Drawing.SystemColors.Window
        Me.Cbo_HWritu.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cbo_HWritu.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cbo_HWritu.Location = New System.Drawing.Point(343, 158)
        Me.Cbo_HWritu.Name = "Cbo_HWritu"
        Me.Cbo_HWritu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cbo_HWritu.Size = New System.Drawing.Size(117, 20)
        Me.Cbo_HWritu.TabIndex = 69
        Me.Cbo_HWritu.Text = "Combo1"
        '
        'Opt_habakotei
        '
        Me.Opt_habakotei.BackColor = System.Drawing.SystemColors.Control
        Me.Opt_habakotei.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt_habakotei.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt_habakotei.Location = New System.Drawing.Point(10, 46)
        Me.Opt_habakotei.Name = "Opt_habakotei"
        Me.Opt_habakotei.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt_habakotei.Size = New System.Drawing.Size(217, 32)
        Me.Opt_habakotei.TabIndex = 68
        Me.Opt_habakotei.TabStop = True
        Me.Opt_habakotei.Text = "頭幅を固定し高さを変える"
        Me.Opt_habakotei.UseVisualStyleBackColor = False
        '
        'Cbo_BWritu
        '
        Me.Cbo_BWritu.BackColor = System.Drawing.SystemColors.Window
        Me.Cbo_BWritu.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cbo_BWritu.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cbo_BWritu.Location = New System.Drawing.Point(344, 119)
        Me.Cbo_BWritu.Name = "Cbo_BWritu"
        Me.Cbo_BWritu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cbo_BWritu.Size = New System.Drawing.Size(117, 20)
        Me.Cbo_BWritu.TabIndex = 67
        Me.Cbo_BWritu.Text = "Combo1"
        '
        'Lbl_TPB
        '
        Me.Lbl_TPB.BackColor = System.Drawing.SystemColors.Control
        Me.Lbl_TPB.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl_TPB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl_TPB.Location = New System.Drawing.Point(8, 122)
        Me.Lbl_TPB.Name = "Lbl_TPB"
        Me.Lbl_TPB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_TPB.Size = New System.Drawing.Size(92, 22)
        Me.Lbl_TPB.TabIndex = 79
        Me.Lbl_TPB.Text = "B = 記号頭幅"
        '
        'Lbl_TPH
        '
        Me.Lbl_TPH.BackColor = System.Drawing.SystemColors.Control
        Me.Lbl_TPH.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl_TPH.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl_TPH.Location = New System.Drawing.Point(8, 161)
        Me.Lbl_TPH.Name = "Lbl_TPH"
        Me.Lbl_TPH.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_TPH.Size = New System.Drawing.Size(92, 22)
        Me.Lbl_TPH.TabIndex = 78
        Me.Lbl_TPH.Text = "H = 記号高さ"
        '
        'Lbl_HWritu
        '
        Me.Lbl_HWritu.BackColor = System.Drawing.SystemColors.Control
        Me.Lbl_HWritu.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl_HWritu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl_HWritu.Location = New System.Drawing.Point(249, 161)
        Me.Lbl_HWritu.Name = "Lbl_HWritu"
        Me.Lbl_HWritu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_HWritu.Size = New System.Drawing.Size(112, 22)
        Me.Lbl_HWritu.TabIndex = 77
        Me.Lbl_HWritu.Text = "H% = 比率 H/W"
        '
        'Lbl_BWritu
        '
        Me.Lbl_BWritu.BackColor = System.Drawing.SystemColors.Control
        Me.Lbl_BWritu.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl_BWritu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl_BWritu.Location = New System.Drawing.Point(249, 122)
        Me.Lbl_BWritu.Name = "Lbl_BWritu"
        Me.Lbl_BWritu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_BWritu.Size = New System.Drawing.Size(112, 22)
        Me.Lbl_BWritu.TabIndex = 76
        Me.Lbl_BWritu.Text = "B% = 比率 B/W"
        '
        '_SSTab1_TabPage2
        '
        Me._SSTab1_TabPage2.Controls.Add(Me.Fra_TP_LW)
        Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 26)
        Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
        Me._SSTab1_TabPage2.Size = New System.Drawing.Size(478, 235)
        Me._SSTab1_TabPage2.TabIndex = 2
        Me._SSTab1_TabPage2.Text = "その他処理"
        '
        'Fra_TP_LW
        '
        Me.Fra_TP_LW.BackColor = System.Drawing.SystemColors.Control
        Me.Fra_TP_LW.Controls.Add(Me.Chk_kataW)
        Me.Fra_TP_LW.Controls.Add(Me.Chk_siriW)
        Me.Fra_TP_LW.Controls.Add(Me.Cbo_kataW)
        Me.Fra_TP_LW.Controls.Add(Me.Cmd_kataW)
        Me.Fra_TP_LW.Controls.Add(Me.Cbo_siriW)
        Me.Fra_TP_LW.Controls.Add(Me.Cmd_siriW)
        Me.Fra_TP_LW.ForeColor = System.Drawing.Color.Blue
        Me.Fra_TP_LW.Location = New System.Drawing.Point(7, 3)
        Me.Fra_TP_LW.Name = "Fra_TP_LW"
        Me.Fra_TP_LW.Padding = New System.Windows.Forms.Padding(0)
        Me.Fra_TP_LW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Fra_TP_LW.Size = New System.Drawing.Size(408, 102)
        Me.Fra_TP_LW.TabIndex = 80
        Me.Fra_TP_LW.TabStop = False
        Me.Fra_TP_LW.Text = "法肩，法尻処理"
        '
        'Chk_kataW
        '
        Me.Chk_kataW.BackColor = System.Drawing.SystemColors.Control
        Me.Chk_kataW.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chk_kataW.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Chk_kataW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Chk_kataW.Location = New System.Drawing.Point(10, 22)
        Me.Chk_kataW.Name = "Chk_kataW"
        Me.Chk_kataW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chk_kataW.Size = New System.Drawing.Size(214, 27)
        Me.Chk_kataW.TabIndex = 86
        Me.Chk_kataW.Text = "法肩より離して配置   TB ="
        Me.Chk_kataW.UseVisualStyleBackColor = False
        '
        'Chk_siriW
        '
        Me.Chk_siriW.BackColor = System.Drawing.SystemColors.Control
        Me.Chk_siriW.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chk_siriW.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Chk_siriW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Chk_siriW.Location = New System.Drawing.Point(10, 62)
        Me.Chk_siriW.Name = "Chk_siriW"
        Me.Chk_siriW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chk_siriW.Size = New System.Drawing.Size(214, 20)
        Me.Chk_siriW.TabIndex = 85
        Me.Chk_siriW.Text = "法尻より離して配置   LB ="
        Me.Chk_siriW.UseVisualStyleBackColor = False
        '
        'Cbo_kataW
        '
        Me.Cbo_kataW.BackColor = System.Drawing.SystemColors.Window
        Me.Cbo_kataW.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cbo_kataW.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cbo_kataW.Location = New System.Drawing.Point(230, 24)
        Me.Cbo_kataW.Name = "Cbo_kataW"
        Me.Cbo_kataW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cbo_kataW.Size = New System.Drawing.Size(117, 20)
        Me.Cbo_kataW.TabIndex = 84
        Me.Cbo_kataW.Text = "Combo1"
        '
        'Cmd_kataW
        '
        Me.Cmd_kataW.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_kataW.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_kataW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_kataW.Image = CType(resources.GetObject("Cmd_kataW.Image"), System.Drawing.Image)
        Me.Cmd_kataW.Location = New System.Drawing.Point(350, 18)
        Me.Cmd_kataW.Name = "Cmd_kataW"
        Me.Cmd_kataW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_kataW.Size = New System.Drawing.Size(30, 30)
        Me.Cmd_kataW.TabIndex = 83
        Me.Cmd_kataW.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Cmd_kataW.UseVisualStyleBackColor = False
        '
        'Cbo_siriW
        '
        Me.Cbo_siriW.BackColor = System.Drawing.SystemColors.Window
        Me.Cbo_siriW.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cbo_siriW.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cbo_siriW.Location = New System.Drawing.Point(230, 62)
        Me.Cbo_siriW.Name = "Cbo_siriW"
        Me.Cbo_siriW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cbo_siriW.Size = New System.Drawing.Size(117, 20)
        Me.Cbo_siriW.TabIndex = 82
        Me.Cbo_siriW.Text = "Combo2"
        '
        'Cmd_siriW
        '
        Me.Cmd_siriW.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_siriW.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_siriW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_siriW.Image = CType(resources.GetObject("Cmd_siriW.Image"), System.Drawing.Image)
        Me.Cmd_siriW.Location = New System.Drawing.Point(350, 57)
        Me.Cmd_siriW.Name = "Cmd_siriW"
        Me.Cmd_siriW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_siriW.Size = New System.Drawing.Size(30, 30)
        Me.Cmd_siriW.TabIndex = 81
        Me.Cmd_siriW.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Cmd_siriW.UseVisualStyleBackColor = False
        '
        'Cmd_Cancel
        '
        Me.Cmd_Cancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Cmd_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_Cancel.Location = New System.Drawing.Point(623, 335)
        Me.Cmd_Cancel.Name = "Cmd_Cancel"
        Me.Cmd_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_Cancel.Size = New System.Drawing.Size(62, 52)
        Me.Cmd_Cancel.TabIndex = 34
        Me.Cmd_Cancel.Text = "終了"
        Me.Cmd_Cancel.UseVisualStyleBackColor = False
        '
        'Cmd_OK
        '
        Me.Cmd_OK.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Cmd_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_OK.Location = New System.Drawing.Point(480, 335)
        Me.Cmd_OK.Name = "Cmd_OK"
        Me.Cmd_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_OK.Size = New System.Drawing.Size(85, 52)
        Me.Cmd_OK.TabIndex = 33
        Me.Cmd_OK.Text = "作図"
        Me.Cmd_OK.UseVisualStyleBackColor = False
        '
        'Cmd_syoki
        '
        Me.Cmd_syoki.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Cmd_syoki.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_syoki.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_syoki.Location = New System.Drawing.Point(296, 335)
        Me.Cmd_syoki.Name = "Cmd_syoki"
        Me.Cmd_syoki.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_syoki.Size = New System.Drawing.Size(85, 52)
        Me.Cmd_syoki.TabIndex = 32
        Me.Cmd_syoki.Text = "初期値"
        Me.Cmd_syoki.UseVisualStyleBackColor = False
        '
        'Fra_Type
        '
        Me.Fra_Type.BackColor = System.Drawing.SystemColors.Control
        Me.Fra_Type.Controls.Add(Me.Chk_jiri)
        Me.Fra_Type.Controls.Add(Me.Chk_tanbu)
        Me.Fra_Type.Controls.Add(Me.Chk_ObjDEL)
        Me.Fra_Type.Controls.Add(Me.Opt_ObjDraw)
        Me.Fra_Type.Controls.Add(Me.Opt_Draw4P)
        Me.Fra_Type.ForeColor = System.Drawing.Color.Blue
        Me.Fra_Type.Location = New System.Drawing.Point(299, 277)
        Me.Fra_Type.Name = "Fra_Type"
        Me.Fra_Type.Padding = New System.Windows.Forms.Padding(0)
        Me.Fra_Type.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Fra_Type.Size = New System.Drawing.Size(476, 52)
        Me.Fra_Type.TabIndex = 29
        Me.Fra_Type.TabStop = False
        Me.Fra_Type.Text = "作図方法"
        '
        'Chk_jiri
        '
        Me.Chk_jiri.Appearance = System.Windows.Forms.Appearance.Button
        Me.Chk_jiri.BackColor = System.Drawing.SystemColors.Control
        Me.Chk_jiri.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chk_jiri.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Chk_jiri.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Chk_jiri.Location = New System.Drawing.Point(373, 14)
        Me.Chk_jiri.Name = "Chk_jiri"
        Me.Chk_jiri.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chk_jiri.Size = New System.Drawing.Size(92, 34)
        Me.Chk_jiri.TabIndex = 93
        Me.Chk_jiri.Text = "法尻に垂直"
        Me.Chk_jiri.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Chk_jiri.UseVisualStyleBackColor = True
        '
        'Chk_tanbu
        '
        Me.Chk_tanbu.Appearance = System.Windows.Forms.Appearance.Button
        Me.Chk_tanbu.BackColor = System.Drawing.SystemColors.Control
        Me.Chk_tanbu.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chk_tanbu.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Chk_tanbu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Chk_tanbu.Location = New System.Drawing.Point(282, 14)
        Me.Chk_tanbu.Name = "Chk_tanbu"
        Me.Chk_tanbu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chk_tanbu.Size = New System.Drawing.Size(92, 34)
        Me.Chk_tanbu.TabIndex = 48
        Me.Chk_tanbu.Text = "端部配置"
        Me.Chk_tanbu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Chk_tanbu.UseVisualStyleBackColor = True
        '
        'Chk_ObjDEL
        '
        Me.Chk_ObjDEL.Appearance = System.Windows.Forms.Appearance.Button
        Me.Chk_ObjDEL.BackColor = System.Drawing.SystemColors.Control
        Me.Chk_ObjDEL.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chk_ObjDEL.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Chk_ObjDEL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Chk_ObjDEL.Location = New System.Drawing.Point(191, 14)
        Me.Chk_ObjDEL.Name = "Chk_ObjDEL"
        Me.Chk_ObjDEL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chk_ObjDEL.Size = New System.Drawing.Size(92, 34)
        Me.Chk_ObjDEL.TabIndex = 44
        Me.Chk_ObjDEL.Text = "削除する"
        Me.Chk_ObjDEL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Chk_ObjDEL.UseVisualStyleBackColor = True
        '
        'Opt_Draw4P
        '
        Me.Opt_Draw4P.BackColor = System.Drawing.SystemColors.Control
        Me.Opt_Draw4P.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt_Draw4P.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt_Draw4P.Location = New System.Drawing.Point(10, 20)
        Me.Opt_Draw4P.Name = "Opt_Draw4P"
        Me.Opt_Draw4P.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt_Draw4P.Size = New System.Drawing.Size(92, 22)
        Me.Opt_Draw4P.TabIndex = 30
        Me.Opt_Draw4P.TabStop = True
        Me.Opt_Draw4P.Text = "境界作成"
        Me.Opt_Draw4P.UseVisualStyleBackColor = False
        '
        'Fra_kigou
        '
        Me.Fra_kigou.BackColor = System.Drawing.SystemColors.Control
        Me.Fra_kigou.Controls.Add(Me.PictureBox9)
        Me.Fra_kigou.Controls.Add(Me.PB_Keikaku)
        Me.Fra_kigou.Controls.Add(Me.PB_Gen3)
        Me.Fra_kigou.Controls.Add(Me.PictureBox8)
        Me.Fra_kigou.Controls.Add(Me.PB_Keba2)
        Me.Fra_kigou.Controls.Add(Me.PB_Gen2)
        Me.Fra_kigou.Controls.Add(Me.PB_Hodo)
        Me.Fra_kigou.Controls.Add(Me.PB_Keba1)
        Me.Fra_kigou.Controls.Add(Me.PB_Gen1)
        Me.Fra_kigou.Controls.Add(Me.Opt_Houdo1)
        Me.Fra_kigou.Controls.Add(Me.Opt_keikaku)
        Me.Fra_kigou.Controls.Add(Me.Opt_keba2)
        Me.Fra_kigou.Controls.Add(Me.Opt_keba1)
        Me.Fra_kigou.Controls.Add(Me.Opt_gen3)
        Me.Fra_kigou.Controls.Add(Me.Opt_gen2)
        Me.Fra_kigou.Controls.Add(Me.Opt_gen1)
        Me.Fra_kigou.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Fra_kigou.ForeColor = System.Drawing.Color.Blue
        Me.Fra_kigou.Location = New System.Drawing.Point(10, 10)
        Me.Fra_kigou.Name = "Fra_kigou"
        Me.Fra_kigou.Padding = New System.Windows.Forms.Padding(0)
        Me.Fra_kigou.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Fra_kigou.Size = New System.Drawing.Size(277, 377)
        Me.Fra_kigou.TabIndex = 22
        Me.Fra_kigou.TabStop = False
        Me.Fra_kigou.Text = "記号"
        '
        'PictureBox9
        '
        Me.PictureBox9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PictureBox9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox9.Location = New System.Drawing.Point(183, 275)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(85, 85)
        Me.PictureBox9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox9.TabIndex = 96
        Me.PictureBox9.TabStop = False
        '
        'PB_Keikaku
        '
        Me.PB_Keikaku.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PB_Keikaku.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PB_Keikaku.Image = My.Resources.Resources.Keikaku
        Me.PB_Keikaku.Location = New System.Drawing.Point(183, 153)
        Me.PB_Keikaku.Name = "PB_Keikaku"
        Me.PB_Keikaku.Size = New System.Drawing.Size(85, 85)
        Me.PB_Keikaku.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PB_Keikaku.TabIndex = 96
        Me.PB_Keikaku.TabStop = False
        '
        'PB_Gen3
        '
        Me.PB_Gen3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PB_Gen3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PB_Gen3.Image = My.Resources.Resources.Gen3
        Me.PB_Gen3.Location = New System.Drawing.Point(183, 41)
        Me.PB_Gen3.Name = "PB_Gen3"
        Me.PB_Gen3.Size = New System.Drawing.Size(85, 85)
        Me.PB_Gen3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PB_Gen3.TabIndex = 96
        Me.PB_Gen3.TabStop = False
        '
        'PictureBox8
        '
        Me.PictureBox8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PictureBox8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox8.Location = New System.Drawing.Point(97, 275)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(85, 85)
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox8.TabIndex = 96
        Me.PictureBox8.TabStop = False
        '
        'PB_Keba2
        '
        Me.PB_Keba2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PB_Keba2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PB_Keba2.Image = My.Resources.Resources.Keba2
        Me.PB_Keba2.Location = New System.Drawing.Point(97, 153)
        Me.PB_Keba2.Name = "PB_Keba2"
        Me.PB_Keba2.Size = New System.Drawing.Size(85, 85)
        Me.PB_Keba2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PB_Keba2.TabIndex = 96
        Me.PB_Keba2.TabStop = False
        '
        'PB_Gen2
        '
        Me.PB_Gen2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PB_Gen2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PB_Gen2.Image = My.Resources.Resources.Gen2
        Me.PB_Gen2.Location = New System.Drawing.Point(97, 41)
        Me.PB_Gen2.Name = "PB_Gen2"
        Me.PB_Gen2.Size = New System.Drawing.Size(85, 85)
        Me.PB_Gen2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PB_Gen2.TabIndex = 96
        Me.PB_Gen2.TabStop = False
        '
        'PB_Hodo
        '
        Me.PB_Hodo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PB_Hodo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PB_Hodo.Image = My.Resources.Resources.Hodo
        Me.PB_Hodo.Location = New System.Drawing.Point(11, 275)
        Me.PB_Hodo.Name = "PB_Hodo"
        Me.PB_Hodo.Size = New System.Drawing.Size(85, 85)
        Me.PB_Hodo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PB_Hodo.TabIndex = 96
        Me.PB_Hodo.TabStop = False
        '
        'PB_Keba1
        '
        Me.PB_Keba1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PB_Keba1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PB_Keba1.Image = My.Resources.Resources.Keba1
        Me.PB_Keba1.Location = New System.Drawing.Point(11, 153)
        Me.PB_Keba1.Name = "PB_Keba1"
        Me.PB_Keba1.Size = New System.Drawing.Size(85, 85)
        Me.PB_Keba1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PB_Keba1.TabIndex = 96
        Me.PB_Keba1.TabStop = False
        '
        'PB_Gen1
        '
        Me.PB_Gen1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PB_Gen1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PB_Gen1.Image = My.Resources.Resources.Gen1
        Me.PB_Gen1.Location = New System.Drawing.Point(11, 41)
        Me.PB_Gen1.Name = "PB_Gen1"
        Me.PB_Gen1.Size = New System.Drawing.Size(85, 85)
        Me.PB_Gen1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PB_Gen1.TabIndex = 96
        Me.PB_Gen1.TabStop = False
        '
        'Opt_Houdo1
        '
        Me.Opt_Houdo1.BackColor = System.Drawing.SystemColors.Control
        Me.Opt_Houdo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt_Houdo1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt_Houdo1.Location = New System.Drawing.Point(11, 247)
        Me.Opt_Houdo1.Name = "Opt_Houdo1"
        Me.Opt_Houdo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt_Houdo1.Size = New System.Drawing.Size(92, 22)
        Me.Opt_Houdo1.TabIndex = 95
        Me.Opt_Houdo1.TabStop = True
        Me.Opt_Houdo1.Text = "崩土１"
        Me.Opt_Houdo1.UseVisualStyleBackColor = False
        '
        'Opt_keikaku
        '
        Me.Opt_keikaku.BackColor = System.Drawing.SystemColors.Control
        Me.Opt_keikaku.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt_keikaku.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt_keikaku.Location = New System.Drawing.Point(183, 128)
        Me.Opt_keikaku.Name = "Opt_keikaku"
        Me.Opt_keikaku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt_keikaku.Size = New System.Drawing.Size(82, 22)
        Me.Opt_keikaku.TabIndex = 40
        Me.Opt_keikaku.TabStop = True
        Me.Opt_keikaku.Text = "計画法"
        Me.Opt_keikaku.UseVisualStyleBackColor = False
        '
        'Opt_keba2
        '
        Me.Opt_keba2.BackColor = System.Drawing.SystemColors.Control
        Me.Opt_keba2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt_keba2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt_keba2.Location = New System.Drawing.Point(100, 128)
        Me.Opt_keba2.Name = "Opt_keba2"
        Me.Opt_keba2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt_keba2.Size = New System.Drawing.Size(92, 22)
        Me.Opt_keba2.TabIndex = 39
        Me.Opt_keba2.TabStop = True
        Me.Opt_keba2.Text = "ケバ線２"
        Me.Opt_keba2.UseVisualStyleBackColor = False
        '
        'Opt_keba1
        '
        Me.Opt_keba1.BackColor = System.Drawing.SystemColors.Control
        Me.Opt_keba1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt_keba1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt_keba1.Location = New System.Drawing.Point(12, 128)
        Me.Opt_keba1.Name = "Opt_keba1"
        Me.Opt_keba1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt_keba1.Size = New System.Drawing.Size(92, 22)
        Me.Opt_keba1.TabIndex = 38
        Me.Opt_keba1.TabStop = True
        Me.Opt_keba1.Text = "ケバ線１"
        Me.Opt_keba1.UseVisualStyleBackColor = False
        '
        'Opt_gen3
        '
        Me.Opt_gen3.BackColor = System.Drawing.SystemColors.Control
        Me.Opt_gen3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt_gen3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt_gen3.Location = New System.Drawing.Point(183, 19)
        Me.Opt_gen3.Name = "Opt_gen3"
        Me.Opt_gen3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt_gen3.Size = New System.Drawing.Size(82, 20)
        Me.Opt_gen3.TabIndex = 37
        Me.Opt_gen3.TabStop = True
        Me.Opt_gen3.Text = "現況法３"
        Me.Opt_gen3.UseVisualStyleBackColor = False
        '
        'Opt_gen2
        '
        Me.Opt_gen2.BackColor = System.Drawing.SystemColors.Control
        Me.Opt_gen2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt_gen2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt_gen2.Location = New System.Drawing.Point(100, 19)
        Me.Opt_gen2.Name = "Opt_gen2"
        Me.Opt_gen2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt_gen2.Size = New System.Drawing.Size(92, 20)
        Me.Opt_gen2.TabIndex = 36
        Me.Opt_gen2.TabStop = True
        Me.Opt_gen2.Text = "現況法２"
        Me.Opt_gen2.UseVisualStyleBackColor = False
        '
        'Opt_gen1
        '
        Me.Opt_gen1.BackColor = System.Drawing.SystemColors.Control
        Me.Opt_gen1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt_gen1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt_gen1.Location = New System.Drawing.Point(12, 19)
        Me.Opt_gen1.Name = "Opt_gen1"
        Me.Opt_gen1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt_gen1.Size = New System.Drawing.Size(92, 20)
        Me.Opt_gen1.TabIndex = 35
        Me.Opt_gen1.TabStop = True
        Me.Opt_gen1.Text = "現況法１"
        Me.Opt_gen1.UseVisualStyleBackColor = False
        '
        'Cmd_Part
        '
        Me.Cmd_Part.Location = New System.Drawing.Point(688, 358)
        Me.Cmd_Part.Name = "Cmd_Part"
        Me.Cmd_Part.Size = New System.Drawing.Size(85, 27)
        Me.Cmd_Part.TabIndex = 98
        Me.Cmd_Part.Text = "製品登録"
        Me.Cmd_Part.UseVisualStyleBackColor = True
        '
        'Cmd_help
        '
        Me.Cmd_help.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_help.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_help.Image = CType(resources.GetObject("Cmd_help.Image"), System.Drawing.Image)
        Me.Cmd_help.Location = New System.Drawing.Point(564, 335)
        Me.Cmd_help.Name = "Cmd_help"
        Me.Cmd_help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_help.Size = New System.Drawing.Size(60, 52)
        Me.Cmd_help.TabIndex = 41
        Me.Cmd_help.Text = "ヘルプ"
        Me.Cmd_help.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Cmd_help.UseVisualStyleBackColor = False
        '
        'Form_main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(782, 395)
        Me.Controls.Add(Me.Cmd_Part)
        Me.Controls.Add(Me.Cmd_Save)
        Me.Controls.Add(Me.Cmd_Load)
        Me.Controls.Add(Me.Cmd_help)
        Me.Controls.Add(Me.Cmd_Cancel)
        Me.Controls.Add(Me.Cmd_OK)
        Me.Controls.Add(Me.Cmd_syoki)
        Me.Controls.Add(Me.Fra_Type)
        Me.Controls.Add(Me.Fra_kigou)
        Me.Controls.Add(Me.Lbl_URL)
        Me.Controls.Add(Me.SSTab1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(113, 114)
        Me.MaximizeBox = False
        Me.Name = "Form_main"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Auto_法面"
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me.Fra_Drawtyp.ResumeLayout(False)
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me.Fra_setkigo.ResumeLayout(False)
        CType(Me.PB_Kigo, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab1_TabPage2.ResumeLayout(False)
        Me.Fra_TP_LW.ResumeLayout(False)
        Me.Fra_Type.ResumeLayout(False)
        Me.Fra_kigou.ResumeLayout(False)
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Keikaku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Gen3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Keba2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Gen2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Hodo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Keba1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Gen1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
