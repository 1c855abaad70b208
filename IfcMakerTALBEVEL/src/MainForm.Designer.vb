Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("重力式")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FNewMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FOpenMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.FOpenASMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.FSaveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FSaveASMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.FRecentMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FRecentMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FRecentMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FRecentMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FRecentMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.FExitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BlockMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BlockRegMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BlockDelMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.LengthChgMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModelOutputMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IFCdataMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ModelColorMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HpManual2MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HpFAQMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.HpVersionMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.HpUserPageMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HpChangeLogMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HpUpdateMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HpUpdateChkMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.MenuStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuItem, Me.BlockMenuItem, Me.ModelOutputMenuItem, Me.HelpMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(3, 3)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(938, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileMenuItem
        '
        Me.FileMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FNewMenuItem, Me.FOpenMenuItem, Me.ToolStripSeparator8, Me.FOpenASMenuItem, Me.ToolStripSeparator1, Me.FSaveMenuItem, Me.FSaveASMenuItem, Me.ToolStripSeparator2, Me.FRecentMenuItem1, Me.FRecentMenuItem2, Me.FRecentMenuItem3, Me.FRecentMenuItem4, Me.FRecentMenuItem5, Me.ToolStripSeparator3, Me.FExitMenuItem})
        Me.FileMenuItem.Name = "FileMenuItem"
        Me.FileMenuItem.Size = New System.Drawing.Size(67, 20)
        Me.FileMenuItem.Text = "ファイル(&F)"
        '
        'FNewMenuItem
        '
        Me.FNewMenuItem.Name = "FNewMenuItem"
        Me.FNewMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.FNewMenuItem.Text = "新規(&N)"
        '
        'FOpenMenuItem
        '
        Me.FOpenMenuItem.Name = "FOpenMenuItem"
        Me.FOpenMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.FOpenMenuItem.Text = "開く(&O)"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(257, 6)
        '
        'FOpenASMenuItem
        '
        Me.FOpenASMenuItem.Name = "FOpenASMenuItem"
        Me.FOpenASMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.FOpenASMenuItem.Text = "重力式係船岸/防波堤ファイルを開く(&I)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(257, 6)
        '
        'FSaveMenuItem
        '
        Me.FSaveMenuItem.Name = "FSaveMenuItem"
        Me.FSaveMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.FSaveMenuItem.Text = "上書き保存(&S)"
        '
        'FSaveASMenuItem
        '
        Me.FSaveASMenuItem.Name = "FSaveASMenuItem"
        Me.FSaveASMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.FSaveASMenuItem.Text = "名前を付けて保存(&A)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(257, 6)
        '
        'FRecentMenuItem1
        '
        Me.FRecentMenuItem1.Name = "FRecentMenuItem1"
        Me.FRecentMenuItem1.Size = New System.Drawing.Size(260, 22)
        Me.FRecentMenuItem1.Text = "履歴1(&1)"
        '
        'FRecentMenuItem2
        '
        Me.FRecentMenuItem2.Name = "FRecentMenuItem2"
        Me.FRecentMenuItem2.Size = New System.Drawing.Size(260, 22)
        Me.FRecentMenuItem2.Text = "履歴2(&2)"
        '
        'FRecentMenuItem3
        '
        Me.FRecentMenuItem3.Name = "FRecentMenuItem3"
        Me.FRecentMenuItem3.Size = New System.Drawing.Size(260, 22)
        Me.FRecentMenuItem3.Text = "履歴3(&3)"
        '
        'FRecentMenuItem4
        '
        Me.FRecentMenuItem4.Name = "FRecentMenuItem4"
        Me.FRecentMenuItem4.Size = New System.Drawing.Size(260, 22)
        Me.FRecentMenuItem4.Text = "履歴4(&4)"
        '
        'FRecentMenuItem5
        '
        Me.FRecentMenuItem5.Name = "FRecentMenuItem5"
        Me.FRecentMenuItem5.Size = New System.Drawing.Size(260, 22)
        Me.FRecentMenuItem5.Text = "履歴5(&5)"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(257, 6)
        '
        'FExitMenuItem
        '
        Me.FExitMenuItem.Name = "FExitMenuItem"
        Me.FExitMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.FExitMenuItem.Text = "終了(&X)"
        '
        'BlockMenuItem
        '
        Me.BlockMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BlockRegMenuItem, Me.BlockDelMenuItem, Me.ToolStripSeparator4, Me.LengthChgMenuItem})
        Me.BlockMenuItem.Name = "BlockMenuItem"
        Me.BlockMenuItem.Size = New System.Drawing.Size(69, 20)
        Me.BlockMenuItem.Text = "ブロック(&B)"
        '
        'BlockRegMenuItem
        '
        Me.BlockRegMenuItem.Name = "BlockRegMenuItem"
        Me.BlockRegMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.BlockRegMenuItem.Text = "ブロック登録(&R)"
        '
        'BlockDelMenuItem
        '
        Me.BlockDelMenuItem.Name = "BlockDelMenuItem"
        Me.BlockDelMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.BlockDelMenuItem.Text = "ブロック削除(&D)"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(157, 6)
        '
        'LengthChgMenuItem
        '
        Me.LengthChgMenuItem.Name = "LengthChgMenuItem"
        Me.LengthChgMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.LengthChgMenuItem.Text = "延長一括変更(&E)"
        '
        'ModelOutputMenuItem
        '
        Me.ModelOutputMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IFCdataMenuItem, Me.ToolStripSeparator5, Me.ModelColorMenuItem})
        Me.ModelOutputMenuItem.Name = "ModelOutputMenuItem"
        Me.ModelOutputMenuItem.Size = New System.Drawing.Size(90, 20)
        Me.ModelOutputMenuItem.Text = "モデル出力(&M)"
        '
        'IFCdataMenuItem
        '
        Me.IFCdataMenuItem.Name = "IFCdataMenuItem"
        Me.IFCdataMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.IFCdataMenuItem.Text = "IFCデータ(&I)"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(150, 6)
        Me.ToolStripSeparator5.Visible = False
        '
        'ModelColorMenuItem
        '
        Me.ModelColorMenuItem.Name = "ModelColorMenuItem"
        Me.ModelColorMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.ModelColorMenuItem.Text = "モデル色設定(&C)"
        Me.ModelColorMenuItem.Visible = False
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HpManual2MenuItem, Me.HpFAQMenuItem, Me.ToolStripSeparator6, Me.HpVersionMenuItem, Me.ToolStripSeparator7, Me.HpUserPageMenuItem, Me.HpChangeLogMenuItem, Me.HpUpdateMenuItem, Me.HpUpdateChkMenuItem})
        Me.HelpMenuItem.Name = "HelpMenuItem"
        Me.HelpMenuItem.Size = New System.Drawing.Size(65, 20)
        Me.HelpMenuItem.Text = "ヘルプ(&H)"
        '
        'HpManual2MenuItem
        '
        Me.HpManual2MenuItem.Name = "HpManual2MenuItem"
        Me.HpManual2MenuItem.Size = New System.Drawing.Size(244, 22)
        Me.HpManual2MenuItem.Text = "操作説明書(&M)"
        '
        'HpFAQMenuItem
        '
        Me.HpFAQMenuItem.Name = "HpFAQMenuItem"
        Me.HpFAQMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.HpFAQMenuItem.Text = "よくあるご質問(&Q)"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(241, 6)
        '
        'HpVersionMenuItem
        '
        Me.HpVersionMenuItem.Name = "HpVersionMenuItem"
        Me.HpVersionMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.HpVersionMenuItem.Text = "バージョン情報(&V)"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(241, 6)
        '
        'HpUserPageMenuItem
        '
        Me.HpUserPageMenuItem.Name = "HpUserPageMenuItem"
        Me.HpUserPageMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.HpUserPageMenuItem.Text = "ライセンス認証ユーザーページ(&W)"
        '
        'HpChangeLogMenuItem
        '
        Me.HpChangeLogMenuItem.Name = "HpChangeLogMenuItem"
        Me.HpChangeLogMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.HpChangeLogMenuItem.Text = "更新履歴の確認(&R)"
        '
        'HpUpdateMenuItem
        '
        Me.HpUpdateMenuItem.Name = "HpUpdateMenuItem"
        Me.HpUpdateMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.HpUpdateMenuItem.Text = "最新バージョンの確認(&U)"
        '
        'HpUpdateChkMenuItem
        '
        Me.HpUpdateChkMenuItem.Name = "HpUpdateChkMenuItem"
        Me.HpUpdateChkMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.HpUpdateChkMenuItem.Text = "起動時に最新バージョンをチェック(&C)"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.TabControl1.Location = New System.Drawing.Point(3, 27)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(212, 651)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TreeView1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(204, 622)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "形状情報"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TreeView1
        '
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.HideSelection = False
        Me.TreeView1.Location = New System.Drawing.Point(3, 3)
        Me.TreeView1.Name = "TreeView1"
        TreeNode1.Name = "ノード0"
        TreeNode1.Text = "重力式"
        Me.TreeView1.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1})
        Me.TreeView1.Size = New System.Drawing.Size(198, 616)
        Me.TreeView1.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(204, 622)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "属性情報"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(419, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(146, 25)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "モデル表示"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(612, 6)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(111, 19)
        Me.CheckBox1.TabIndex = 4
        Me.CheckBox1.Text = "レイアウト分割"
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.Location = New System.Drawing.Point(211, 51)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel1.Size = New System.Drawing.Size(725, 627)
        Me.Panel1.TabIndex = 5
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(944, 681)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimumSize = New System.Drawing.Size(960, 720)
        Me.Name = "MainForm"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "IfcMaker(重力式)"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents FileMenuItem As ToolStripMenuItem
    Friend WithEvents FNewMenuItem As ToolStripMenuItem
    Friend WithEvents FOpenMenuItem As ToolStripMenuItem
    Friend WithEvents FOpenASMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents FSaveMenuItem As ToolStripMenuItem
    Friend WithEvents FSaveASMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents FRecentMenuItem1 As ToolStripMenuItem
    Friend WithEvents FRecentMenuItem2 As ToolStripMenuItem
    Friend WithEvents FRecentMenuItem3 As ToolStripMenuItem
    Friend WithEvents FRecentMenuItem4 As ToolStripMenuItem
    Friend WithEvents FRecentMenuItem5 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents FExitMenuItem As ToolStripMenuItem
    Friend WithEvents BlockMenuItem As ToolStripMenuItem
    Friend WithEvents BlockRegMenuItem As ToolStripMenuItem
    Friend WithEvents BlockDelMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents LengthChgMenuItem As ToolStripMenuItem
End Class
