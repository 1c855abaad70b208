Partial Class CaissonForm
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LabelK_m = New System.Windows.Forms.Label()
        Me.GroupBoxK_1 = New System.Windows.Forms.GroupBox()
        Me.CheckBoxK_A = New System.Windows.Forms.CheckBox()
        Me.ButtonK_Clr = New System.Windows.Forms.Button()
        Me.LabelK_Clr = New System.Windows.Forms.Label()
        Me.As_TextBoxK_Sb = New As_CustomControl.As_TextBox()
        Me.LabelK_Sb = New System.Windows.Forms.Label()
        Me.GroupBoxK_2 = New System.Windows.Forms.GroupBox()
        Me.LabelK_Z = New System.Windows.Forms.Label()
        Me.LabelK_Y = New System.Windows.Forms.Label()
        Me.As_TextBoxK_Z = New As_CustomControl.As_TextBox()
        Me.As_TextBoxK_Y = New As_CustomControl.As_TextBox()
        Me.As_TextBoxK_X = New As_CustomControl.As_TextBox()
        Me.LabelK_X = New System.Windows.Forms.Label()
        Me.LabelK_Hn = New System.Windows.Forms.Label()
        Me.LabelK_Bp = New System.Windows.Forms.Label()
        Me.LabelK_H = New System.Windows.Forms.Label()
        Me.LabelK_Kl = New System.Windows.Forms.Label()
        Me.LabelK_Slr = New System.Windows.Forms.Label()
        Me.LabelK_L = New System.Windows.Forms.Label()
        Me.LabelK_Kb = New System.Windows.Forms.Label()
        Me.LabelK_Sf = New System.Windows.Forms.Label()
        Me.LabelK_B = New System.Windows.Forms.Label()
        Me.As_TextBoxK_Hn = New As_CustomControl.As_TextBox()
        Me.As_TextBoxK_Bp = New As_CustomControl.As_TextBox()
        Me.As_TextBoxK_H = New As_CustomControl.As_TextBox()
        Me.As_TextBoxK_Kl = New As_CustomControl.As_TextBox()
        Me.As_TextBoxK_Slr = New As_CustomControl.As_TextBox()
        Me.As_TextBoxK_L = New As_CustomControl.As_TextBox()
        Me.As_TextBoxK_Kb = New As_CustomControl.As_TextBox()
        Me.As_TextBoxK_Sf = New As_CustomControl.As_TextBox()
        Me.As_TextBoxK_B = New As_CustomControl.As_TextBox()
        Me.LabelK_Name = New System.Windows.Forms.Label()
        Me.TextBoxK_Name = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBoxS_1 = New System.Windows.Forms.GroupBox()
        Me.LabelS_m = New System.Windows.Forms.Label()
        Me.GroupBoxS_4 = New System.Windows.Forms.GroupBox()
        Me.LabelS_LSumN = New System.Windows.Forms.Label()
        Me.LabelS_LEWN = New System.Windows.Forms.Label()
        Me.AeC_GRIDS_Ls = New As_CustomControl.AEC_GRID()
        Me.LabelS_LSum = New System.Windows.Forms.Label()
        Me.LabelS_LEW = New System.Windows.Forms.Label()
        Me.GroupBoxS_3 = New System.Windows.Forms.GroupBox()
        Me.LabelS_BSumN = New System.Windows.Forms.Label()
        Me.LabelS_BEWN = New System.Windows.Forms.Label()
        Me.LabelS_BSum = New System.Windows.Forms.Label()
        Me.LabelS_BEW = New System.Windows.Forms.Label()
        Me.AeC_GRIDS_Bs = New As_CustomControl.AEC_GRID()
        Me.GroupBoxS_2 = New System.Windows.Forms.GroupBox()
        Me.LabelS_nL = New System.Windows.Forms.Label()
        Me.As_TextBoxS_nL = New As_CustomControl.As_TextBox()
        Me.As_TextBoxS_nB = New As_CustomControl.As_TextBox()
        Me.LabelS_nB = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.GroupBoxH_1 = New System.Windows.Forms.GroupBox()
        Me.LabelH_m = New System.Windows.Forms.Label()
        Me.GroupBoxH_2 = New System.Windows.Forms.GroupBox()
        Me.CheckBoxH_HmKSw = New System.Windows.Forms.CheckBox()
        Me.LabelH_Z = New System.Windows.Forms.Label()
        Me.LabelH_Kbl = New System.Windows.Forms.Label()
        Me.LabelH_Sfblr = New System.Windows.Forms.Label()
        Me.LabelH_S = New System.Windows.Forms.Label()
        Me.As_TextBoxH_Z = New As_CustomControl.As_TextBox()
        Me.As_TextBoxH_Kbl = New As_CustomControl.As_TextBox()
        Me.As_TextBoxH_Sfblr = New As_CustomControl.As_TextBox()
        Me.As_TextBoxH_S = New As_CustomControl.As_TextBox()
        Me.LabelH_H = New System.Windows.Forms.Label()
        Me.As_TextBoxH_H = New As_CustomControl.As_TextBox()
        Me.CheckBoxH_KHSw = New System.Windows.Forms.CheckBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.GroupBoxF_1 = New System.Windows.Forms.GroupBox()
        Me.LabelF_m = New System.Windows.Forms.Label()
        Me.LabelF_Fs = New System.Windows.Forms.Label()
        Me.LabelF_Fb = New System.Windows.Forms.Label()
        Me.LabelF_Fh = New System.Windows.Forms.Label()
        Me.As_TextBoxF_Fs = New As_CustomControl.As_TextBox()
        Me.As_TextBoxF_Fb = New As_CustomControl.As_TextBox()
        Me.As_TextBoxF_Fh = New As_CustomControl.As_TextBox()
        Me.ComboBoxF_FTp = New System.Windows.Forms.ComboBox()
        Me.LabelF_FTp = New System.Windows.Forms.Label()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.GroupBoxN_1 = New System.Windows.Forms.GroupBox()
        Me.LabelN_m = New System.Windows.Forms.Label()
        Me.LabelN_LTN = New System.Windows.Forms.Label()
        Me.LabelN_LT = New System.Windows.Forms.Label()
        Me.AeC_GRIDN_LT = New As_CustomControl.AEC_GRID()
        Me.GroupBoxN_2 = New System.Windows.Forms.GroupBox()
        Me.RadioButtonN_SlTSw1 = New System.Windows.Forms.RadioButton()
        Me.RadioButtonN_SlTSw0 = New System.Windows.Forms.RadioButton()
        Me.AeC_GRIDN_NZ = New As_CustomControl.AEC_GRID()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.PictureBoxK_Clr = New System.Windows.Forms.PictureBox()
        Me.PictureBoxK_1 = New System.Windows.Forms.PictureBox()
        Me.PictureBoxS_1 = New System.Windows.Forms.PictureBox()
        Me.PictureBoxH_1 = New System.Windows.Forms.PictureBox()
        Me.PictureBoxF_1 = New System.Windows.Forms.PictureBox()
        Me.PictureBoxN_1 = New System.Windows.Forms.PictureBox()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBoxK_1.SuspendLayout()
        Me.GroupBoxK_2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBoxS_1.SuspendLayout()
        Me.GroupBoxS_4.SuspendLayout()
        CType(Me.AeC_GRIDS_Ls, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxS_3.SuspendLayout()
        CType(Me.AeC_GRIDS_Bs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxS_2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.GroupBoxH_1.SuspendLayout()
        Me.GroupBoxH_2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.GroupBoxF_1.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.GroupBoxN_1.SuspendLayout()
        CType(Me.AeC_GRIDN_LT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxN_2.SuspendLayout()
        CType(Me.AeC_GRIDN_NZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxK_Clr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxK_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxS_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxH_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxF_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxN_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Location = New System.Drawing.Point(210, 24)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(733, 656)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(725, 627)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LabelK_m)
        Me.Panel1.Controls.Add(Me.GroupBoxK_1)
        Me.Panel1.Controls.Add(Me.PictureBoxK_1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel1.Size = New System.Drawing.Size(725, 627)
        Me.Panel1.TabIndex = 27
        '
        'LabelK_m
        '
        Me.LabelK_m.AutoSize = True
        Me.LabelK_m.Location = New System.Drawing.Point(3, 606)
        Me.LabelK_m.Name = "LabelK_m"
        Me.LabelK_m.Size = New System.Drawing.Size(62, 15)
        Me.LabelK_m.TabIndex = 2
        Me.LabelK_m.Text = "メッセージ"
        '
        'GroupBoxK_1
        '
        Me.GroupBoxK_1.Controls.Add(Me.CheckBoxK_A)
        Me.GroupBoxK_1.Controls.Add(Me.PictureBoxK_Clr)
        Me.GroupBoxK_1.Controls.Add(Me.ButtonK_Clr)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_Clr)
        Me.GroupBoxK_1.Controls.Add(Me.As_TextBoxK_Sb)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_Sb)
        Me.GroupBoxK_1.Controls.Add(Me.GroupBoxK_2)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_Hn)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_Bp)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_H)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_Kl)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_Slr)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_L)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_Kb)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_Sf)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_B)
        Me.GroupBoxK_1.Controls.Add(Me.As_TextBoxK_Hn)
        Me.GroupBoxK_1.Controls.Add(Me.As_TextBoxK_Bp)
        Me.GroupBoxK_1.Controls.Add(Me.As_TextBoxK_H)
        Me.GroupBoxK_1.Controls.Add(Me.As_TextBoxK_Kl)
        Me.GroupBoxK_1.Controls.Add(Me.As_TextBoxK_Slr)
        Me.GroupBoxK_1.Controls.Add(Me.As_TextBoxK_L)
        Me.GroupBoxK_1.Controls.Add(Me.As_TextBoxK_Kb)
        Me.GroupBoxK_1.Controls.Add(Me.As_TextBoxK_Sf)
        Me.GroupBoxK_1.Controls.Add(Me.As_TextBoxK_B)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_Name)
        Me.GroupBoxK_1.Controls.Add(Me.TextBoxK_Name)
        Me.GroupBoxK_1.Location = New System.Drawing.Point(477, 3)
        Me.GroupBoxK_1.Name = "GroupBoxK_1"
        Me.GroupBoxK_1.Size = New System.Drawing.Size(242, 602)
        Me.GroupBoxK_1.TabIndex = 1
        Me.GroupBoxK_1.TabStop = False
        Me.GroupBoxK_1.Text = "基本条件"
        '
        'CheckBoxK_A
        '
        Me.CheckBoxK_A.AutoSize = True
        Me.CheckBoxK_A.Location = New System.Drawing.Point(24, 483)
        Me.CheckBoxK_A.Name = "CheckBoxK_A"
        Me.CheckBoxK_A.Size = New System.Drawing.Size(133, 19)
        Me.CheckBoxK_A.TabIndex = 27
        Me.CheckBoxK_A.Text = "モデルの半透明化"
        Me.CheckBoxK_A.UseVisualStyleBackColor = True
        Me.CheckBoxK_A.Visible = False
        '
        'ButtonK_Clr
        '
        Me.ButtonK_Clr.Location = New System.Drawing.Point(180, 455)
        Me.ButtonK_Clr.Name = "ButtonK_Clr"
        Me.ButtonK_Clr.Size = New System.Drawing.Size(47, 24)
        Me.ButtonK_Clr.TabIndex = 12
        Me.ButtonK_Clr.Text = "設定"
        Me.ButtonK_Clr.UseVisualStyleBackColor = True
        '
        'LabelK_Clr
        '
        Me.LabelK_Clr.AutoSize = True
        Me.LabelK_Clr.Location = New System.Drawing.Point(21, 459)
        Me.LabelK_Clr.Name = "LabelK_Clr"
        Me.LabelK_Clr.Size = New System.Drawing.Size(40, 15)
        Me.LabelK_Clr.TabIndex = 23
        Me.LabelK_Clr.Text = "カラー"
        '
        'As_TextBoxK_Sb
        '
        Me.As_TextBoxK_Sb.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_Sb.Keta = 3
        Me.As_TextBoxK_Sb.Location = New System.Drawing.Point(144, 105)
        Me.As_TextBoxK_Sb.Name = "As_TextBoxK_Sb"
        Me.As_TextBoxK_Sb.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_Sb.TabIndex = 3
        '
        'LabelK_Sb
        '
        Me.LabelK_Sb.AutoSize = True
        Me.LabelK_Sb.Location = New System.Drawing.Point(21, 108)
        Me.LabelK_Sb.Name = "LabelK_Sb"
        Me.LabelK_Sb.Size = New System.Drawing.Size(73, 15)
        Me.LabelK_Sb.TabIndex = 22
        Me.LabelK_Sb.Text = "後壁厚(m)"
        '
        'GroupBoxK_2
        '
        Me.GroupBoxK_2.Controls.Add(Me.LabelK_Z)
        Me.GroupBoxK_2.Controls.Add(Me.LabelK_Y)
        Me.GroupBoxK_2.Controls.Add(Me.As_TextBoxK_Z)
        Me.GroupBoxK_2.Controls.Add(Me.As_TextBoxK_Y)
        Me.GroupBoxK_2.Controls.Add(Me.As_TextBoxK_X)
        Me.GroupBoxK_2.Controls.Add(Me.LabelK_X)
        Me.GroupBoxK_2.Location = New System.Drawing.Point(6, 312)
        Me.GroupBoxK_2.Name = "GroupBoxK_2"
        Me.GroupBoxK_2.Size = New System.Drawing.Size(229, 132)
        Me.GroupBoxK_2.TabIndex = 11
        Me.GroupBoxK_2.TabStop = False
        Me.GroupBoxK_2.Text = "配置基準"
        '
        'LabelK_Z
        '
        Me.LabelK_Z.AutoSize = True
        Me.LabelK_Z.Location = New System.Drawing.Point(15, 84)
        Me.LabelK_Z.Name = "LabelK_Z"
        Me.LabelK_Z.Size = New System.Drawing.Size(15, 15)
        Me.LabelK_Z.TabIndex = 16
        Me.LabelK_Z.Text = "Z"
        '
        'LabelK_Y
        '
        Me.LabelK_Y.AutoSize = True
        Me.LabelK_Y.Location = New System.Drawing.Point(15, 60)
        Me.LabelK_Y.Name = "LabelK_Y"
        Me.LabelK_Y.Size = New System.Drawing.Size(16, 15)
        Me.LabelK_Y.TabIndex = 15
        Me.LabelK_Y.Text = "Y"
        '
        'As_TextBoxK_Z
        '
        Me.As_TextBoxK_Z.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_Z.Keta = 3
        Me.As_TextBoxK_Z.Location = New System.Drawing.Point(138, 81)
        Me.As_TextBoxK_Z.Name = "As_TextBoxK_Z"
        Me.As_TextBoxK_Z.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_Z.TabIndex = 2
        '
        'As_TextBoxK_Y
        '
        Me.As_TextBoxK_Y.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_Y.Keta = 3
        Me.As_TextBoxK_Y.Location = New System.Drawing.Point(138, 57)
        Me.As_TextBoxK_Y.Name = "As_TextBoxK_Y"
        Me.As_TextBoxK_Y.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_Y.TabIndex = 1
        '
        'As_TextBoxK_X
        '
        Me.As_TextBoxK_X.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_X.Keta = 3
        Me.As_TextBoxK_X.Location = New System.Drawing.Point(138, 33)
        Me.As_TextBoxK_X.Name = "As_TextBoxK_X"
        Me.As_TextBoxK_X.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_X.TabIndex = 0
        '
        'LabelK_X
        '
        Me.LabelK_X.AutoSize = True
        Me.LabelK_X.Location = New System.Drawing.Point(15, 36)
        Me.LabelK_X.Name = "LabelK_X"
        Me.LabelK_X.Size = New System.Drawing.Size(16, 15)
        Me.LabelK_X.TabIndex = 3
        Me.LabelK_X.Text = "X"
        '
        'LabelK_Hn
        '
        Me.LabelK_Hn.AutoSize = True
        Me.LabelK_Hn.Location = New System.Drawing.Point(21, 276)
        Me.LabelK_Hn.Name = "LabelK_Hn"
        Me.LabelK_Hn.Size = New System.Drawing.Size(64, 15)
        Me.LabelK_Hn.TabIndex = 20
        Me.LabelK_Hn.Text = "ハンチ(m)"
        '
        'LabelK_Bp
        '
        Me.LabelK_Bp.AutoSize = True
        Me.LabelK_Bp.Location = New System.Drawing.Point(21, 252)
        Me.LabelK_Bp.Name = "LabelK_Bp"
        Me.LabelK_Bp.Size = New System.Drawing.Size(73, 15)
        Me.LabelK_Bp.TabIndex = 19
        Me.LabelK_Bp.Text = "底版厚(m)"
        '
        'LabelK_H
        '
        Me.LabelK_H.AutoSize = True
        Me.LabelK_H.Location = New System.Drawing.Point(21, 228)
        Me.LabelK_H.Name = "LabelK_H"
        Me.LabelK_H.Size = New System.Drawing.Size(53, 15)
        Me.LabelK_H.TabIndex = 18
        Me.LabelK_H.Text = "高さ(m)"
        '
        'LabelK_Kl
        '
        Me.LabelK_Kl.AutoSize = True
        Me.LabelK_Kl.Location = New System.Drawing.Point(21, 204)
        Me.LabelK_Kl.Name = "LabelK_Kl"
        Me.LabelK_Kl.Size = New System.Drawing.Size(113, 15)
        Me.LabelK_Kl.TabIndex = 17
        Me.LabelK_Kl.Text = "隔壁厚(法平)(m)"
        '
        'LabelK_Slr
        '
        Me.LabelK_Slr.AutoSize = True
        Me.LabelK_Slr.Location = New System.Drawing.Point(21, 180)
        Me.LabelK_Slr.Name = "LabelK_Slr"
        Me.LabelK_Slr.Size = New System.Drawing.Size(113, 15)
        Me.LabelK_Slr.TabIndex = 16
        Me.LabelK_Slr.Text = "側壁厚(法平)(m)"
        '
        'LabelK_L
        '
        Me.LabelK_L.AutoSize = True
        Me.LabelK_L.Location = New System.Drawing.Point(21, 156)
        Me.LabelK_L.Name = "LabelK_L"
        Me.LabelK_L.Size = New System.Drawing.Size(58, 15)
        Me.LabelK_L.TabIndex = 15
        Me.LabelK_L.Text = "延長(m)"
        '
        'LabelK_Kb
        '
        Me.LabelK_Kb.AutoSize = True
        Me.LabelK_Kb.Location = New System.Drawing.Point(21, 132)
        Me.LabelK_Kb.Name = "LabelK_Kb"
        Me.LabelK_Kb.Size = New System.Drawing.Size(113, 15)
        Me.LabelK_Kb.TabIndex = 14
        Me.LabelK_Kb.Text = "隔壁厚(法直)(m)"
        '
        'LabelK_Sf
        '
        Me.LabelK_Sf.AutoSize = True
        Me.LabelK_Sf.Location = New System.Drawing.Point(21, 84)
        Me.LabelK_Sf.Name = "LabelK_Sf"
        Me.LabelK_Sf.Size = New System.Drawing.Size(73, 15)
        Me.LabelK_Sf.TabIndex = 13
        Me.LabelK_Sf.Text = "前壁厚(m)"
        '
        'LabelK_B
        '
        Me.LabelK_B.AutoSize = True
        Me.LabelK_B.Location = New System.Drawing.Point(21, 60)
        Me.LabelK_B.Name = "LabelK_B"
        Me.LabelK_B.Size = New System.Drawing.Size(43, 15)
        Me.LabelK_B.TabIndex = 12
        Me.LabelK_B.Text = "幅(m)"
        '
        'As_TextBoxK_Hn
        '
        Me.As_TextBoxK_Hn.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_Hn.Keta = 3
        Me.As_TextBoxK_Hn.Location = New System.Drawing.Point(144, 273)
        Me.As_TextBoxK_Hn.Name = "As_TextBoxK_Hn"
        Me.As_TextBoxK_Hn.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_Hn.TabIndex = 10
        '
        'As_TextBoxK_Bp
        '
        Me.As_TextBoxK_Bp.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_Bp.Keta = 3
        Me.As_TextBoxK_Bp.Location = New System.Drawing.Point(144, 249)
        Me.As_TextBoxK_Bp.Name = "As_TextBoxK_Bp"
        Me.As_TextBoxK_Bp.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_Bp.TabIndex = 9
        '
        'As_TextBoxK_H
        '
        Me.As_TextBoxK_H.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_H.Keta = 3
        Me.As_TextBoxK_H.Location = New System.Drawing.Point(144, 225)
        Me.As_TextBoxK_H.Name = "As_TextBoxK_H"
        Me.As_TextBoxK_H.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_H.TabIndex = 8
        '
        'As_TextBoxK_Kl
        '
        Me.As_TextBoxK_Kl.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_Kl.Keta = 3
        Me.As_TextBoxK_Kl.Location = New System.Drawing.Point(144, 201)
        Me.As_TextBoxK_Kl.Name = "As_TextBoxK_Kl"
        Me.As_TextBoxK_Kl.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_Kl.TabIndex = 7
        '
        'As_TextBoxK_Slr
        '
        Me.As_TextBoxK_Slr.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_Slr.Keta = 3
        Me.As_TextBoxK_Slr.Location = New System.Drawing.Point(144, 177)
        Me.As_TextBoxK_Slr.Name = "As_TextBoxK_Slr"
        Me.As_TextBoxK_Slr.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_Slr.TabIndex = 6
        '
        'As_TextBoxK_L
        '
        Me.As_TextBoxK_L.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_L.Keta = 3
        Me.As_TextBoxK_L.Location = New System.Drawing.Point(144, 153)
        Me.As_TextBoxK_L.Name = "As_TextBoxK_L"
        Me.As_TextBoxK_L.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_L.TabIndex = 5
        '
        'As_TextBoxK_Kb
        '
        Me.As_TextBoxK_Kb.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_Kb.Keta = 3
        Me.As_TextBoxK_Kb.Location = New System.Drawing.Point(144, 129)
        Me.As_TextBoxK_Kb.Name = "As_TextBoxK_Kb"
        Me.As_TextBoxK_Kb.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_Kb.TabIndex = 4
        '
        'As_TextBoxK_Sf
        '
        Me.As_TextBoxK_Sf.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_Sf.Keta = 3
        Me.As_TextBoxK_Sf.Location = New System.Drawing.Point(144, 81)
        Me.As_TextBoxK_Sf.Name = "As_TextBoxK_Sf"
        Me.As_TextBoxK_Sf.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_Sf.TabIndex = 2
        '
        'As_TextBoxK_B
        '
        Me.As_TextBoxK_B.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_B.Keta = 3
        Me.As_TextBoxK_B.Location = New System.Drawing.Point(144, 57)
        Me.As_TextBoxK_B.Name = "As_TextBoxK_B"
        Me.As_TextBoxK_B.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_B.TabIndex = 1
        '
        'LabelK_Name
        '
        Me.LabelK_Name.AutoSize = True
        Me.LabelK_Name.Location = New System.Drawing.Point(21, 36)
        Me.LabelK_Name.Name = "LabelK_Name"
        Me.LabelK_Name.Size = New System.Drawing.Size(37, 15)
        Me.LabelK_Name.TabIndex = 2
        Me.LabelK_Name.Text = "名称"
        '
        'TextBoxK_Name
        '
        Me.TextBoxK_Name.Location = New System.Drawing.Point(78, 33)
        Me.TextBoxK_Name.Name = "TextBoxK_Name"
        Me.TextBoxK_Name.Size = New System.Drawing.Size(148, 22)
        Me.TextBoxK_Name.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(725, 627)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.GroupBoxS_1)
        Me.Panel2.Controls.Add(Me.PictureBoxS_1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel2.Size = New System.Drawing.Size(725, 627)
        Me.Panel2.TabIndex = 4
        '
        'GroupBoxS_1
        '
        Me.GroupBoxS_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxS_1.Controls.Add(Me.LabelS_m)
        Me.GroupBoxS_1.Controls.Add(Me.GroupBoxS_4)
        Me.GroupBoxS_1.Controls.Add(Me.GroupBoxS_3)
        Me.GroupBoxS_1.Controls.Add(Me.GroupBoxS_2)
        Me.GroupBoxS_1.Location = New System.Drawing.Point(6, 315)
        Me.GroupBoxS_1.Name = "GroupBoxS_1"
        Me.GroupBoxS_1.Size = New System.Drawing.Size(713, 305)
        Me.GroupBoxS_1.TabIndex = 1
        Me.GroupBoxS_1.TabStop = False
        Me.GroupBoxS_1.Text = "室寸法"
        '
        'LabelS_m
        '
        Me.LabelS_m.AutoSize = True
        Me.LabelS_m.Location = New System.Drawing.Point(3, 264)
        Me.LabelS_m.Name = "LabelS_m"
        Me.LabelS_m.Size = New System.Drawing.Size(62, 15)
        Me.LabelS_m.TabIndex = 3
        Me.LabelS_m.Text = "メッセージ"
        '
        'GroupBoxS_4
        '
        Me.GroupBoxS_4.Controls.Add(Me.LabelS_LSumN)
        Me.GroupBoxS_4.Controls.Add(Me.LabelS_LEWN)
        Me.GroupBoxS_4.Controls.Add(Me.AeC_GRIDS_Ls)
        Me.GroupBoxS_4.Controls.Add(Me.LabelS_LSum)
        Me.GroupBoxS_4.Controls.Add(Me.LabelS_LEW)
        Me.GroupBoxS_4.Location = New System.Drawing.Point(468, 30)
        Me.GroupBoxS_4.Name = "GroupBoxS_4"
        Me.GroupBoxS_4.Size = New System.Drawing.Size(231, 264)
        Me.GroupBoxS_4.TabIndex = 2
        Me.GroupBoxS_4.TabStop = False
        Me.GroupBoxS_4.Text = "室幅-法平方向"
        '
        'LabelS_LSumN
        '
        Me.LabelS_LSumN.AutoSize = True
        Me.LabelS_LSumN.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelS_LSumN.Location = New System.Drawing.Point(132, 237)
        Me.LabelS_LSumN.Name = "LabelS_LSumN"
        Me.LabelS_LSumN.Size = New System.Drawing.Size(87, 15)
        Me.LabelS_LSumN.TabIndex = 24
        Me.LabelS_LSumN.Text = "000000.000"
        '
        'LabelS_LEWN
        '
        Me.LabelS_LEWN.AutoSize = True
        Me.LabelS_LEWN.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelS_LEWN.Location = New System.Drawing.Point(132, 216)
        Me.LabelS_LEWN.Name = "LabelS_LEWN"
        Me.LabelS_LEWN.Size = New System.Drawing.Size(87, 15)
        Me.LabelS_LEWN.TabIndex = 23
        Me.LabelS_LEWN.Text = "000000.000"
        '
        'AeC_GRIDS_Ls
        '
        Me.AeC_GRIDS_Ls.AEC_Cell_Col_Flg = True
        Me.AeC_GRIDS_Ls.AEC_Cell_EditFlg = True
        Me.AeC_GRIDS_Ls.AEC_Cell_MAX_Value = 0.0R
        Me.AeC_GRIDS_Ls.AEC_Cell_MIN_Value = 0.0R
        Me.AeC_GRIDS_Ls.AEC_CellBackColorNotEdit = System.Drawing.Color.LightGray
        Me.AeC_GRIDS_Ls.AEC_CellColorCheckOn = System.Drawing.Color.LightGreen
        Me.AeC_GRIDS_Ls.AEC_CellForeColorNotEdit = System.Drawing.Color.Black
        Me.AeC_GRIDS_Ls.AEC_CellPst_ReadOnlyFlg = False
        Me.AeC_GRIDS_Ls.AEC_EnterFlg = False
        Me.AeC_GRIDS_Ls.AEC_GridName = ""
        Me.AeC_GRIDS_Ls.AEC_Gyo_CFlg = False
        Me.AeC_GRIDS_Ls.AEC_Gyo_Nmax = 0
        Me.AeC_GRIDS_Ls.AEC_HelpMsgCtl = Nothing
        Me.AeC_GRIDS_Ls.AEC_HelpMsgFlag = False
        Me.AeC_GRIDS_Ls.Aec_Img_Click_Flg = True
        Me.AeC_GRIDS_Ls.AEC_Img_Enb_Change = 0
        Me.AeC_GRIDS_Ls.AEC_KeyCmdDelFlg = False
        Me.AeC_GRIDS_Ls.AEC_LeaveEv_Flg = CType(0, Short)
        Me.AeC_GRIDS_Ls.AEC_LineMenuFlag = False
        Me.AeC_GRIDS_Ls.AEC_LineNoFlag = False
        Me.AeC_GRIDS_Ls.AEC_ReadOnly_Flg = False
        Me.AeC_GRIDS_Ls.AEC_ReadOnly_Skip_Flg = False
        Me.AeC_GRIDS_Ls.AEC_RowCount = 0
        Me.AeC_GRIDS_Ls.AEC_SelectCellColor_Flg = False
        Me.AeC_GRIDS_Ls.AEC_Txt_Enb_Change = 0
        Me.AeC_GRIDS_Ls.AllowUserToAddRows = False
        Me.AeC_GRIDS_Ls.AllowUserToDeleteRows = False
        Me.AeC_GRIDS_Ls.AllowUserToResizeColumns = False
        Me.AeC_GRIDS_Ls.AllowUserToResizeRows = False
        Me.AeC_GRIDS_Ls.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.AeC_GRIDS_Ls.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.AeC_GRIDS_Ls.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.AeC_GRIDS_Ls.DefaultCellStyle = DataGridViewCellStyle2
        Me.AeC_GRIDS_Ls.Location = New System.Drawing.Point(9, 27)
        Me.AeC_GRIDS_Ls.Name = "AeC_GRIDS_Ls"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.AeC_GRIDS_Ls.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.AeC_GRIDS_Ls.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AeC_GRIDS_Ls.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.AeC_GRIDS_Ls.RowTemplate.Height = 18
        Me.AeC_GRIDS_Ls.ShowCellToolTips = False
        Me.AeC_GRIDS_Ls.Size = New System.Drawing.Size(213, 186)
        Me.AeC_GRIDS_Ls.TabIndex = 0
        '
        'LabelS_LSum
        '
        Me.LabelS_LSum.AutoSize = True
        Me.LabelS_LSum.Location = New System.Drawing.Point(12, 237)
        Me.LabelS_LSum.Name = "LabelS_LSum"
        Me.LabelS_LSum.Size = New System.Drawing.Size(82, 15)
        Me.LabelS_LSum.TabIndex = 22
        Me.LabelS_LSum.Text = "入力値合計"
        '
        'LabelS_LEW
        '
        Me.LabelS_LEW.AutoSize = True
        Me.LabelS_LEW.Location = New System.Drawing.Point(12, 216)
        Me.LabelS_LEW.Name = "LabelS_LEW"
        Me.LabelS_LEW.Size = New System.Drawing.Size(52, 15)
        Me.LabelS_LEW.TabIndex = 21
        Me.LabelS_LEW.Text = "有効幅"
        '
        'GroupBoxS_3
        '
        Me.GroupBoxS_3.Controls.Add(Me.LabelS_BSumN)
        Me.GroupBoxS_3.Controls.Add(Me.LabelS_BEWN)
        Me.GroupBoxS_3.Controls.Add(Me.LabelS_BSum)
        Me.GroupBoxS_3.Controls.Add(Me.LabelS_BEW)
        Me.GroupBoxS_3.Controls.Add(Me.AeC_GRIDS_Bs)
        Me.GroupBoxS_3.Location = New System.Drawing.Point(228, 30)
        Me.GroupBoxS_3.Name = "GroupBoxS_3"
        Me.GroupBoxS_3.Size = New System.Drawing.Size(231, 264)
        Me.GroupBoxS_3.TabIndex = 1
        Me.GroupBoxS_3.TabStop = False
        Me.GroupBoxS_3.Text = "室幅-法直方向"
        '
        'LabelS_BSumN
        '
        Me.LabelS_BSumN.AutoSize = True
        Me.LabelS_BSumN.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelS_BSumN.Location = New System.Drawing.Point(132, 237)
        Me.LabelS_BSumN.Name = "LabelS_BSumN"
        Me.LabelS_BSumN.Size = New System.Drawing.Size(87, 15)
        Me.LabelS_BSumN.TabIndex = 24
        Me.LabelS_BSumN.Text = "000000.000"
        '
        'LabelS_BEWN
        '
        Me.LabelS_BEWN.AutoSize = True
        Me.LabelS_BEWN.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelS_BEWN.Location = New System.Drawing.Point(132, 216)
        Me.LabelS_BEWN.Name = "LabelS_BEWN"
        Me.LabelS_BEWN.Size = New System.Drawing.Size(87, 15)
        Me.LabelS_BEWN.TabIndex = 23
        Me.LabelS_BEWN.Text = "000000.000"
        '
        'LabelS_BSum
        '
        Me.LabelS_BSum.AutoSize = True
        Me.LabelS_BSum.Location = New System.Drawing.Point(12, 237)
        Me.LabelS_BSum.Name = "LabelS_BSum"
        Me.LabelS_BSum.Size = New System.Drawing.Size(82, 15)
        Me.LabelS_BSum.TabIndex = 22
        Me.LabelS_BSum.Text = "入力値合計"
        '
        'LabelS_BEW
        '
        Me.LabelS_BEW.AutoSize = True
        Me.LabelS_BEW.Location = New System.Drawing.Point(12, 216)
        Me.LabelS_BEW.Name = "LabelS_BEW"
        Me.LabelS_BEW.Size = New System.Drawing.Size(52, 15)
        Me.LabelS_BEW.TabIndex = 21
        Me.LabelS_BEW.Text = "有効幅"
        '
        'AeC_GRIDS_Bs
        '
        Me.AeC_GRIDS_Bs.AEC_Cell_Col_Flg = True
        Me.AeC_GRIDS_Bs.AEC_Cell_EditFlg = True
        Me.AeC_GRIDS_Bs.AEC_Cell_MAX_Value = 0.0R
        Me.AeC_GRIDS_Bs.AEC_Cell_MIN_Value = 0.0R
        Me.AeC_GRIDS_Bs.AEC_CellBackColorNotEdit = System.Drawing.Color.LightGray
        Me.AeC_GRIDS_Bs.AEC_CellColorCheckOn = System.Drawing.Color.LightGreen
        Me.AeC_GRIDS_Bs.AEC_CellForeColorNotEdit = System.Drawing.Color.Black
        Me.AeC_GRIDS_Bs.AEC_CellPst_ReadOnlyFlg = False
        Me.AeC_GRIDS_Bs.AEC_EnterFlg = False
        Me.AeC_GRIDS_Bs.AEC_GridName = ""
        Me.AeC_GRIDS_Bs.AEC_Gyo_CFlg = False
        Me.AeC_GRIDS_Bs.AEC_Gyo_Nmax = 0
        Me.AeC_GRIDS_Bs.AEC_HelpMsgCtl = Nothing
        Me.AeC_GRIDS_Bs.AEC_HelpMsgFlag = False
        Me.AeC_GRIDS_Bs.Aec_Img_Click_Flg = True
        Me.AeC_GRIDS_Bs.AEC_Img_Enb_Change = 0
        Me.AeC_GRIDS_Bs.AEC_KeyCmdDelFlg = False
        Me.AeC_GRIDS_Bs.AEC_LeaveEv_Flg = CType(0, Short)
        Me.AeC_GRIDS_Bs.AEC_LineMenuFlag = False
        Me.AeC_GRIDS_Bs.AEC_LineNoFlag = False
        Me.AeC_GRIDS_Bs.AEC_ReadOnly_Flg = False
        Me.AeC_GRIDS_Bs.AEC_ReadOnly_Skip_Flg = False
        Me.AeC_GRIDS_Bs.AEC_RowCount = 0
        Me.AeC_GRIDS_Bs.AEC_SelectCellColor_Flg = False
        Me.AeC_GRIDS_Bs.AEC_Txt_Enb_Change = 0
        Me.AeC_GRIDS_Bs.AllowUserToAddRows = False
        Me.AeC_GRIDS_Bs.AllowUserToDeleteRows = False
        Me.AeC_GRIDS_Bs.AllowUserToResizeColumns = False
        Me.AeC_GRIDS_Bs.AllowUserToResizeRows = False
        Me.AeC_GRIDS_Bs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AeC_GRIDS_Bs.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.AeC_GRIDS_Bs.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.AeC_GRIDS_Bs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.AeC_GRIDS_Bs.DefaultCellStyle = DataGridViewCellStyle6
        Me.AeC_GRIDS_Bs.Location = New System.Drawing.Point(9, 27)
        Me.AeC_GRIDS_Bs.Name = "AeC_GRIDS_Bs"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.AeC_GRIDS_Bs.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.AeC_GRIDS_Bs.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle8.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AeC_GRIDS_Bs.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.AeC_GRIDS_Bs.RowTemplate.Height = 18
        Me.AeC_GRIDS_Bs.ShowCellToolTips = False
        Me.AeC_GRIDS_Bs.Size = New System.Drawing.Size(213, 186)
        Me.AeC_GRIDS_Bs.TabIndex = 0
        '
        'GroupBoxS_2
        '
        Me.GroupBoxS_2.Controls.Add(Me.LabelS_nL)
        Me.GroupBoxS_2.Controls.Add(Me.As_TextBoxS_nL)
        Me.GroupBoxS_2.Controls.Add(Me.As_TextBoxS_nB)
        Me.GroupBoxS_2.Controls.Add(Me.LabelS_nB)
        Me.GroupBoxS_2.Location = New System.Drawing.Point(15, 30)
        Me.GroupBoxS_2.Name = "GroupBoxS_2"
        Me.GroupBoxS_2.Size = New System.Drawing.Size(204, 100)
        Me.GroupBoxS_2.TabIndex = 0
        Me.GroupBoxS_2.TabStop = False
        Me.GroupBoxS_2.Text = "室数"
        '
        'LabelS_nL
        '
        Me.LabelS_nL.AutoSize = True
        Me.LabelS_nL.Location = New System.Drawing.Point(21, 57)
        Me.LabelS_nL.Name = "LabelS_nL"
        Me.LabelS_nL.Size = New System.Drawing.Size(67, 15)
        Me.LabelS_nL.TabIndex = 20
        Me.LabelS_nL.Text = "法平方向"
        '
        'As_TextBoxS_nL
        '
        Me.As_TextBoxS_nL.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxS_nL.Keta = 0
        Me.As_TextBoxS_nL.Location = New System.Drawing.Point(96, 54)
        Me.As_TextBoxS_nL.Name = "As_TextBoxS_nL"
        Me.As_TextBoxS_nL.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxS_nL.TabIndex = 1
        '
        'As_TextBoxS_nB
        '
        Me.As_TextBoxS_nB.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxS_nB.Keta = 0
        Me.As_TextBoxS_nB.Location = New System.Drawing.Point(96, 27)
        Me.As_TextBoxS_nB.Name = "As_TextBoxS_nB"
        Me.As_TextBoxS_nB.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxS_nB.TabIndex = 0
        '
        'LabelS_nB
        '
        Me.LabelS_nB.AutoSize = True
        Me.LabelS_nB.Location = New System.Drawing.Point(21, 30)
        Me.LabelS_nB.Name = "LabelS_nB"
        Me.LabelS_nB.Size = New System.Drawing.Size(67, 15)
        Me.LabelS_nB.TabIndex = 17
        Me.LabelS_nB.Text = "法直方向"
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.Panel3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(725, 627)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "TabPage3"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.GroupBoxH_1)
        Me.Panel3.Controls.Add(Me.PictureBoxH_1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel3.Size = New System.Drawing.Size(725, 627)
        Me.Panel3.TabIndex = 4
        '
        'GroupBoxH_1
        '
        Me.GroupBoxH_1.Controls.Add(Me.LabelH_m)
        Me.GroupBoxH_1.Controls.Add(Me.GroupBoxH_2)
        Me.GroupBoxH_1.Controls.Add(Me.CheckBoxH_KHSw)
        Me.GroupBoxH_1.Location = New System.Drawing.Point(6, 315)
        Me.GroupBoxH_1.Name = "GroupBoxH_1"
        Me.GroupBoxH_1.Size = New System.Drawing.Size(713, 305)
        Me.GroupBoxH_1.TabIndex = 3
        Me.GroupBoxH_1.TabStop = False
        Me.GroupBoxH_1.Text = "鉢巻"
        '
        'LabelH_m
        '
        Me.LabelH_m.AutoSize = True
        Me.LabelH_m.Location = New System.Drawing.Point(3, 282)
        Me.LabelH_m.Name = "LabelH_m"
        Me.LabelH_m.Size = New System.Drawing.Size(62, 15)
        Me.LabelH_m.TabIndex = 4
        Me.LabelH_m.Text = "メッセージ"
        '
        'GroupBoxH_2
        '
        Me.GroupBoxH_2.Controls.Add(Me.CheckBoxH_HmKSw)
        Me.GroupBoxH_2.Controls.Add(Me.LabelH_Z)
        Me.GroupBoxH_2.Controls.Add(Me.LabelH_Kbl)
        Me.GroupBoxH_2.Controls.Add(Me.LabelH_Sfblr)
        Me.GroupBoxH_2.Controls.Add(Me.LabelH_S)
        Me.GroupBoxH_2.Controls.Add(Me.As_TextBoxH_Z)
        Me.GroupBoxH_2.Controls.Add(Me.As_TextBoxH_Kbl)
        Me.GroupBoxH_2.Controls.Add(Me.As_TextBoxH_Sfblr)
        Me.GroupBoxH_2.Controls.Add(Me.As_TextBoxH_S)
        Me.GroupBoxH_2.Controls.Add(Me.LabelH_H)
        Me.GroupBoxH_2.Controls.Add(Me.As_TextBoxH_H)
        Me.GroupBoxH_2.Location = New System.Drawing.Point(21, 66)
        Me.GroupBoxH_2.Name = "GroupBoxH_2"
        Me.GroupBoxH_2.Size = New System.Drawing.Size(255, 201)
        Me.GroupBoxH_2.TabIndex = 1
        Me.GroupBoxH_2.TabStop = False
        Me.GroupBoxH_2.Text = "寸法"
        '
        'CheckBoxH_HmKSw
        '
        Me.CheckBoxH_HmKSw.AutoSize = True
        Me.CheckBoxH_HmKSw.Location = New System.Drawing.Point(24, 171)
        Me.CheckBoxH_HmKSw.Name = "CheckBoxH_HmKSw"
        Me.CheckBoxH_HmKSw.Size = New System.Drawing.Size(105, 19)
        Me.CheckBoxH_HmKSw.TabIndex = 5
        Me.CheckBoxH_HmKSw.Text = "隔壁を下げる"
        Me.CheckBoxH_HmKSw.UseVisualStyleBackColor = True
        '
        'LabelH_Z
        '
        Me.LabelH_Z.AutoSize = True
        Me.LabelH_Z.Location = New System.Drawing.Point(21, 141)
        Me.LabelH_Z.Name = "LabelH_Z"
        Me.LabelH_Z.Size = New System.Drawing.Size(88, 15)
        Me.LabelH_Z.TabIndex = 29
        Me.LabelH_Z.Text = "天端距離(m)"
        '
        'LabelH_Kbl
        '
        Me.LabelH_Kbl.AutoSize = True
        Me.LabelH_Kbl.Location = New System.Drawing.Point(21, 114)
        Me.LabelH_Kbl.Name = "LabelH_Kbl"
        Me.LabelH_Kbl.Size = New System.Drawing.Size(88, 15)
        Me.LabelH_Kbl.TabIndex = 28
        Me.LabelH_Kbl.Text = "隔壁部厚(m)"
        '
        'LabelH_Sfblr
        '
        Me.LabelH_Sfblr.AutoSize = True
        Me.LabelH_Sfblr.Location = New System.Drawing.Point(21, 87)
        Me.LabelH_Sfblr.Name = "LabelH_Sfblr"
        Me.LabelH_Sfblr.Size = New System.Drawing.Size(88, 15)
        Me.LabelH_Sfblr.TabIndex = 27
        Me.LabelH_Sfblr.Text = "側壁部厚(m)"
        '
        'LabelH_S
        '
        Me.LabelH_S.AutoSize = True
        Me.LabelH_S.Location = New System.Drawing.Point(21, 60)
        Me.LabelH_S.Name = "LabelH_S"
        Me.LabelH_S.Size = New System.Drawing.Size(94, 15)
        Me.LabelH_S.TabIndex = 26
        Me.LabelH_S.Text = "ハンチ部高(m)"
        '
        'As_TextBoxH_Z
        '
        Me.As_TextBoxH_Z.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxH_Z.Keta = 3
        Me.As_TextBoxH_Z.Location = New System.Drawing.Point(150, 138)
        Me.As_TextBoxH_Z.Name = "As_TextBoxH_Z"
        Me.As_TextBoxH_Z.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxH_Z.TabIndex = 4
        '
        'As_TextBoxH_Kbl
        '
        Me.As_TextBoxH_Kbl.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxH_Kbl.Keta = 3
        Me.As_TextBoxH_Kbl.Location = New System.Drawing.Point(150, 111)
        Me.As_TextBoxH_Kbl.Name = "As_TextBoxH_Kbl"
        Me.As_TextBoxH_Kbl.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxH_Kbl.TabIndex = 3
        '
        'As_TextBoxH_Sfblr
        '
        Me.As_TextBoxH_Sfblr.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxH_Sfblr.Keta = 3
        Me.As_TextBoxH_Sfblr.Location = New System.Drawing.Point(150, 84)
        Me.As_TextBoxH_Sfblr.Name = "As_TextBoxH_Sfblr"
        Me.As_TextBoxH_Sfblr.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxH_Sfblr.TabIndex = 2
        '
        'As_TextBoxH_S
        '
        Me.As_TextBoxH_S.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxH_S.Keta = 3
        Me.As_TextBoxH_S.Location = New System.Drawing.Point(150, 57)
        Me.As_TextBoxH_S.Name = "As_TextBoxH_S"
        Me.As_TextBoxH_S.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxH_S.TabIndex = 1
        '
        'LabelH_H
        '
        Me.LabelH_H.AutoSize = True
        Me.LabelH_H.Location = New System.Drawing.Point(21, 33)
        Me.LabelH_H.Name = "LabelH_H"
        Me.LabelH_H.Size = New System.Drawing.Size(53, 15)
        Me.LabelH_H.TabIndex = 21
        Me.LabelH_H.Text = "高さ(m)"
        '
        'As_TextBoxH_H
        '
        Me.As_TextBoxH_H.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxH_H.Keta = 3
        Me.As_TextBoxH_H.Location = New System.Drawing.Point(150, 30)
        Me.As_TextBoxH_H.Name = "As_TextBoxH_H"
        Me.As_TextBoxH_H.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxH_H.TabIndex = 0
        '
        'CheckBoxH_KHSw
        '
        Me.CheckBoxH_KHSw.AutoSize = True
        Me.CheckBoxH_KHSw.Location = New System.Drawing.Point(27, 33)
        Me.CheckBoxH_KHSw.Name = "CheckBoxH_KHSw"
        Me.CheckBoxH_KHSw.Size = New System.Drawing.Size(86, 19)
        Me.CheckBoxH_KHSw.TabIndex = 0
        Me.CheckBoxH_KHSw.Text = "鉢巻設置"
        Me.CheckBoxH_KHSw.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage4.Controls.Add(Me.Panel4)
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(725, 627)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "TabPage4"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.PictureBoxF_1)
        Me.Panel4.Controls.Add(Me.GroupBoxF_1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel4.Size = New System.Drawing.Size(725, 630)
        Me.Panel4.TabIndex = 4
        '
        'GroupBoxF_1
        '
        Me.GroupBoxF_1.Controls.Add(Me.LabelF_m)
        Me.GroupBoxF_1.Controls.Add(Me.LabelF_Fs)
        Me.GroupBoxF_1.Controls.Add(Me.LabelF_Fb)
        Me.GroupBoxF_1.Controls.Add(Me.LabelF_Fh)
        Me.GroupBoxF_1.Controls.Add(Me.As_TextBoxF_Fs)
        Me.GroupBoxF_1.Controls.Add(Me.As_TextBoxF_Fb)
        Me.GroupBoxF_1.Controls.Add(Me.As_TextBoxF_Fh)
        Me.GroupBoxF_1.Controls.Add(Me.ComboBoxF_FTp)
        Me.GroupBoxF_1.Controls.Add(Me.LabelF_FTp)
        Me.GroupBoxF_1.Location = New System.Drawing.Point(6, 315)
        Me.GroupBoxF_1.Name = "GroupBoxF_1"
        Me.GroupBoxF_1.Size = New System.Drawing.Size(713, 305)
        Me.GroupBoxF_1.TabIndex = 3
        Me.GroupBoxF_1.TabStop = False
        Me.GroupBoxF_1.Text = "フーチング"
        '
        'LabelF_m
        '
        Me.LabelF_m.AutoSize = True
        Me.LabelF_m.Location = New System.Drawing.Point(3, 282)
        Me.LabelF_m.Name = "LabelF_m"
        Me.LabelF_m.Size = New System.Drawing.Size(62, 15)
        Me.LabelF_m.TabIndex = 30
        Me.LabelF_m.Text = "メッセージ"
        '
        'LabelF_Fs
        '
        Me.LabelF_Fs.AutoSize = True
        Me.LabelF_Fs.Location = New System.Drawing.Point(27, 135)
        Me.LabelF_Fs.Name = "LabelF_Fs"
        Me.LabelF_Fs.Size = New System.Drawing.Size(64, 15)
        Me.LabelF_Fs.TabIndex = 29
        Me.LabelF_Fs.Text = "ハンチ(m)"
        '
        'LabelF_Fb
        '
        Me.LabelF_Fb.AutoSize = True
        Me.LabelF_Fb.Location = New System.Drawing.Point(27, 108)
        Me.LabelF_Fb.Name = "LabelF_Fb"
        Me.LabelF_Fb.Size = New System.Drawing.Size(43, 15)
        Me.LabelF_Fb.TabIndex = 28
        Me.LabelF_Fb.Text = "幅(m)"
        '
        'LabelF_Fh
        '
        Me.LabelF_Fh.AutoSize = True
        Me.LabelF_Fh.Location = New System.Drawing.Point(27, 81)
        Me.LabelF_Fh.Name = "LabelF_Fh"
        Me.LabelF_Fh.Size = New System.Drawing.Size(53, 15)
        Me.LabelF_Fh.TabIndex = 27
        Me.LabelF_Fh.Text = "高さ(m)"
        '
        'As_TextBoxF_Fs
        '
        Me.As_TextBoxF_Fs.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxF_Fs.Keta = 3
        Me.As_TextBoxF_Fs.Location = New System.Drawing.Point(162, 132)
        Me.As_TextBoxF_Fs.Name = "As_TextBoxF_Fs"
        Me.As_TextBoxF_Fs.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxF_Fs.TabIndex = 3
        '
        'As_TextBoxF_Fb
        '
        Me.As_TextBoxF_Fb.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxF_Fb.Keta = 3
        Me.As_TextBoxF_Fb.Location = New System.Drawing.Point(162, 105)
        Me.As_TextBoxF_Fb.Name = "As_TextBoxF_Fb"
        Me.As_TextBoxF_Fb.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxF_Fb.TabIndex = 2
        '
        'As_TextBoxF_Fh
        '
        Me.As_TextBoxF_Fh.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxF_Fh.Keta = 3
        Me.As_TextBoxF_Fh.Location = New System.Drawing.Point(162, 78)
        Me.As_TextBoxF_Fh.Name = "As_TextBoxF_Fh"
        Me.As_TextBoxF_Fh.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxF_Fh.TabIndex = 1
        '
        'ComboBoxF_FTp
        '
        Me.ComboBoxF_FTp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxF_FTp.FormattingEnabled = True
        Me.ComboBoxF_FTp.Items.AddRange(New Object() {"1.両側・水平", "2.両側・台形", "3.片側・水平(海側)", "4.片側・台形(海側)", "5.なし", "6.片側・水平(陸側)", "7.片側・台形(陸側)"})
        Me.ComboBoxF_FTp.Location = New System.Drawing.Point(162, 30)
        Me.ComboBoxF_FTp.Name = "ComboBoxF_FTp"
        Me.ComboBoxF_FTp.Size = New System.Drawing.Size(156, 23)
        Me.ComboBoxF_FTp.TabIndex = 0
        '
        'LabelF_FTp
        '
        Me.LabelF_FTp.AutoSize = True
        Me.LabelF_FTp.Location = New System.Drawing.Point(27, 33)
        Me.LabelF_FTp.Name = "LabelF_FTp"
        Me.LabelF_FTp.Size = New System.Drawing.Size(94, 15)
        Me.LabelF_FTp.TabIndex = 22
        Me.LabelF_FTp.Text = "フーチング種類"
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage5.Controls.Add(Me.Panel5)
        Me.TabPage5.Location = New System.Drawing.Point(4, 25)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(725, 627)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "TabPage5"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.PictureBoxN_1)
        Me.Panel5.Controls.Add(Me.GroupBoxN_1)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel5.Size = New System.Drawing.Size(725, 630)
        Me.Panel5.TabIndex = 4
        '
        'GroupBoxN_1
        '
        Me.GroupBoxN_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxN_1.Controls.Add(Me.LabelN_m)
        Me.GroupBoxN_1.Controls.Add(Me.LabelN_LTN)
        Me.GroupBoxN_1.Controls.Add(Me.LabelN_LT)
        Me.GroupBoxN_1.Controls.Add(Me.AeC_GRIDN_LT)
        Me.GroupBoxN_1.Controls.Add(Me.GroupBoxN_2)
        Me.GroupBoxN_1.Controls.Add(Me.AeC_GRIDN_NZ)
        Me.GroupBoxN_1.Location = New System.Drawing.Point(6, 315)
        Me.GroupBoxN_1.Name = "GroupBoxN_1"
        Me.GroupBoxN_1.Size = New System.Drawing.Size(713, 305)
        Me.GroupBoxN_1.TabIndex = 3
        Me.GroupBoxN_1.TabStop = False
        Me.GroupBoxN_1.Text = "中詰材"
        '
        'LabelN_m
        '
        Me.LabelN_m.AutoSize = True
        Me.LabelN_m.Location = New System.Drawing.Point(3, 282)
        Me.LabelN_m.Name = "LabelN_m"
        Me.LabelN_m.Size = New System.Drawing.Size(62, 15)
        Me.LabelN_m.TabIndex = 31
        Me.LabelN_m.Text = "メッセージ"
        '
        'LabelN_LTN
        '
        Me.LabelN_LTN.AutoSize = True
        Me.LabelN_LTN.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelN_LTN.Location = New System.Drawing.Point(123, 249)
        Me.LabelN_LTN.Name = "LabelN_LTN"
        Me.LabelN_LTN.Size = New System.Drawing.Size(87, 15)
        Me.LabelN_LTN.TabIndex = 4
        Me.LabelN_LTN.Text = "000000.000"
        '
        'LabelN_LT
        '
        Me.LabelN_LT.AutoSize = True
        Me.LabelN_LT.Location = New System.Drawing.Point(30, 249)
        Me.LabelN_LT.Name = "LabelN_LT"
        Me.LabelN_LT.Size = New System.Drawing.Size(67, 15)
        Me.LabelN_LT.TabIndex = 3
        Me.LabelN_LT.Text = "有効層厚"
        '
        'AeC_GRIDN_LT
        '
        Me.AeC_GRIDN_LT.AEC_Cell_Col_Flg = True
        Me.AeC_GRIDN_LT.AEC_Cell_EditFlg = True
        Me.AeC_GRIDN_LT.AEC_Cell_MAX_Value = 0.0R
        Me.AeC_GRIDN_LT.AEC_Cell_MIN_Value = 0.0R
        Me.AeC_GRIDN_LT.AEC_CellBackColorNotEdit = System.Drawing.Color.LightGray
        Me.AeC_GRIDN_LT.AEC_CellColorCheckOn = System.Drawing.Color.LightGreen
        Me.AeC_GRIDN_LT.AEC_CellForeColorNotEdit = System.Drawing.Color.Black
        Me.AeC_GRIDN_LT.AEC_CellPst_ReadOnlyFlg = False
        Me.AeC_GRIDN_LT.AEC_EnterFlg = False
        Me.AeC_GRIDN_LT.AEC_GridName = ""
        Me.AeC_GRIDN_LT.AEC_Gyo_CFlg = False
        Me.AeC_GRIDN_LT.AEC_Gyo_Nmax = 0
        Me.AeC_GRIDN_LT.AEC_HelpMsgCtl = Nothing
        Me.AeC_GRIDN_LT.AEC_HelpMsgFlag = False
        Me.AeC_GRIDN_LT.Aec_Img_Click_Flg = True
        Me.AeC_GRIDN_LT.AEC_Img_Enb_Change = 0
        Me.AeC_GRIDN_LT.AEC_KeyCmdDelFlg = False
        Me.AeC_GRIDN_LT.AEC_LeaveEv_Flg = CType(0, Short)
        Me.AeC_GRIDN_LT.AEC_LineMenuFlag = False
        Me.AeC_GRIDN_LT.AEC_LineNoFlag = False
        Me.AeC_GRIDN_LT.AEC_ReadOnly_Flg = False
        Me.AeC_GRIDN_LT.AEC_ReadOnly_Skip_Flg = False
        Me.AeC_GRIDN_LT.AEC_RowCount = 0
        Me.AeC_GRIDN_LT.AEC_SelectCellColor_Flg = False
        Me.AeC_GRIDN_LT.AEC_Txt_Enb_Change = 0
        Me.AeC_GRIDN_LT.AllowUserToAddRows = False
        Me.AeC_GRIDN_LT.AllowUserToDeleteRows = False
        Me.AeC_GRIDN_LT.AllowUserToResizeColumns = False
        Me.AeC_GRIDN_LT.AllowUserToResizeRows = False
        Me.AeC_GRIDN_LT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AeC_GRIDN_LT.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.AeC_GRIDN_LT.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.AeC_GRIDN_LT.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle10.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.AeC_GRIDN_LT.DefaultCellStyle = DataGridViewCellStyle10
        Me.AeC_GRIDN_LT.Location = New System.Drawing.Point(27, 180)
        Me.AeC_GRIDN_LT.Name = "AeC_GRIDN_LT"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.AeC_GRIDN_LT.RowHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.AeC_GRIDN_LT.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle12.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AeC_GRIDN_LT.RowsDefaultCellStyle = DataGridViewCellStyle12
        Me.AeC_GRIDN_LT.RowTemplate.Height = 18
        Me.AeC_GRIDN_LT.ShowCellToolTips = False
        Me.AeC_GRIDN_LT.Size = New System.Drawing.Size(663, 60)
        Me.AeC_GRIDN_LT.TabIndex = 1
        '
        'GroupBoxN_2
        '
        Me.GroupBoxN_2.Controls.Add(Me.RadioButtonN_SlTSw1)
        Me.GroupBoxN_2.Controls.Add(Me.RadioButtonN_SlTSw0)
        Me.GroupBoxN_2.Location = New System.Drawing.Point(429, 246)
        Me.GroupBoxN_2.Name = "GroupBoxN_2"
        Me.GroupBoxN_2.Size = New System.Drawing.Size(261, 54)
        Me.GroupBoxN_2.TabIndex = 2
        Me.GroupBoxN_2.TabStop = False
        Me.GroupBoxN_2.Text = "中詰材層厚設定"
        '
        'RadioButtonN_SlTSw1
        '
        Me.RadioButtonN_SlTSw1.AutoSize = True
        Me.RadioButtonN_SlTSw1.Location = New System.Drawing.Point(132, 21)
        Me.RadioButtonN_SlTSw1.Name = "RadioButtonN_SlTSw1"
        Me.RadioButtonN_SlTSw1.Size = New System.Drawing.Size(112, 19)
        Me.RadioButtonN_SlTSw1.TabIndex = 1
        Me.RadioButtonN_SlTSw1.TabStop = True
        Me.RadioButtonN_SlTSw1.Text = "隔室毎に設定"
        Me.RadioButtonN_SlTSw1.UseVisualStyleBackColor = True
        '
        'RadioButtonN_SlTSw0
        '
        Me.RadioButtonN_SlTSw0.AutoSize = True
        Me.RadioButtonN_SlTSw0.Checked = True
        Me.RadioButtonN_SlTSw0.Location = New System.Drawing.Point(27, 21)
        Me.RadioButtonN_SlTSw0.Name = "RadioButtonN_SlTSw0"
        Me.RadioButtonN_SlTSw0.Size = New System.Drawing.Size(85, 19)
        Me.RadioButtonN_SlTSw0.TabIndex = 0
        Me.RadioButtonN_SlTSw0.TabStop = True
        Me.RadioButtonN_SlTSw0.Text = "隔室共通"
        Me.RadioButtonN_SlTSw0.UseVisualStyleBackColor = True
        '
        'AeC_GRIDN_NZ
        '
        Me.AeC_GRIDN_NZ.AEC_Cell_Col_Flg = True
        Me.AeC_GRIDN_NZ.AEC_Cell_EditFlg = True
        Me.AeC_GRIDN_NZ.AEC_Cell_MAX_Value = 0.0R
        Me.AeC_GRIDN_NZ.AEC_Cell_MIN_Value = 0.0R
        Me.AeC_GRIDN_NZ.AEC_CellBackColorNotEdit = System.Drawing.Color.LightGray
        Me.AeC_GRIDN_NZ.AEC_CellColorCheckOn = System.Drawing.Color.LightGreen
        Me.AeC_GRIDN_NZ.AEC_CellForeColorNotEdit = System.Drawing.Color.Black
        Me.AeC_GRIDN_NZ.AEC_CellPst_ReadOnlyFlg = False
        Me.AeC_GRIDN_NZ.AEC_EnterFlg = False
        Me.AeC_GRIDN_NZ.AEC_GridName = ""
        Me.AeC_GRIDN_NZ.AEC_Gyo_CFlg = False
        Me.AeC_GRIDN_NZ.AEC_Gyo_Nmax = 0
        Me.AeC_GRIDN_NZ.AEC_HelpMsgCtl = Nothing
        Me.AeC_GRIDN_NZ.AEC_HelpMsgFlag = False
        Me.AeC_GRIDN_NZ.Aec_Img_Click_Flg = True
        Me.AeC_GRIDN_NZ.AEC_Img_Enb_Change = 0
        Me.AeC_GRIDN_NZ.AEC_KeyCmdDelFlg = False
        Me.AeC_GRIDN_NZ.AEC_LeaveEv_Flg = CType(0, Short)
        Me.AeC_GRIDN_NZ.AEC_LineMenuFlag = False
        Me.AeC_GRIDN_NZ.AEC_LineNoFlag = False
        Me.AeC_GRIDN_NZ.AEC_ReadOnly_Flg = False
        Me.AeC_GRIDN_NZ.AEC_ReadOnly_Skip_Flg = False
        Me.AeC_GRIDN_NZ.AEC_RowCount = 0
        Me.AeC_GRIDN_NZ.AEC_SelectCellColor_Flg = False
        Me.AeC_GRIDN_NZ.AEC_Txt_Enb_Change = 0
        Me.AeC_GRIDN_NZ.AllowUserToAddRows = False
        Me.AeC_GRIDN_NZ.AllowUserToDeleteRows = False
        Me.AeC_GRIDN_NZ.AllowUserToResizeColumns = False
        Me.AeC_GRIDN_NZ.AllowUserToResizeRows = False
        Me.AeC_GRIDN_NZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AeC_GRIDN_NZ.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.AeC_GRIDN_NZ.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.AeC_GRIDN_NZ.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle14.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.AeC_GRIDN_NZ.DefaultCellStyle = DataGridViewCellStyle14
        Me.AeC_GRIDN_NZ.Location = New System.Drawing.Point(27, 18)
        Me.AeC_GRIDN_NZ.Name = "AeC_GRIDN_NZ"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.AeC_GRIDN_NZ.RowHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.AeC_GRIDN_NZ.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle16.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AeC_GRIDN_NZ.RowsDefaultCellStyle = DataGridViewCellStyle16
        Me.AeC_GRIDN_NZ.RowTemplate.Height = 18
        Me.AeC_GRIDN_NZ.ShowCellToolTips = False
        Me.AeC_GRIDN_NZ.Size = New System.Drawing.Size(663, 159)
        Me.AeC_GRIDN_NZ.TabIndex = 0
        '
        'PictureBoxK_Clr
        '
        Me.PictureBoxK_Clr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBoxK_Clr.Location = New System.Drawing.Point(144, 456)
        Me.PictureBoxK_Clr.Name = "PictureBoxK_Clr"
        Me.PictureBoxK_Clr.Size = New System.Drawing.Size(37, 22)
        Me.PictureBoxK_Clr.TabIndex = 26
        Me.PictureBoxK_Clr.TabStop = False
        '
        'PictureBoxK_1
        '
        Me.PictureBoxK_1.BackColor = System.Drawing.Color.Black
        Me.PictureBoxK_1.BackgroundImage = My.Resources.Resources._01CKB
        Me.PictureBoxK_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBoxK_1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBoxK_1.Name = "PictureBoxK_1"
        Me.PictureBoxK_1.Size = New System.Drawing.Size(468, 602)
        Me.PictureBoxK_1.TabIndex = 0
        Me.PictureBoxK_1.TabStop = False
        '
        'PictureBoxS_1
        '
        Me.PictureBoxS_1.BackColor = System.Drawing.Color.Black
        Me.PictureBoxS_1.BackgroundImage = My.Resources.Resources._02CS
        Me.PictureBoxS_1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBoxS_1.Name = "PictureBoxS_1"
        Me.PictureBoxS_1.Size = New System.Drawing.Size(719, 306)
        Me.PictureBoxS_1.TabIndex = 0
        Me.PictureBoxS_1.TabStop = False
        '
        'PictureBoxH_1
        '
        Me.PictureBoxH_1.BackColor = System.Drawing.Color.Black
        Me.PictureBoxH_1.BackgroundImage = My.Resources.Resources._03CH1
        Me.PictureBoxH_1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBoxH_1.Name = "PictureBoxH_1"
        Me.PictureBoxH_1.Size = New System.Drawing.Size(719, 306)
        Me.PictureBoxH_1.TabIndex = 2
        Me.PictureBoxH_1.TabStop = False
        '
        'PictureBoxF_1
        '
        Me.PictureBoxF_1.BackColor = System.Drawing.Color.Black
        Me.PictureBoxF_1.BackgroundImage = My.Resources.Resources._04CF1
        Me.PictureBoxF_1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBoxF_1.Name = "PictureBoxF_1"
        Me.PictureBoxF_1.Size = New System.Drawing.Size(719, 306)
        Me.PictureBoxF_1.TabIndex = 2
        Me.PictureBoxF_1.TabStop = False
        '
        'PictureBoxN_1
        '
        Me.PictureBoxN_1.BackColor = System.Drawing.Color.Black
        Me.PictureBoxN_1.BackgroundImage = My.Resources.Resources._05CN1
        Me.PictureBoxN_1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBoxN_1.Name = "PictureBoxN_1"
        Me.PictureBoxN_1.Size = New System.Drawing.Size(719, 306)
        Me.PictureBoxN_1.TabIndex = 2
        Me.PictureBoxN_1.TabStop = False
        '
        'CaissonForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(944, 681)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "CaissonForm"
        Me.Text = "CaissonForm"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBoxK_1.ResumeLayout(False)
        Me.GroupBoxK_1.PerformLayout()
        Me.GroupBoxK_2.ResumeLayout(False)
        Me.GroupBoxK_2.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.GroupBoxS_1.ResumeLayout(False)
        Me.GroupBoxS_1.PerformLayout()
        Me.GroupBoxS_4.ResumeLayout(False)
        Me.GroupBoxS_4.PerformLayout()
        CType(Me.AeC_GRIDS_Ls, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxS_3.ResumeLayout(False)
        Me.GroupBoxS_3.PerformLayout()
        CType(Me.AeC_GRIDS_Bs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxS_2.ResumeLayout(False)
        Me.GroupBoxS_2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.GroupBoxH_1.ResumeLayout(False)
        Me.GroupBoxH_1.PerformLayout()
        Me.GroupBoxH_2.ResumeLayout(False)
        Me.GroupBoxH_2.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.GroupBoxF_1.ResumeLayout(False)
        Me.GroupBoxF_1.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.GroupBoxN_1.ResumeLayout(False)
        Me.GroupBoxN_1.PerformLayout()
        CType(Me.AeC_GRIDN_LT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxN_2.ResumeLayout(False)
        Me.GroupBoxN_2.PerformLayout()
        CType(Me.AeC_GRIDN_NZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxK_Clr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxK_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxS_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxH_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxF_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxN_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
