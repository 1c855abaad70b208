<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LBlockForm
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBoxK_1 = New System.Windows.Forms.PictureBox()
        Me.GroupBoxK_1 = New System.Windows.Forms.GroupBox()
        Me.LabelK_Name = New System.Windows.Forms.Label()
        Me.TextBoxK_Name = New System.Windows.Forms.TextBox()
        Me.LabelK_B = New System.Windows.Forms.Label()
        Me.As_TextBoxK_B = New As_CustomControl.As_TextBox()
        Me.LabelK_Sf = New System.Windows.Forms.Label()
        Me.As_TextBoxK_Sf = New As_CustomControl.As_TextBox()
        Me.LabelK_L = New System.Windows.Forms.Label()
        Me.As_TextBoxK_L = New As_CustomControl.As_TextBox()
        Me.LabelK_H = New System.Windows.Forms.Label()
        Me.As_TextBoxK_H = New As_CustomControl.As_TextBox()
        Me.LabelK_Bp = New System.Windows.Forms.Label()
        Me.As_TextBoxK_Bp = New As_CustomControl.As_TextBox()
        Me.LabelK_Hn = New System.Windows.Forms.Label()
        Me.As_TextBoxK_Hn = New As_CustomControl.As_TextBox()
        Me.GroupBoxK_2 = New System.Windows.Forms.GroupBox()
        Me.LabelK_FhBh = New System.Windows.Forms.Label()
        Me.As_TextBoxK_FhBh = New As_CustomControl.As_TextBox()
        Me.LabelK_FhTL = New System.Windows.Forms.Label()
        Me.As_TextBoxK_FhTL = New As_CustomControl.As_TextBox()
        Me.LabelK_FhT = New System.Windows.Forms.Label()
        Me.As_TextBoxK_FhT = New As_CustomControl.As_TextBox()
        Me.LabelK_nF = New System.Windows.Forms.Label()
        Me.ComboBoxK_nF = New System.Windows.Forms.ComboBox()
        Me.LabelK_Ls = New System.Windows.Forms.Label()
        Me.As_TextBoxK_Ls = New As_CustomControl.As_TextBox()
        Me.GroupBoxK_3 = New System.Windows.Forms.GroupBox()
        Me.LabelK_X = New System.Windows.Forms.Label()
        Me.As_TextBoxK_X = New As_CustomControl.As_TextBox()
        Me.LabelK_Y = New System.Windows.Forms.Label()
        Me.As_TextBoxK_Y = New As_CustomControl.As_TextBox()
        Me.LabelK_Z = New System.Windows.Forms.Label()
        Me.As_TextBoxK_Z = New As_CustomControl.As_TextBox()
        Me.LabelK_Clr = New System.Windows.Forms.Label()
        Me.PictureBoxK_Clr = New System.Windows.Forms.PictureBox()
        Me.ButtonK_Clr = New System.Windows.Forms.Button()
        Me.CheckBoxK_A = New System.Windows.Forms.CheckBox()
        Me.LabelK_m = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.PictureBoxF_1 = New System.Windows.Forms.PictureBox()
        Me.GroupBoxF_1 = New System.Windows.Forms.GroupBox()
        Me.LabelF_FTp = New System.Windows.Forms.Label()
        Me.ComboBoxF_FTp = New System.Windows.Forms.ComboBox()
        Me.LabelF_Fh = New System.Windows.Forms.Label()
        Me.As_TextBoxF_Fh = New As_CustomControl.As_TextBox()
        Me.LabelF_Fb = New System.Windows.Forms.Label()
        Me.As_TextBoxF_Fb = New As_CustomControl.As_TextBox()
        Me.LabelF_Fs = New System.Windows.Forms.Label()
        Me.As_TextBoxF_Fs = New As_CustomControl.As_TextBox()
        Me.LabelF_m = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.PictureBoxU_1 = New System.Windows.Forms.PictureBox()
        Me.GroupBoxU_1 = New System.Windows.Forms.GroupBox()
        Me.AeC_GRIDU_NZ = New As_CustomControl.AEC_GRID()
        Me.AeC_GRIDU_LT = New As_CustomControl.AEC_GRID()
        Me.LabelU_LT = New System.Windows.Forms.Label()
        Me.LabelU_LTN = New System.Windows.Forms.Label()
        Me.LabelU_m = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.GroupBoxK_1.SuspendLayout()
        Me.GroupBoxK_2.SuspendLayout()
        Me.GroupBoxK_3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBoxF_1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.GroupBoxU_1.SuspendLayout()
        CType(Me.PictureBoxK_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxK_Clr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxF_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxU_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AeC_GRIDU_NZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AeC_GRIDU_LT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.Panel1.TabIndex = 0
        '
        'PictureBoxK_1
        '
        Me.PictureBoxK_1.BackColor = System.Drawing.Color.Black
        Me.PictureBoxK_1.BackgroundImage = My.Resources.Resources._06LKF1
        Me.PictureBoxK_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBoxK_1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBoxK_1.Name = "PictureBoxK_1"
        Me.PictureBoxK_1.Size = New System.Drawing.Size(468, 602)
        Me.PictureBoxK_1.TabIndex = 2
        Me.PictureBoxK_1.TabStop = False
        '
        'GroupBoxK_1
        '
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_Name)
        Me.GroupBoxK_1.Controls.Add(Me.TextBoxK_Name)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_B)
        Me.GroupBoxK_1.Controls.Add(Me.As_TextBoxK_B)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_Sf)
        Me.GroupBoxK_1.Controls.Add(Me.As_TextBoxK_Sf)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_L)
        Me.GroupBoxK_1.Controls.Add(Me.As_TextBoxK_L)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_H)
        Me.GroupBoxK_1.Controls.Add(Me.As_TextBoxK_H)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_Bp)
        Me.GroupBoxK_1.Controls.Add(Me.As_TextBoxK_Bp)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_Hn)
        Me.GroupBoxK_1.Controls.Add(Me.As_TextBoxK_Hn)
        Me.GroupBoxK_1.Controls.Add(Me.GroupBoxK_2)
        Me.GroupBoxK_1.Controls.Add(Me.GroupBoxK_3)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_Clr)
        Me.GroupBoxK_1.Controls.Add(Me.PictureBoxK_Clr)
        Me.GroupBoxK_1.Controls.Add(Me.ButtonK_Clr)
        Me.GroupBoxK_1.Controls.Add(Me.CheckBoxK_A)
        Me.GroupBoxK_1.Location = New System.Drawing.Point(477, 3)
        Me.GroupBoxK_1.Name = "GroupBoxK_1"
        Me.GroupBoxK_1.Size = New System.Drawing.Size(242, 602)
        Me.GroupBoxK_1.TabIndex = 1
        Me.GroupBoxK_1.TabStop = False
        Me.GroupBoxK_1.Text = "基本条件"
        '
        'LabelK_Name
        '
        Me.LabelK_Name.AutoSize = True
        Me.LabelK_Name.Location = New System.Drawing.Point(21, 36)
        Me.LabelK_Name.Name = "LabelK_Name"
        Me.LabelK_Name.TabIndex = 20
        Me.LabelK_Name.Text = "名称"
        '
        'TextBoxK_Name
        '
        Me.TextBoxK_Name.Location = New System.Drawing.Point(78, 33)
        Me.TextBoxK_Name.Name = "TextBoxK_Name"
        Me.TextBoxK_Name.Size = New System.Drawing.Size(148, 22)
        Me.TextBoxK_Name.TabIndex = 0
        '
        'LabelK_B
        '
        Me.LabelK_B.AutoSize = True
        Me.LabelK_B.Location = New System.Drawing.Point(21, 60)
        Me.LabelK_B.Name = "LabelK_B"
        Me.LabelK_B.TabIndex = 21
        Me.LabelK_B.Text = "幅(m)"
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
        'LabelK_Sf
        '
        Me.LabelK_Sf.AutoSize = True
        Me.LabelK_Sf.Location = New System.Drawing.Point(21, 84)
        Me.LabelK_Sf.Name = "LabelK_Sf"
        Me.LabelK_Sf.TabIndex = 22
        Me.LabelK_Sf.Text = "前壁厚(m)"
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
        'LabelK_L
        '
        Me.LabelK_L.AutoSize = True
        Me.LabelK_L.Location = New System.Drawing.Point(21, 108)
        Me.LabelK_L.Name = "LabelK_L"
        Me.LabelK_L.TabIndex = 23
        Me.LabelK_L.Text = "延長(m)"
        '
        'As_TextBoxK_L
        '
        Me.As_TextBoxK_L.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_L.Keta = 3
        Me.As_TextBoxK_L.Location = New System.Drawing.Point(144, 105)
        Me.As_TextBoxK_L.Name = "As_TextBoxK_L"
        Me.As_TextBoxK_L.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_L.TabIndex = 3
        '
        'LabelK_H
        '
        Me.LabelK_H.AutoSize = True
        Me.LabelK_H.Location = New System.Drawing.Point(21, 132)
        Me.LabelK_H.Name = "LabelK_H"
        Me.LabelK_H.TabIndex = 24
        Me.LabelK_H.Text = "高さ(m)"
        '
        'As_TextBoxK_H
        '
        Me.As_TextBoxK_H.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_H.Keta = 3
        Me.As_TextBoxK_H.Location = New System.Drawing.Point(144, 129)
        Me.As_TextBoxK_H.Name = "As_TextBoxK_H"
        Me.As_TextBoxK_H.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_H.TabIndex = 4
        '
        'LabelK_Bp
        '
        Me.LabelK_Bp.AutoSize = True
        Me.LabelK_Bp.Location = New System.Drawing.Point(21, 156)
        Me.LabelK_Bp.Name = "LabelK_Bp"
        Me.LabelK_Bp.TabIndex = 25
        Me.LabelK_Bp.Text = "底版厚(m)"
        '
        'As_TextBoxK_Bp
        '
        Me.As_TextBoxK_Bp.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_Bp.Keta = 3
        Me.As_TextBoxK_Bp.Location = New System.Drawing.Point(144, 153)
        Me.As_TextBoxK_Bp.Name = "As_TextBoxK_Bp"
        Me.As_TextBoxK_Bp.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_Bp.TabIndex = 5
        '
        'LabelK_Hn
        '
        Me.LabelK_Hn.AutoSize = True
        Me.LabelK_Hn.Location = New System.Drawing.Point(21, 180)
        Me.LabelK_Hn.Name = "LabelK_Hn"
        Me.LabelK_Hn.TabIndex = 26
        Me.LabelK_Hn.Text = "ハンチ(m)"
        '
        'As_TextBoxK_Hn
        '
        Me.As_TextBoxK_Hn.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_Hn.Keta = 3
        Me.As_TextBoxK_Hn.Location = New System.Drawing.Point(144, 177)
        Me.As_TextBoxK_Hn.Name = "As_TextBoxK_Hn"
        Me.As_TextBoxK_Hn.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_Hn.TabIndex = 6
        '
        'GroupBoxK_2
        '
        Me.GroupBoxK_2.Controls.Add(Me.LabelK_FhBh)
        Me.GroupBoxK_2.Controls.Add(Me.As_TextBoxK_FhBh)
        Me.GroupBoxK_2.Controls.Add(Me.LabelK_FhTL)
        Me.GroupBoxK_2.Controls.Add(Me.As_TextBoxK_FhTL)
        Me.GroupBoxK_2.Controls.Add(Me.LabelK_FhT)
        Me.GroupBoxK_2.Controls.Add(Me.As_TextBoxK_FhT)
        Me.GroupBoxK_2.Controls.Add(Me.LabelK_nF)
        Me.GroupBoxK_2.Controls.Add(Me.ComboBoxK_nF)
        Me.GroupBoxK_2.Controls.Add(Me.LabelK_Ls)
        Me.GroupBoxK_2.Controls.Add(Me.As_TextBoxK_Ls)
        Me.GroupBoxK_2.Location = New System.Drawing.Point(6, 207)
        Me.GroupBoxK_2.Name = "GroupBoxK_2"
        Me.GroupBoxK_2.Size = New System.Drawing.Size(229, 156)
        Me.GroupBoxK_2.TabIndex = 7
        Me.GroupBoxK_2.TabStop = False
        Me.GroupBoxK_2.Text = "扶壁"
        '
        'LabelK_FhBh
        '
        Me.LabelK_FhBh.AutoSize = True
        Me.LabelK_FhBh.Location = New System.Drawing.Point(15, 36)
        Me.LabelK_FhBh.Name = "LabelK_FhBh"
        Me.LabelK_FhBh.TabIndex = 10
        Me.LabelK_FhBh.Text = "背面高(m)"
        '
        'As_TextBoxK_FhBh
        '
        Me.As_TextBoxK_FhBh.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_FhBh.Keta = 3
        Me.As_TextBoxK_FhBh.Location = New System.Drawing.Point(138, 33)
        Me.As_TextBoxK_FhBh.Name = "As_TextBoxK_FhBh"
        Me.As_TextBoxK_FhBh.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_FhBh.TabIndex = 0
        '
        'LabelK_FhTL
        '
        Me.LabelK_FhTL.AutoSize = True
        Me.LabelK_FhTL.Location = New System.Drawing.Point(15, 60)
        Me.LabelK_FhTL.Name = "LabelK_FhTL"
        Me.LabelK_FhTL.TabIndex = 11
        Me.LabelK_FhTL.Text = "頂長(m)"
        '
        'As_TextBoxK_FhTL
        '
        Me.As_TextBoxK_FhTL.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_FhTL.Keta = 3
        Me.As_TextBoxK_FhTL.Location = New System.Drawing.Point(138, 57)
        Me.As_TextBoxK_FhTL.Name = "As_TextBoxK_FhTL"
        Me.As_TextBoxK_FhTL.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_FhTL.TabIndex = 1
        '
        'LabelK_FhT
        '
        Me.LabelK_FhT.AutoSize = True
        Me.LabelK_FhT.Location = New System.Drawing.Point(15, 84)
        Me.LabelK_FhT.Name = "LabelK_FhT"
        Me.LabelK_FhT.TabIndex = 12
        Me.LabelK_FhT.Text = "壁厚(m)"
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
        'LabelK_nF
        '
        Me.LabelK_nF.AutoSize = True
        Me.LabelK_nF.Location = New System.Drawing.Point(15, 108)
        Me.LabelK_nF.Name = "LabelK_nF"
        Me.LabelK_nF.TabIndex = 13
        Me.LabelK_nF.Text = "壁数"
        '
        'ComboBoxK_nF
        '
        Me.ComboBoxK_nF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxK_nF.FormattingEnabled = True
        Me.ComboBoxK_nF.Items.AddRange(New Object() {"1", "2"})
        Me.ComboBoxK_nF.Location = New System.Drawing.Point(138, 105)
        Me.ComboBoxK_nF.Name = "ComboBoxK_nF"
        Me.ComboBoxK_nF.Size = New System.Drawing.Size(82, 23)
        Me.ComboBoxK_nF.TabIndex = 3
        '
        'LabelK_Ls
        '
        Me.LabelK_Ls.AutoSize = True
        Me.LabelK_Ls.Location = New System.Drawing.Point(15, 133)
        Me.LabelK_Ls.Name = "LabelK_Ls"
        Me.LabelK_Ls.TabIndex = 14
        Me.LabelK_Ls.Text = "壁間隔(m)"
        '
        'As_TextBoxK_Ls
        '
        Me.As_TextBoxK_Ls.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_Ls.Keta = 3
        Me.As_TextBoxK_Ls.Location = New System.Drawing.Point(138, 130)
        Me.As_TextBoxK_Ls.Name = "As_TextBoxK_Ls"
        Me.As_TextBoxK_Ls.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_Ls.TabIndex = 4
        '
        'GroupBoxK_3
        '
        Me.GroupBoxK_3.Controls.Add(Me.LabelK_X)
        Me.GroupBoxK_3.Controls.Add(Me.As_TextBoxK_X)
        Me.GroupBoxK_3.Controls.Add(Me.LabelK_Y)
        Me.GroupBoxK_3.Controls.Add(Me.As_TextBoxK_Y)
        Me.GroupBoxK_3.Controls.Add(Me.LabelK_Z)
        Me.GroupBoxK_3.Controls.Add(Me.As_TextBoxK_Z)
        Me.GroupBoxK_3.Location = New System.Drawing.Point(6, 366)
        Me.GroupBoxK_3.Name = "GroupBoxK_3"
        Me.GroupBoxK_3.Size = New System.Drawing.Size(229, 129)
        Me.GroupBoxK_3.TabIndex = 8
        Me.GroupBoxK_3.TabStop = False
        Me.GroupBoxK_3.Text = "配置基準"
        '
        'LabelK_X
        '
        Me.LabelK_X.AutoSize = True
        Me.LabelK_X.Location = New System.Drawing.Point(15, 36)
        Me.LabelK_X.Name = "LabelK_X"
        Me.LabelK_X.TabIndex = 10
        Me.LabelK_X.Text = "X"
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
        'LabelK_Y
        '
        Me.LabelK_Y.AutoSize = True
        Me.LabelK_Y.Location = New System.Drawing.Point(15, 60)
        Me.LabelK_Y.Name = "LabelK_Y"
        Me.LabelK_Y.TabIndex = 11
        Me.LabelK_Y.Text = "Y"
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
        'LabelK_Z
        '
        Me.LabelK_Z.AutoSize = True
        Me.LabelK_Z.Location = New System.Drawing.Point(15, 84)
        Me.LabelK_Z.Name = "LabelK_Z"
        Me.LabelK_Z.TabIndex = 12
        Me.LabelK_Z.Text = "Z"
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
        'LabelK_Clr
        '
        Me.LabelK_Clr.AutoSize = True
        Me.LabelK_Clr.Location = New System.Drawing.Point(21, 507)
        Me.LabelK_Clr.Name = "LabelK_Clr"
        Me.LabelK_Clr.TabIndex = 30
        Me.LabelK_Clr.Text = "カラー"
        '
        'PictureBoxK_Clr
        '
        Me.PictureBoxK_Clr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBoxK_Clr.Location = New System.Drawing.Point(144, 504)
        Me.PictureBoxK_Clr.Name = "PictureBoxK_Clr"
        Me.PictureBoxK_Clr.Size = New System.Drawing.Size(37, 22)
        Me.PictureBoxK_Clr.TabIndex = 31
        Me.PictureBoxK_Clr.TabStop = False
        '
        'ButtonK_Clr
        '
        Me.ButtonK_Clr.Location = New System.Drawing.Point(180, 503)
        Me.ButtonK_Clr.Name = "ButtonK_Clr"
        Me.ButtonK_Clr.Size = New System.Drawing.Size(47, 24)
        Me.ButtonK_Clr.TabIndex = 9
        Me.ButtonK_Clr.Text = "設定"
        Me.ButtonK_Clr.UseVisualStyleBackColor = True
        '
        'CheckBoxK_A
        '
        Me.CheckBoxK_A.AutoSize = True
        Me.CheckBoxK_A.Location = New System.Drawing.Point(24, 531)
        Me.CheckBoxK_A.Name = "CheckBoxK_A"
        Me.CheckBoxK_A.TabIndex = 32
        Me.CheckBoxK_A.Text = "モデルの半透明化"
        Me.CheckBoxK_A.UseVisualStyleBackColor = True
        Me.CheckBoxK_A.Visible = False
        '
        'LabelK_m
        '
        Me.LabelK_m.AutoSize = True
        Me.LabelK_m.Location = New System.Drawing.Point(3, 606)
        Me.LabelK_m.Name = "LabelK_m"
        Me.LabelK_m.TabIndex = 5
        Me.LabelK_m.Text = "メッセージ"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.PictureBoxF_1)
        Me.Panel2.Controls.Add(Me.GroupBoxF_1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel2.Size = New System.Drawing.Size(725, 627)
        Me.Panel2.TabIndex = 1
        '
        'PictureBoxF_1
        '
        Me.PictureBoxF_1.BackColor = System.Drawing.Color.Black
        Me.PictureBoxF_1.BackgroundImage = My.Resources.Resources._07LF1
        Me.PictureBoxF_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBoxF_1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBoxF_1.Name = "PictureBoxF_1"
        Me.PictureBoxF_1.Size = New System.Drawing.Size(719, 306)
        Me.PictureBoxF_1.TabIndex = 2
        Me.PictureBoxF_1.TabStop = False
        '
        'GroupBoxF_1
        '
        Me.GroupBoxF_1.Controls.Add(Me.LabelF_FTp)
        Me.GroupBoxF_1.Controls.Add(Me.ComboBoxF_FTp)
        Me.GroupBoxF_1.Controls.Add(Me.LabelF_Fh)
        Me.GroupBoxF_1.Controls.Add(Me.As_TextBoxF_Fh)
        Me.GroupBoxF_1.Controls.Add(Me.LabelF_Fb)
        Me.GroupBoxF_1.Controls.Add(Me.As_TextBoxF_Fb)
        Me.GroupBoxF_1.Controls.Add(Me.LabelF_Fs)
        Me.GroupBoxF_1.Controls.Add(Me.As_TextBoxF_Fs)
        Me.GroupBoxF_1.Controls.Add(Me.LabelF_m)
        Me.GroupBoxF_1.Location = New System.Drawing.Point(6, 315)
        Me.GroupBoxF_1.Name = "GroupBoxF_1"
        Me.GroupBoxF_1.Size = New System.Drawing.Size(713, 305)
        Me.GroupBoxF_1.TabIndex = 3
        Me.GroupBoxF_1.TabStop = False
        Me.GroupBoxF_1.Text = "フーチング"
        '
        'LabelF_FTp
        '
        Me.LabelF_FTp.AutoSize = True
        Me.LabelF_FTp.Location = New System.Drawing.Point(27, 33)
        Me.LabelF_FTp.Name = "LabelF_FTp"
        Me.LabelF_FTp.TabIndex = 22
        Me.LabelF_FTp.Text = "フーチング種類"
        '
        'ComboBoxF_FTp
        '
        Me.ComboBoxF_FTp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxF_FTp.FormattingEnabled = True
        Me.ComboBoxF_FTp.Items.AddRange(New Object() {"1.水平", "2.台形", "3.なし"})
        Me.ComboBoxF_FTp.Location = New System.Drawing.Point(162, 30)
        Me.ComboBoxF_FTp.Name = "ComboBoxF_FTp"
        Me.ComboBoxF_FTp.Size = New System.Drawing.Size(156, 23)
        Me.ComboBoxF_FTp.TabIndex = 0
        '
        'LabelF_Fh
        '
        Me.LabelF_Fh.AutoSize = True
        Me.LabelF_Fh.Location = New System.Drawing.Point(27, 81)
        Me.LabelF_Fh.Name = "LabelF_Fh"
        Me.LabelF_Fh.TabIndex = 27
        Me.LabelF_Fh.Text = "高さ(m)"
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
        'LabelF_Fb
        '
        Me.LabelF_Fb.AutoSize = True
        Me.LabelF_Fb.Location = New System.Drawing.Point(27, 108)
        Me.LabelF_Fb.Name = "LabelF_Fb"
        Me.LabelF_Fb.TabIndex = 28
        Me.LabelF_Fb.Text = "幅(m)"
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
        'LabelF_Fs
        '
        Me.LabelF_Fs.AutoSize = True
        Me.LabelF_Fs.Location = New System.Drawing.Point(27, 135)
        Me.LabelF_Fs.Name = "LabelF_Fs"
        Me.LabelF_Fs.TabIndex = 29
        Me.LabelF_Fs.Text = "ハンチ(m)"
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
        'LabelF_m
        '
        Me.LabelF_m.AutoSize = True
        Me.LabelF_m.Location = New System.Drawing.Point(3, 282)
        Me.LabelF_m.Name = "LabelF_m"
        Me.LabelF_m.TabIndex = 30
        Me.LabelF_m.Text = "メッセージ"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.PictureBoxU_1)
        Me.Panel3.Controls.Add(Me.GroupBoxU_1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel3.Size = New System.Drawing.Size(725, 627)
        Me.Panel3.TabIndex = 2
        '
        'PictureBoxU_1
        '
        Me.PictureBoxU_1.BackColor = System.Drawing.Color.Black
        Me.PictureBoxU_1.BackgroundImage = My.Resources.Resources._08LN
        Me.PictureBoxU_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBoxU_1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBoxU_1.Name = "PictureBoxU_1"
        Me.PictureBoxU_1.Size = New System.Drawing.Size(719, 306)
        Me.PictureBoxU_1.TabIndex = 2
        Me.PictureBoxU_1.TabStop = False
        '
        'GroupBoxU_1
        '
        Me.GroupBoxU_1.Controls.Add(Me.AeC_GRIDU_NZ)
        Me.GroupBoxU_1.Controls.Add(Me.AeC_GRIDU_LT)
        Me.GroupBoxU_1.Controls.Add(Me.LabelU_LT)
        Me.GroupBoxU_1.Controls.Add(Me.LabelU_LTN)
        Me.GroupBoxU_1.Controls.Add(Me.LabelU_m)
        Me.GroupBoxU_1.Location = New System.Drawing.Point(6, 316)
        Me.GroupBoxU_1.Name = "GroupBoxU_1"
        Me.GroupBoxU_1.Size = New System.Drawing.Size(713, 305)
        Me.GroupBoxU_1.TabIndex = 3
        Me.GroupBoxU_1.TabStop = False
        Me.GroupBoxU_1.Text = "裏込材"
        '
        'AeC_GRIDU_NZ
        '
        Me.AeC_GRIDU_NZ.Location = New System.Drawing.Point(27, 18)
        Me.AeC_GRIDU_NZ.Name = "AeC_GRIDU_NZ"
        Me.AeC_GRIDU_NZ.Size = New System.Drawing.Size(663, 159)
        Me.AeC_GRIDU_NZ.TabIndex = 0
        '
        'AeC_GRIDU_LT
        '
        Me.AeC_GRIDU_LT.Location = New System.Drawing.Point(27, 180)
        Me.AeC_GRIDU_LT.Name = "AeC_GRIDU_LT"
        Me.AeC_GRIDU_LT.Size = New System.Drawing.Size(663, 60)
        Me.AeC_GRIDU_LT.TabIndex = 1
        '
        'LabelU_LT
        '
        Me.LabelU_LT.AutoSize = True
        Me.LabelU_LT.Location = New System.Drawing.Point(30, 249)
        Me.LabelU_LT.Name = "LabelU_LT"
        Me.LabelU_LT.TabIndex = 7
        Me.LabelU_LT.Text = "有効層厚"
        '
        'LabelU_LTN
        '
        Me.LabelU_LTN.AutoSize = True
        Me.LabelU_LTN.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelU_LTN.Location = New System.Drawing.Point(123, 249)
        Me.LabelU_LTN.Name = "LabelU_LTN"
        Me.LabelU_LTN.TabIndex = 8
        Me.LabelU_LTN.Text = "000000.000"
        '
        'LabelU_m
        '
        Me.LabelU_m.AutoSize = True
        Me.LabelU_m.Location = New System.Drawing.Point(3, 282)
        Me.LabelU_m.Name = "LabelU_m"
        Me.LabelU_m.TabIndex = 40
        Me.LabelU_m.Text = "メッセージ"
        '
        'LBlockForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(725, 627)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "LBlockForm"
        Me.Text = "LBlockForm"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBoxK_1.ResumeLayout(False)
        Me.GroupBoxK_1.PerformLayout()
        Me.GroupBoxK_2.ResumeLayout(False)
        Me.GroupBoxK_2.PerformLayout()
        Me.GroupBoxK_3.ResumeLayout(False)
        Me.GroupBoxK_3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBoxF_1.ResumeLayout(False)
        Me.GroupBoxF_1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.GroupBoxU_1.ResumeLayout(False)
        Me.GroupBoxU_1.PerformLayout()
        CType(Me.PictureBoxK_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxK_Clr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxF_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxU_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AeC_GRIDU_NZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AeC_GRIDU_LT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As Panel
    Friend WithEvents PictureBoxK_1 As PictureBox
    Friend WithEvents GroupBoxK_1 As GroupBox
    Friend WithEvents LabelK_Name As Label
    Friend WithEvents TextBoxK_Name As TextBox
    Friend WithEvents LabelK_B As Label
    Friend WithEvents As_TextBoxK_B As As_CustomControl.As_TextBox
    Friend WithEvents LabelK_Sf As Label
    Friend WithEvents As_TextBoxK_Sf As As_CustomControl.As_TextBox
    Friend WithEvents LabelK_L As Label
    Friend WithEvents As_TextBoxK_L As As_CustomControl.As_TextBox
    Friend WithEvents LabelK_H As Label
    Friend WithEvents As_TextBoxK_H As As_CustomControl.As_TextBox
    Friend WithEvents LabelK_Bp As Label
    Friend WithEvents As_TextBoxK_Bp As As_CustomControl.As_TextBox
    Friend WithEvents LabelK_Hn As Label
    Friend WithEvents As_TextBoxK_Hn As As_CustomControl.As_TextBox
    Friend WithEvents GroupBoxK_2 As GroupBox
    Friend WithEvents LabelK_FhBh As Label
    Friend WithEvents As_TextBoxK_FhBh As As_CustomControl.As_TextBox
    Friend WithEvents LabelK_FhTL As Label
    Friend WithEvents As_TextBoxK_FhTL As As_CustomControl.As_TextBox
    Friend WithEvents LabelK_FhT As Label
    Friend WithEvents As_TextBoxK_FhT As As_CustomControl.As_TextBox
    Friend WithEvents LabelK_nF As Label
    Friend WithEvents ComboBoxK_nF As ComboBox
    Friend WithEvents LabelK_Ls As Label
    Friend WithEvents As_TextBoxK_Ls As As_CustomControl.As_TextBox
    Friend WithEvents GroupBoxK_3 As GroupBox
    Friend WithEvents LabelK_X As Label
    Friend WithEvents As_TextBoxK_X As As_CustomControl.As_TextBox
    Friend WithEvents LabelK_Y As Label
    Friend WithEvents As_TextBoxK_Y As As_CustomControl.As_TextBox
    Friend WithEvents LabelK_Z As Label
    Friend WithEvents As_TextBoxK_Z As As_CustomControl.As_TextBox
    Friend WithEvents LabelK_Clr As Label
    Friend WithEvents PictureBoxK_Clr As PictureBox
    Friend WithEvents ButtonK_Clr As Button
    Friend WithEvents CheckBoxK_A As CheckBox
    Friend WithEvents LabelK_m As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents PictureBoxF_1 As PictureBox
    Friend WithEvents GroupBoxF_1 As GroupBox
    Friend WithEvents LabelF_FTp As Label
    Friend WithEvents ComboBoxF_FTp As ComboBox
    Friend WithEvents LabelF_Fh As Label
    Friend WithEvents As_TextBoxF_Fh As As_CustomControl.As_TextBox
    Friend WithEvents LabelF_Fb As Label
    Friend WithEvents As_TextBoxF_Fb As As_CustomControl.As_TextBox
    Friend WithEvents LabelF_Fs As Label
    Friend WithEvents As_TextBoxF_Fs As As_CustomControl.As_TextBox
    Friend WithEvents LabelF_m As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents PictureBoxU_1 As PictureBox
    Friend WithEvents GroupBoxU_1 As GroupBox
    Friend WithEvents AeC_GRIDU_NZ As As_CustomControl.AEC_GRID
    Friend WithEvents AeC_GRIDU_LT As As_CustomControl.AEC_GRID
    Friend WithEvents LabelU_LT As Label
    Friend WithEvents LabelU_LTN As Label
    Friend WithEvents LabelU_m As Label
End Class
