<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SLBlockForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBoxK_1 = New System.Windows.Forms.GroupBox()
        Me.CheckBoxK_A = New System.Windows.Forms.CheckBox()
        Me.ButtonK_Clr = New System.Windows.Forms.Button()
        Me.LabelK_Clr = New System.Windows.Forms.Label()
        Me.As_TextBoxK_SfSb = New As_CustomControl.As_TextBox()
        Me.LabelK_SfSb = New System.Windows.Forms.Label()
        Me.LabelK_SfVh = New System.Windows.Forms.Label()
        Me.As_TextBoxK_SfVh = New As_CustomControl.As_TextBox()
        Me.LabelK_Hn = New System.Windows.Forms.Label()
        Me.LabelK_Bp = New System.Windows.Forms.Label()
        Me.LabelK_H = New System.Windows.Forms.Label()
        Me.LabelK_L = New System.Windows.Forms.Label()
        Me.LabelK_Sf = New System.Windows.Forms.Label()
        Me.LabelK_B = New System.Windows.Forms.Label()
        Me.LabelK_Name = New System.Windows.Forms.Label()
        Me.GroupBoxK_3 = New System.Windows.Forms.GroupBox()
        Me.LabelK_Z = New System.Windows.Forms.Label()
        Me.LabelK_Y = New System.Windows.Forms.Label()
        Me.As_TextBoxK_Z = New As_CustomControl.As_TextBox()
        Me.As_TextBoxK_Y = New As_CustomControl.As_TextBox()
        Me.As_TextBoxK_X = New As_CustomControl.As_TextBox()
        Me.LabelK_X = New System.Windows.Forms.Label()
        Me.GroupBoxK_2 = New System.Windows.Forms.GroupBox()
        Me.LabelK_Ls = New System.Windows.Forms.Label()
        Me.As_TextBoxK_Ls = New As_CustomControl.As_TextBox()
        Me.ComboBoxK_nF = New System.Windows.Forms.ComboBox()
        Me.LabelK_nF = New System.Windows.Forms.Label()
        Me.LabelK_FhT = New System.Windows.Forms.Label()
        Me.LabelK_FhSb = New System.Windows.Forms.Label()
        Me.LabelK_FhSh = New System.Windows.Forms.Label()
        Me.As_TextBoxK_FhT = New As_CustomControl.As_TextBox()
        Me.As_TextBoxK_FhSb = New As_CustomControl.As_TextBox()
        Me.As_TextBoxK_FhSh = New As_CustomControl.As_TextBox()
        Me.As_TextBoxK_Hn = New As_CustomControl.As_TextBox()
        Me.As_TextBoxK_Bp = New As_CustomControl.As_TextBox()
        Me.As_TextBoxK_H = New As_CustomControl.As_TextBox()
        Me.As_TextBoxK_L = New As_CustomControl.As_TextBox()
        Me.As_TextBoxK_Sf = New As_CustomControl.As_TextBox()
        Me.As_TextBoxK_B = New As_CustomControl.As_TextBox()
        Me.TextBoxK_Name = New System.Windows.Forms.TextBox()
        Me.LabelK_m = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LabelU_m = New System.Windows.Forms.Label()
        Me.LabelU_LTN = New System.Windows.Forms.Label()
        Me.LabelU_LT = New System.Windows.Forms.Label()
        Me.AeC_GRIDU_LT = New As_CustomControl.AEC_GRID()
        Me.AeC_GRIDU_NZ = New As_CustomControl.AEC_GRID()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.PictureBoxK_1 = New System.Windows.Forms.PictureBox()
        Me.PictureBoxK_Clr = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBoxK_1.SuspendLayout()
        Me.GroupBoxK_3.SuspendLayout()
        Me.GroupBoxK_2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.AeC_GRIDU_LT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AeC_GRIDU_NZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxK_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxK_Clr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(211, 24)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(733, 656)
        Me.TabControl1.TabIndex = 1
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
        Me.Panel1.Controls.Add(Me.PictureBoxK_1)
        Me.Panel1.Controls.Add(Me.GroupBoxK_1)
        Me.Panel1.Controls.Add(Me.LabelK_m)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel1.Size = New System.Drawing.Size(725, 627)
        Me.Panel1.TabIndex = 6
        '
        'GroupBoxK_1
        '
        Me.GroupBoxK_1.Controls.Add(Me.CheckBoxK_A)
        Me.GroupBoxK_1.Controls.Add(Me.PictureBoxK_Clr)
        Me.GroupBoxK_1.Controls.Add(Me.ButtonK_Clr)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_Clr)
        Me.GroupBoxK_1.Controls.Add(Me.As_TextBoxK_SfSb)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_SfSb)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_SfVh)
        Me.GroupBoxK_1.Controls.Add(Me.As_TextBoxK_SfVh)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_Hn)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_Bp)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_H)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_L)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_Sf)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_B)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_Name)
        Me.GroupBoxK_1.Controls.Add(Me.GroupBoxK_3)
        Me.GroupBoxK_1.Controls.Add(Me.GroupBoxK_2)
        Me.GroupBoxK_1.Controls.Add(Me.As_TextBoxK_Hn)
        Me.GroupBoxK_1.Controls.Add(Me.As_TextBoxK_Bp)
        Me.GroupBoxK_1.Controls.Add(Me.As_TextBoxK_H)
        Me.GroupBoxK_1.Controls.Add(Me.As_TextBoxK_L)
        Me.GroupBoxK_1.Controls.Add(Me.As_TextBoxK_Sf)
        Me.GroupBoxK_1.Controls.Add(Me.As_TextBoxK_B)
        Me.GroupBoxK_1.Controls.Add(Me.TextBoxK_Name)
        Me.GroupBoxK_1.Location = New System.Drawing.Point(477, 3)
        Me.GroupBoxK_1.Name = "GroupBoxK_1"
        Me.GroupBoxK_1.Size = New System.Drawing.Size(242, 602)
        Me.GroupBoxK_1.TabIndex = 4
        Me.GroupBoxK_1.TabStop = False
        Me.GroupBoxK_1.Text = "基本条件"
        '
        'CheckBoxK_A
        '
        Me.CheckBoxK_A.AutoSize = True
        Me.CheckBoxK_A.Location = New System.Drawing.Point(24, 579)
        Me.CheckBoxK_A.Name = "CheckBoxK_A"
        Me.CheckBoxK_A.Size = New System.Drawing.Size(133, 19)
        Me.CheckBoxK_A.TabIndex = 36
        Me.CheckBoxK_A.Text = "モデルの半透明化"
        Me.CheckBoxK_A.UseVisualStyleBackColor = True
        Me.CheckBoxK_A.Visible = False
        '
        'ButtonK_Clr
        '
        Me.ButtonK_Clr.Location = New System.Drawing.Point(180, 551)
        Me.ButtonK_Clr.Name = "ButtonK_Clr"
        Me.ButtonK_Clr.Size = New System.Drawing.Size(47, 24)
        Me.ButtonK_Clr.TabIndex = 11
        Me.ButtonK_Clr.Text = "設定"
        Me.ButtonK_Clr.UseVisualStyleBackColor = True
        '
        'LabelK_Clr
        '
        Me.LabelK_Clr.AutoSize = True
        Me.LabelK_Clr.Location = New System.Drawing.Point(21, 555)
        Me.LabelK_Clr.Name = "LabelK_Clr"
        Me.LabelK_Clr.Size = New System.Drawing.Size(40, 15)
        Me.LabelK_Clr.TabIndex = 34
        Me.LabelK_Clr.Text = "カラー"
        '
        'As_TextBoxK_SfSb
        '
        Me.As_TextBoxK_SfSb.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_SfSb.Keta = 3
        Me.As_TextBoxK_SfSb.Location = New System.Drawing.Point(144, 129)
        Me.As_TextBoxK_SfSb.Name = "As_TextBoxK_SfSb"
        Me.As_TextBoxK_SfSb.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_SfSb.TabIndex = 4
        '
        'LabelK_SfSb
        '
        Me.LabelK_SfSb.AutoSize = True
        Me.LabelK_SfSb.Location = New System.Drawing.Point(21, 132)
        Me.LabelK_SfSb.Name = "LabelK_SfSb"
        Me.LabelK_SfSb.Size = New System.Drawing.Size(118, 15)
        Me.LabelK_SfSb.TabIndex = 32
        Me.LabelK_SfSb.Text = "前壁水平距離(m)"
        '
        'LabelK_SfVh
        '
        Me.LabelK_SfVh.AutoSize = True
        Me.LabelK_SfVh.Location = New System.Drawing.Point(21, 108)
        Me.LabelK_SfVh.Name = "LabelK_SfVh"
        Me.LabelK_SfVh.Size = New System.Drawing.Size(118, 15)
        Me.LabelK_SfVh.TabIndex = 31
        Me.LabelK_SfVh.Text = "前壁鉛直部高(m)"
        '
        'As_TextBoxK_SfVh
        '
        Me.As_TextBoxK_SfVh.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_SfVh.Keta = 3
        Me.As_TextBoxK_SfVh.Location = New System.Drawing.Point(144, 105)
        Me.As_TextBoxK_SfVh.Name = "As_TextBoxK_SfVh"
        Me.As_TextBoxK_SfVh.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_SfVh.TabIndex = 3
        '
        'LabelK_Hn
        '
        Me.LabelK_Hn.AutoSize = True
        Me.LabelK_Hn.Location = New System.Drawing.Point(21, 228)
        Me.LabelK_Hn.Name = "LabelK_Hn"
        Me.LabelK_Hn.Size = New System.Drawing.Size(64, 15)
        Me.LabelK_Hn.TabIndex = 29
        Me.LabelK_Hn.Text = "ハンチ(m)"
        '
        'LabelK_Bp
        '
        Me.LabelK_Bp.AutoSize = True
        Me.LabelK_Bp.Location = New System.Drawing.Point(21, 204)
        Me.LabelK_Bp.Name = "LabelK_Bp"
        Me.LabelK_Bp.Size = New System.Drawing.Size(73, 15)
        Me.LabelK_Bp.TabIndex = 28
        Me.LabelK_Bp.Text = "底版厚(m)"
        '
        'LabelK_H
        '
        Me.LabelK_H.AutoSize = True
        Me.LabelK_H.Location = New System.Drawing.Point(21, 180)
        Me.LabelK_H.Name = "LabelK_H"
        Me.LabelK_H.Size = New System.Drawing.Size(53, 15)
        Me.LabelK_H.TabIndex = 27
        Me.LabelK_H.Text = "高さ(m)"
        '
        'LabelK_L
        '
        Me.LabelK_L.AutoSize = True
        Me.LabelK_L.Location = New System.Drawing.Point(21, 156)
        Me.LabelK_L.Name = "LabelK_L"
        Me.LabelK_L.Size = New System.Drawing.Size(58, 15)
        Me.LabelK_L.TabIndex = 26
        Me.LabelK_L.Text = "延長(m)"
        '
        'LabelK_Sf
        '
        Me.LabelK_Sf.AutoSize = True
        Me.LabelK_Sf.Location = New System.Drawing.Point(21, 84)
        Me.LabelK_Sf.Name = "LabelK_Sf"
        Me.LabelK_Sf.Size = New System.Drawing.Size(73, 15)
        Me.LabelK_Sf.TabIndex = 25
        Me.LabelK_Sf.Text = "前壁厚(m)"
        '
        'LabelK_B
        '
        Me.LabelK_B.AutoSize = True
        Me.LabelK_B.Location = New System.Drawing.Point(21, 60)
        Me.LabelK_B.Name = "LabelK_B"
        Me.LabelK_B.Size = New System.Drawing.Size(43, 15)
        Me.LabelK_B.TabIndex = 24
        Me.LabelK_B.Text = "幅(m)"
        '
        'LabelK_Name
        '
        Me.LabelK_Name.AutoSize = True
        Me.LabelK_Name.Location = New System.Drawing.Point(21, 36)
        Me.LabelK_Name.Name = "LabelK_Name"
        Me.LabelK_Name.Size = New System.Drawing.Size(37, 15)
        Me.LabelK_Name.TabIndex = 23
        Me.LabelK_Name.Text = "名称"
        '
        'GroupBoxK_3
        '
        Me.GroupBoxK_3.Controls.Add(Me.LabelK_Z)
        Me.GroupBoxK_3.Controls.Add(Me.LabelK_Y)
        Me.GroupBoxK_3.Controls.Add(Me.As_TextBoxK_Z)
        Me.GroupBoxK_3.Controls.Add(Me.As_TextBoxK_Y)
        Me.GroupBoxK_3.Controls.Add(Me.As_TextBoxK_X)
        Me.GroupBoxK_3.Controls.Add(Me.LabelK_X)
        Me.GroupBoxK_3.Location = New System.Drawing.Point(6, 414)
        Me.GroupBoxK_3.Name = "GroupBoxK_3"
        Me.GroupBoxK_3.Size = New System.Drawing.Size(229, 129)
        Me.GroupBoxK_3.TabIndex = 10
        Me.GroupBoxK_3.TabStop = False
        Me.GroupBoxK_3.Text = "配置基準"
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
        'GroupBoxK_2
        '
        Me.GroupBoxK_2.Controls.Add(Me.LabelK_Ls)
        Me.GroupBoxK_2.Controls.Add(Me.As_TextBoxK_Ls)
        Me.GroupBoxK_2.Controls.Add(Me.ComboBoxK_nF)
        Me.GroupBoxK_2.Controls.Add(Me.LabelK_nF)
        Me.GroupBoxK_2.Controls.Add(Me.LabelK_FhT)
        Me.GroupBoxK_2.Controls.Add(Me.LabelK_FhSb)
        Me.GroupBoxK_2.Controls.Add(Me.LabelK_FhSh)
        Me.GroupBoxK_2.Controls.Add(Me.As_TextBoxK_FhT)
        Me.GroupBoxK_2.Controls.Add(Me.As_TextBoxK_FhSb)
        Me.GroupBoxK_2.Controls.Add(Me.As_TextBoxK_FhSh)
        Me.GroupBoxK_2.Location = New System.Drawing.Point(6, 255)
        Me.GroupBoxK_2.Name = "GroupBoxK_2"
        Me.GroupBoxK_2.Size = New System.Drawing.Size(229, 156)
        Me.GroupBoxK_2.TabIndex = 9
        Me.GroupBoxK_2.TabStop = False
        Me.GroupBoxK_2.Text = "扶壁"
        '
        'LabelK_Ls
        '
        Me.LabelK_Ls.AutoSize = True
        Me.LabelK_Ls.Location = New System.Drawing.Point(15, 133)
        Me.LabelK_Ls.Name = "LabelK_Ls"
        Me.LabelK_Ls.Size = New System.Drawing.Size(73, 15)
        Me.LabelK_Ls.TabIndex = 32
        Me.LabelK_Ls.Text = "壁間隔(m)"
        Me.LabelK_Ls.Visible = False
        '
        'As_TextBoxK_Ls
        '
        Me.As_TextBoxK_Ls.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_Ls.Keta = 3
        Me.As_TextBoxK_Ls.Location = New System.Drawing.Point(138, 130)
        Me.As_TextBoxK_Ls.Name = "As_TextBoxK_Ls"
        Me.As_TextBoxK_Ls.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_Ls.TabIndex = 4
        Me.As_TextBoxK_Ls.Visible = False
        '
        'ComboBoxK_nF
        '
        Me.ComboBoxK_nF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxK_nF.FormattingEnabled = True
        Me.ComboBoxK_nF.Items.AddRange(New Object() {"1"})
        Me.ComboBoxK_nF.Location = New System.Drawing.Point(138, 105)
        Me.ComboBoxK_nF.Name = "ComboBoxK_nF"
        Me.ComboBoxK_nF.Size = New System.Drawing.Size(82, 23)
        Me.ComboBoxK_nF.TabIndex = 3
        '
        'LabelK_nF
        '
        Me.LabelK_nF.AutoSize = True
        Me.LabelK_nF.Location = New System.Drawing.Point(15, 108)
        Me.LabelK_nF.Name = "LabelK_nF"
        Me.LabelK_nF.Size = New System.Drawing.Size(37, 15)
        Me.LabelK_nF.TabIndex = 31
        Me.LabelK_nF.Text = "壁数"
        '
        'LabelK_FhT
        '
        Me.LabelK_FhT.AutoSize = True
        Me.LabelK_FhT.Location = New System.Drawing.Point(15, 84)
        Me.LabelK_FhT.Name = "LabelK_FhT"
        Me.LabelK_FhT.Size = New System.Drawing.Size(58, 15)
        Me.LabelK_FhT.TabIndex = 30
        Me.LabelK_FhT.Text = "壁厚(m)"
        '
        'LabelK_FhSb
        '
        Me.LabelK_FhSb.AutoSize = True
        Me.LabelK_FhSb.Location = New System.Drawing.Point(15, 60)
        Me.LabelK_FhSb.Name = "LabelK_FhSb"
        Me.LabelK_FhSb.Size = New System.Drawing.Size(103, 15)
        Me.LabelK_FhSb.TabIndex = 29
        Me.LabelK_FhSb.Text = "天端控除長(m)"
        '
        'LabelK_FhSh
        '
        Me.LabelK_FhSh.AutoSize = True
        Me.LabelK_FhSh.Location = New System.Drawing.Point(15, 36)
        Me.LabelK_FhSh.Name = "LabelK_FhSh"
        Me.LabelK_FhSh.Size = New System.Drawing.Size(103, 15)
        Me.LabelK_FhSh.TabIndex = 28
        Me.LabelK_FhSh.Text = "背面控除高(m)"
        '
        'As_TextBoxK_FhT
        '
        Me.As_TextBoxK_FhT.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_FhT.Keta = 3
        Me.As_TextBoxK_FhT.Location = New System.Drawing.Point(138, 81)
        Me.As_TextBoxK_FhT.Name = "As_TextBoxK_FhT"
        Me.As_TextBoxK_FhT.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_FhT.TabIndex = 2
        '
        'As_TextBoxK_FhSb
        '
        Me.As_TextBoxK_FhSb.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_FhSb.Keta = 3
        Me.As_TextBoxK_FhSb.Location = New System.Drawing.Point(138, 57)
        Me.As_TextBoxK_FhSb.Name = "As_TextBoxK_FhSb"
        Me.As_TextBoxK_FhSb.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_FhSb.TabIndex = 1
        '
        'As_TextBoxK_FhSh
        '
        Me.As_TextBoxK_FhSh.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_FhSh.Keta = 3
        Me.As_TextBoxK_FhSh.Location = New System.Drawing.Point(138, 33)
        Me.As_TextBoxK_FhSh.Name = "As_TextBoxK_FhSh"
        Me.As_TextBoxK_FhSh.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_FhSh.TabIndex = 0
        '
        'As_TextBoxK_Hn
        '
        Me.As_TextBoxK_Hn.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_Hn.Keta = 3
        Me.As_TextBoxK_Hn.Location = New System.Drawing.Point(144, 225)
        Me.As_TextBoxK_Hn.Name = "As_TextBoxK_Hn"
        Me.As_TextBoxK_Hn.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_Hn.TabIndex = 8
        '
        'As_TextBoxK_Bp
        '
        Me.As_TextBoxK_Bp.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_Bp.Keta = 3
        Me.As_TextBoxK_Bp.Location = New System.Drawing.Point(144, 201)
        Me.As_TextBoxK_Bp.Name = "As_TextBoxK_Bp"
        Me.As_TextBoxK_Bp.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_Bp.TabIndex = 7
        '
        'As_TextBoxK_H
        '
        Me.As_TextBoxK_H.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_H.Keta = 3
        Me.As_TextBoxK_H.Location = New System.Drawing.Point(144, 177)
        Me.As_TextBoxK_H.Name = "As_TextBoxK_H"
        Me.As_TextBoxK_H.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_H.TabIndex = 6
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
        'TextBoxK_Name
        '
        Me.TextBoxK_Name.Location = New System.Drawing.Point(78, 33)
        Me.TextBoxK_Name.Name = "TextBoxK_Name"
        Me.TextBoxK_Name.Size = New System.Drawing.Size(148, 22)
        Me.TextBoxK_Name.TabIndex = 0
        '
        'LabelK_m
        '
        Me.LabelK_m.AutoSize = True
        Me.LabelK_m.Location = New System.Drawing.Point(3, 606)
        Me.LabelK_m.Name = "LabelK_m"
        Me.LabelK_m.Size = New System.Drawing.Size(62, 15)
        Me.LabelK_m.TabIndex = 5
        Me.LabelK_m.Text = "メッセージ"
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
        Me.Panel2.Controls.Add(Me.PictureBox2)
        Me.Panel2.Controls.Add(Me.GroupBox2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel2.Size = New System.Drawing.Size(725, 627)
        Me.Panel2.TabIndex = 4
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.LabelU_m)
        Me.GroupBox2.Controls.Add(Me.LabelU_LTN)
        Me.GroupBox2.Controls.Add(Me.LabelU_LT)
        Me.GroupBox2.Controls.Add(Me.AeC_GRIDU_LT)
        Me.GroupBox2.Controls.Add(Me.AeC_GRIDU_NZ)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 316)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(713, 305)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "裏込材"
        '
        'LabelU_m
        '
        Me.LabelU_m.AutoSize = True
        Me.LabelU_m.Location = New System.Drawing.Point(3, 282)
        Me.LabelU_m.Name = "LabelU_m"
        Me.LabelU_m.Size = New System.Drawing.Size(62, 15)
        Me.LabelU_m.TabIndex = 40
        Me.LabelU_m.Text = "メッセージ"
        '
        'LabelU_LTN
        '
        Me.LabelU_LTN.AutoSize = True
        Me.LabelU_LTN.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelU_LTN.Location = New System.Drawing.Point(123, 249)
        Me.LabelU_LTN.Name = "LabelU_LTN"
        Me.LabelU_LTN.Size = New System.Drawing.Size(87, 15)
        Me.LabelU_LTN.TabIndex = 8
        Me.LabelU_LTN.Text = "000000.000"
        '
        'LabelU_LT
        '
        Me.LabelU_LT.AutoSize = True
        Me.LabelU_LT.Location = New System.Drawing.Point(30, 249)
        Me.LabelU_LT.Name = "LabelU_LT"
        Me.LabelU_LT.Size = New System.Drawing.Size(67, 15)
        Me.LabelU_LT.TabIndex = 7
        Me.LabelU_LT.Text = "有効層厚"
        '
        'AeC_GRIDU_LT
        '
        Me.AeC_GRIDU_LT.AEC_Cell_Col_Flg = True
        Me.AeC_GRIDU_LT.AEC_Cell_EditFlg = True
        Me.AeC_GRIDU_LT.AEC_Cell_MAX_Value = CType(0, Short)
        Me.AeC_GRIDU_LT.AEC_Cell_MIN_Value = CType(0, Short)
        Me.AeC_GRIDU_LT.AEC_CellBackColorNotEdit = System.Drawing.Color.LightGray
        Me.AeC_GRIDU_LT.AEC_CellColorCheckOn = System.Drawing.Color.LightGreen
        Me.AeC_GRIDU_LT.AEC_CellForeColorNotEdit = System.Drawing.Color.Black
        Me.AeC_GRIDU_LT.AEC_CellPst_ReadOnlyFlg = False
        Me.AeC_GRIDU_LT.AEC_EnterFlg = False
        Me.AeC_GRIDU_LT.AEC_GridName = ""
        Me.AeC_GRIDU_LT.AEC_Gyo_CFlg = False
        Me.AeC_GRIDU_LT.AEC_Gyo_Nmax = CType(0, Short)
        Me.AeC_GRIDU_LT.AEC_HelpMsgCtl = Nothing
        Me.AeC_GRIDU_LT.AEC_HelpMsgFlag = False
        Me.AeC_GRIDU_LT.Aec_Img_Click_Flg = True
        Me.AeC_GRIDU_LT.AEC_Img_Enb_Change = 0
        Me.AeC_GRIDU_LT.AEC_KeyCmdDelFlg = False
        Me.AeC_GRIDU_LT.AEC_LeaveEv_Flg = CType(0, Short)
        Me.AeC_GRIDU_LT.AEC_LineMenuFlag = False
        Me.AeC_GRIDU_LT.AEC_LineNoFlag = False
        Me.AeC_GRIDU_LT.AEC_ReadOnly_Flg = False
        Me.AeC_GRIDU_LT.AEC_ReadOnly_Skip_Flg = False
        Me.AeC_GRIDU_LT.AEC_RowCount = 0
        Me.AeC_GRIDU_LT.AEC_SelectCellColor_Flg = False
        Me.AeC_GRIDU_LT.AEC_Txt_Enb_Change = 0
        Me.AeC_GRIDU_LT.AllowUserToAddRows = False
        Me.AeC_GRIDU_LT.AllowUserToDeleteRows = False
        Me.AeC_GRIDU_LT.AllowUserToResizeColumns = False
        Me.AeC_GRIDU_LT.AllowUserToResizeRows = False
        Me.AeC_GRIDU_LT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AeC_GRIDU_LT.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.AeC_GRIDU_LT.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.AeC_GRIDU_LT.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.AeC_GRIDU_LT.DefaultCellStyle = DataGridViewCellStyle2
        Me.AeC_GRIDU_LT.Location = New System.Drawing.Point(27, 180)
        Me.AeC_GRIDU_LT.Name = "AeC_GRIDU_LT"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.AeC_GRIDU_LT.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.AeC_GRIDU_LT.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AeC_GRIDU_LT.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.AeC_GRIDU_LT.RowTemplate.Height = 18
        Me.AeC_GRIDU_LT.ShowCellToolTips = False
        Me.AeC_GRIDU_LT.Size = New System.Drawing.Size(663, 60)
        Me.AeC_GRIDU_LT.TabIndex = 1
        '
        'AeC_GRIDU_NZ
        '
        Me.AeC_GRIDU_NZ.AEC_Cell_Col_Flg = True
        Me.AeC_GRIDU_NZ.AEC_Cell_EditFlg = True
        Me.AeC_GRIDU_NZ.AEC_Cell_MAX_Value = CType(0, Short)
        Me.AeC_GRIDU_NZ.AEC_Cell_MIN_Value = CType(0, Short)
        Me.AeC_GRIDU_NZ.AEC_CellBackColorNotEdit = System.Drawing.Color.LightGray
        Me.AeC_GRIDU_NZ.AEC_CellColorCheckOn = System.Drawing.Color.LightGreen
        Me.AeC_GRIDU_NZ.AEC_CellForeColorNotEdit = System.Drawing.Color.Black
        Me.AeC_GRIDU_NZ.AEC_CellPst_ReadOnlyFlg = False
        Me.AeC_GRIDU_NZ.AEC_EnterFlg = False
        Me.AeC_GRIDU_NZ.AEC_GridName = ""
        Me.AeC_GRIDU_NZ.AEC_Gyo_CFlg = False
        Me.AeC_GRIDU_NZ.AEC_Gyo_Nmax = CType(0, Short)
        Me.AeC_GRIDU_NZ.AEC_HelpMsgCtl = Nothing
        Me.AeC_GRIDU_NZ.AEC_HelpMsgFlag = False
        Me.AeC_GRIDU_NZ.Aec_Img_Click_Flg = True
        Me.AeC_GRIDU_NZ.AEC_Img_Enb_Change = 0
        Me.AeC_GRIDU_NZ.AEC_KeyCmdDelFlg = False
        Me.AeC_GRIDU_NZ.AEC_LeaveEv_Flg = CType(0, Short)
        Me.AeC_GRIDU_NZ.AEC_LineMenuFlag = False
        Me.AeC_GRIDU_NZ.AEC_LineNoFlag = False
        Me.AeC_GRIDU_NZ.AEC_ReadOnly_Flg = False
        Me.AeC_GRIDU_NZ.AEC_ReadOnly_Skip_Flg = False
        Me.AeC_GRIDU_NZ.AEC_RowCount = 0
        Me.AeC_GRIDU_NZ.AEC_SelectCellColor_Flg = False
        Me.AeC_GRIDU_NZ.AEC_Txt_Enb_Change = 0
        Me.AeC_GRIDU_NZ.AllowUserToAddRows = False
        Me.AeC_GRIDU_NZ.AllowUserToDeleteRows = False
        Me.AeC_GRIDU_NZ.AllowUserToResizeColumns = False
        Me.AeC_GRIDU_NZ.AllowUserToResizeRows = False
        Me.AeC_GRIDU_NZ.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.AeC_GRIDU_NZ.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.AeC_GRIDU_NZ.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.AeC_GRIDU_NZ.DefaultCellStyle = DataGridViewCellStyle6
        Me.AeC_GRIDU_NZ.Location = New System.Drawing.Point(27, 18)
        Me.AeC_GRIDU_NZ.Name = "AeC_GRIDU_NZ"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.AeC_GRIDU_NZ.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.AeC_GRIDU_NZ.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle8.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AeC_GRIDU_NZ.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.AeC_GRIDU_NZ.RowTemplate.Height = 18
        Me.AeC_GRIDU_NZ.ShowCellToolTips = False
        Me.AeC_GRIDU_NZ.Size = New System.Drawing.Size(663, 159)
        Me.AeC_GRIDU_NZ.TabIndex = 0
        '
        'PictureBoxK_1
        '
        Me.PictureBoxK_1.BackColor = System.Drawing.Color.Black
        Me.PictureBoxK_1.BackgroundImage = My.Resources.Resources._09SLKF1
        Me.PictureBoxK_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBoxK_1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBoxK_1.Name = "PictureBoxK_1"
        Me.PictureBoxK_1.Size = New System.Drawing.Size(468, 602)
        Me.PictureBoxK_1.TabIndex = 2
        Me.PictureBoxK_1.TabStop = False
        '
        'PictureBoxK_Clr
        '
        Me.PictureBoxK_Clr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBoxK_Clr.Location = New System.Drawing.Point(144, 552)
        Me.PictureBoxK_Clr.Name = "PictureBoxK_Clr"
        Me.PictureBoxK_Clr.Size = New System.Drawing.Size(37, 22)
        Me.PictureBoxK_Clr.TabIndex = 35
        Me.PictureBoxK_Clr.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Black
        Me.PictureBox2.BackgroundImage = My.Resources.Resources._10SLN
        Me.PictureBox2.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(719, 306)
        Me.PictureBox2.TabIndex = 2
        Me.PictureBox2.TabStop = False
        '
        'SLBlockForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(944, 681)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "SLBlockForm"
        Me.Text = "SLBlockForm"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBoxK_1.ResumeLayout(False)
        Me.GroupBoxK_1.PerformLayout()
        Me.GroupBoxK_3.ResumeLayout(False)
        Me.GroupBoxK_3.PerformLayout()
        Me.GroupBoxK_2.ResumeLayout(False)
        Me.GroupBoxK_2.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.AeC_GRIDU_LT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AeC_GRIDU_NZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxK_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxK_Clr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents PictureBoxK_1 As PictureBox
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents GroupBoxK_1 As GroupBox
    Friend WithEvents As_TextBoxK_SfSb As As_CustomControl.As_TextBox
    Friend WithEvents LabelK_SfSb As Label
    Friend WithEvents LabelK_SfVh As Label
    Friend WithEvents As_TextBoxK_SfVh As As_CustomControl.As_TextBox
    Friend WithEvents LabelK_Hn As Label
    Friend WithEvents LabelK_Bp As Label
    Friend WithEvents LabelK_H As Label
    Friend WithEvents LabelK_L As Label
    Friend WithEvents LabelK_Sf As Label
    Friend WithEvents LabelK_B As Label
    Friend WithEvents LabelK_Name As Label
    Friend WithEvents LabelK_Z As Label
    Friend WithEvents LabelK_Y As Label
    Friend WithEvents As_TextBoxK_Z As As_CustomControl.As_TextBox
    Friend WithEvents As_TextBoxK_Y As As_CustomControl.As_TextBox
    Friend WithEvents As_TextBoxK_X As As_CustomControl.As_TextBox
    Friend WithEvents LabelK_X As Label
    Friend WithEvents GroupBoxK_2 As GroupBox
    Friend WithEvents GroupBoxK_3 As GroupBox
    Friend WithEvents LabelK_nF As Label
    Friend WithEvents LabelK_FhT As Label
    Friend WithEvents LabelK_FhSb As Label
    Friend WithEvents LabelK_FhSh As Label
    Friend WithEvents As_TextBoxK_FhT As As_CustomControl.As_TextBox
    Friend WithEvents As_TextBoxK_FhSb As As_CustomControl.As_TextBox
    Friend WithEvents As_TextBoxK_FhSh As As_CustomControl.As_TextBox
    Friend WithEvents As_TextBoxK_Hn As As_CustomControl.As_TextBox
    Friend WithEvents As_TextBoxK_Bp As As_CustomControl.As_TextBox
    Friend WithEvents As_TextBoxK_H As As_CustomControl.As_TextBox
    Friend WithEvents As_TextBoxK_L As As_CustomControl.As_TextBox
    Friend WithEvents As_TextBoxK_Sf As As_CustomControl.As_TextBox
    Friend WithEvents As_TextBoxK_B As As_CustomControl.As_TextBox
    Friend WithEvents TextBoxK_Name As TextBox
    Friend WithEvents AeC_GRIDU_NZ As As_CustomControl.AEC_GRID
    Friend WithEvents ComboBoxK_nF As ComboBox
    Friend WithEvents AeC_GRIDU_LT As As_CustomControl.AEC_GRID
    Friend WithEvents LabelU_LTN As Label
    Friend WithEvents LabelU_LT As Label
    Friend WithEvents LabelK_Ls As Label
    Friend WithEvents As_TextBoxK_Ls As As_CustomControl.As_TextBox
    Friend WithEvents PictureBoxK_Clr As PictureBox
    Friend WithEvents ButtonK_Clr As Button
    Friend WithEvents LabelK_Clr As Label
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents LabelK_m As Label
    Friend WithEvents LabelU_m As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents CheckBoxK_A As CheckBox
End Class
