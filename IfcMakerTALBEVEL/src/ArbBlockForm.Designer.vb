<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ArbBlockForm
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
        Me.LabelK_L = New System.Windows.Forms.Label()
        Me.As_TextBoxK_L = New As_CustomControl.As_TextBox()
        Me.LabelK_Hk = New System.Windows.Forms.Label()
        Me.ComboBoxK_Hk = New System.Windows.Forms.ComboBox()
        Me.LabelK_Pnt = New System.Windows.Forms.Label()
        Me.AeC_GRIDK_Pnt = New As_CustomControl.AEC_GRID()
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
        Me.Panel1.SuspendLayout()
        Me.GroupBoxK_1.SuspendLayout()
        Me.GroupBoxK_3.SuspendLayout()
        CType(Me.PictureBoxK_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AeC_GRIDK_Pnt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxK_Clr, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.PictureBoxK_1.BackgroundImage = My.Resources.Resources._11ABK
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
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_L)
        Me.GroupBoxK_1.Controls.Add(Me.As_TextBoxK_L)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_Hk)
        Me.GroupBoxK_1.Controls.Add(Me.ComboBoxK_Hk)
        Me.GroupBoxK_1.Controls.Add(Me.LabelK_Pnt)
        Me.GroupBoxK_1.Controls.Add(Me.AeC_GRIDK_Pnt)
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
        'LabelK_L
        '
        Me.LabelK_L.AutoSize = True
        Me.LabelK_L.Location = New System.Drawing.Point(21, 60)
        Me.LabelK_L.Name = "LabelK_L"
        Me.LabelK_L.TabIndex = 21
        Me.LabelK_L.Text = "延長(m)"
        '
        'As_TextBoxK_L
        '
        Me.As_TextBoxK_L.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_L.Keta = 3
        Me.As_TextBoxK_L.Location = New System.Drawing.Point(144, 57)
        Me.As_TextBoxK_L.Name = "As_TextBoxK_L"
        Me.As_TextBoxK_L.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_L.TabIndex = 1
        '
        'LabelK_Hk
        '
        Me.LabelK_Hk.AutoSize = True
        Me.LabelK_Hk.Location = New System.Drawing.Point(21, 85)
        Me.LabelK_Hk.Name = "LabelK_Hk"
        Me.LabelK_Hk.TabIndex = 22
        Me.LabelK_Hk.Text = "延長方向"
        '
        'ComboBoxK_Hk
        '
        Me.ComboBoxK_Hk.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxK_Hk.FormattingEnabled = True
        Me.ComboBoxK_Hk.Items.AddRange(New Object() {"X-Y断面(Z方向)", "X-Z断面(Y方向)", "Y-Z断面(X方向)"})
        Me.ComboBoxK_Hk.Location = New System.Drawing.Point(96, 82)
        Me.ComboBoxK_Hk.Name = "ComboBoxK_Hk"
        Me.ComboBoxK_Hk.Size = New System.Drawing.Size(130, 23)
        Me.ComboBoxK_Hk.TabIndex = 2
        '
        'LabelK_Pnt
        '
        Me.LabelK_Pnt.AutoSize = True
        Me.LabelK_Pnt.Location = New System.Drawing.Point(21, 112)
        Me.LabelK_Pnt.Name = "LabelK_Pnt"
        Me.LabelK_Pnt.TabIndex = 23
        Me.LabelK_Pnt.Text = "構成点"
        '
        'AeC_GRIDK_Pnt
        '
        Me.AeC_GRIDK_Pnt.Location = New System.Drawing.Point(6, 131)
        Me.AeC_GRIDK_Pnt.Name = "AeC_GRIDK_Pnt"
        Me.AeC_GRIDK_Pnt.Size = New System.Drawing.Size(229, 270)
        Me.AeC_GRIDK_Pnt.TabIndex = 3
        '
        'GroupBoxK_3
        '
        Me.GroupBoxK_3.Controls.Add(Me.LabelK_X)
        Me.GroupBoxK_3.Controls.Add(Me.As_TextBoxK_X)
        Me.GroupBoxK_3.Controls.Add(Me.LabelK_Y)
        Me.GroupBoxK_3.Controls.Add(Me.As_TextBoxK_Y)
        Me.GroupBoxK_3.Controls.Add(Me.LabelK_Z)
        Me.GroupBoxK_3.Controls.Add(Me.As_TextBoxK_Z)
        Me.GroupBoxK_3.Location = New System.Drawing.Point(6, 405)
        Me.GroupBoxK_3.Name = "GroupBoxK_3"
        Me.GroupBoxK_3.Size = New System.Drawing.Size(229, 112)
        Me.GroupBoxK_3.TabIndex = 4
        Me.GroupBoxK_3.TabStop = False
        Me.GroupBoxK_3.Text = "配置基準"
        '
        'LabelK_X
        '
        Me.LabelK_X.AutoSize = True
        Me.LabelK_X.Location = New System.Drawing.Point(15, 30)
        Me.LabelK_X.Name = "LabelK_X"
        Me.LabelK_X.TabIndex = 10
        Me.LabelK_X.Text = "X"
        '
        'As_TextBoxK_X
        '
        Me.As_TextBoxK_X.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_X.Keta = 3
        Me.As_TextBoxK_X.Location = New System.Drawing.Point(138, 27)
        Me.As_TextBoxK_X.Name = "As_TextBoxK_X"
        Me.As_TextBoxK_X.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_X.TabIndex = 0
        '
        'LabelK_Y
        '
        Me.LabelK_Y.AutoSize = True
        Me.LabelK_Y.Location = New System.Drawing.Point(15, 54)
        Me.LabelK_Y.Name = "LabelK_Y"
        Me.LabelK_Y.TabIndex = 11
        Me.LabelK_Y.Text = "Y"
        '
        'As_TextBoxK_Y
        '
        Me.As_TextBoxK_Y.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_Y.Keta = 3
        Me.As_TextBoxK_Y.Location = New System.Drawing.Point(138, 51)
        Me.As_TextBoxK_Y.Name = "As_TextBoxK_Y"
        Me.As_TextBoxK_Y.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_Y.TabIndex = 1
        '
        'LabelK_Z
        '
        Me.LabelK_Z.AutoSize = True
        Me.LabelK_Z.Location = New System.Drawing.Point(15, 78)
        Me.LabelK_Z.Name = "LabelK_Z"
        Me.LabelK_Z.TabIndex = 12
        Me.LabelK_Z.Text = "Z"
        '
        'As_TextBoxK_Z
        '
        Me.As_TextBoxK_Z.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.As_TextBoxK_Z.Keta = 3
        Me.As_TextBoxK_Z.Location = New System.Drawing.Point(138, 75)
        Me.As_TextBoxK_Z.Name = "As_TextBoxK_Z"
        Me.As_TextBoxK_Z.Size = New System.Drawing.Size(82, 22)
        Me.As_TextBoxK_Z.TabIndex = 2
        '
        'LabelK_Clr
        '
        Me.LabelK_Clr.AutoSize = True
        Me.LabelK_Clr.Location = New System.Drawing.Point(21, 529)
        Me.LabelK_Clr.Name = "LabelK_Clr"
        Me.LabelK_Clr.TabIndex = 30
        Me.LabelK_Clr.Text = "カラー"
        '
        'PictureBoxK_Clr
        '
        Me.PictureBoxK_Clr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBoxK_Clr.Location = New System.Drawing.Point(144, 526)
        Me.PictureBoxK_Clr.Name = "PictureBoxK_Clr"
        Me.PictureBoxK_Clr.Size = New System.Drawing.Size(37, 22)
        Me.PictureBoxK_Clr.TabIndex = 31
        Me.PictureBoxK_Clr.TabStop = False
        '
        'ButtonK_Clr
        '
        Me.ButtonK_Clr.Location = New System.Drawing.Point(180, 525)
        Me.ButtonK_Clr.Name = "ButtonK_Clr"
        Me.ButtonK_Clr.Size = New System.Drawing.Size(47, 24)
        Me.ButtonK_Clr.TabIndex = 5
        Me.ButtonK_Clr.Text = "設定"
        Me.ButtonK_Clr.UseVisualStyleBackColor = True
        '
        'CheckBoxK_A
        '
        Me.CheckBoxK_A.AutoSize = True
        Me.CheckBoxK_A.Location = New System.Drawing.Point(24, 555)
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
        'ArbBlockForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(725, 627)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ArbBlockForm"
        Me.Text = "ArbBlockForm"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBoxK_1.ResumeLayout(False)
        Me.GroupBoxK_1.PerformLayout()
        Me.GroupBoxK_3.ResumeLayout(False)
        Me.GroupBoxK_3.PerformLayout()
        CType(Me.PictureBoxK_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AeC_GRIDK_Pnt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxK_Clr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As Panel
    Friend WithEvents PictureBoxK_1 As PictureBox
    Friend WithEvents GroupBoxK_1 As GroupBox
    Friend WithEvents LabelK_Name As Label
    Friend WithEvents TextBoxK_Name As TextBox
    Friend WithEvents LabelK_L As Label
    Friend WithEvents As_TextBoxK_L As As_CustomControl.As_TextBox
    Friend WithEvents LabelK_Hk As Label
    Friend WithEvents ComboBoxK_Hk As ComboBox
    Friend WithEvents LabelK_Pnt As Label
    Friend WithEvents AeC_GRIDK_Pnt As As_CustomControl.AEC_GRID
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
End Class
