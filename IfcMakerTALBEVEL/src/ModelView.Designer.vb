Partial Class ModelView
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.As_TreeView1 = New As_CustomControl.As_TreeView()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GlControl2 = New OpenTK.GLControl()
        Me.GlControl1 = New OpenTK.GLControl()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewCamera = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewCameraOrthographic = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewCameraPerspective = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewNavi = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewNaviOrbit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewNaviTrack = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewNaviTrackB = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuViewNaviRotCenterDisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewNaviRotCenterObject = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewNaviRotCenterSelectPoint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPolygonFill = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPolygonLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuViewFront = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewBack = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewTop = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewBottom = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuViewReset = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPick = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPickParts = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPickPartsLy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPickPartsPnt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPickLength = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLight = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLightEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(210, 24)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(733, 656)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(725, 627)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.As_TreeView1)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.GlControl2)
        Me.Panel1.Controls.Add(Me.GlControl1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel1.Size = New System.Drawing.Size(725, 627)
        Me.Panel1.TabIndex = 8
        '
        'As_TreeView1
        '
        Me.As_TreeView1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.As_TreeView1.CheckBoxes = True
        Me.As_TreeView1.Location = New System.Drawing.Point(9, 588)
        Me.As_TreeView1.Name = "As_TreeView1"
        Me.As_TreeView1.ShowPlusMinus = False
        Me.As_TreeView1.Size = New System.Drawing.Size(192, 12)
        Me.As_TreeView1.TabIndex = 9
        Me.As_TreeView1.Visible = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(9, 557)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "全選択"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(87, 557)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "全解除"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Label1.Location = New System.Drawing.Point(12, 605)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 15)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Label1"
        Me.Label1.Visible = False
        '
        'GlControl2
        '
        Me.GlControl2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GlControl2.BackColor = System.Drawing.Color.Black
        Me.GlControl2.Location = New System.Drawing.Point(621, 522)
        Me.GlControl2.Margin = New System.Windows.Forms.Padding(5)
        Me.GlControl2.Name = "GlControl2"
        Me.GlControl2.Size = New System.Drawing.Size(100, 100)
        Me.GlControl2.TabIndex = 2
        Me.GlControl2.VSync = False
        '
        'GlControl1
        '
        Me.GlControl1.BackColor = System.Drawing.Color.Black
        Me.GlControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GlControl1.Location = New System.Drawing.Point(3, 3)
        Me.GlControl1.Margin = New System.Windows.Forms.Padding(5)
        Me.GlControl1.Name = "GlControl1"
        Me.GlControl1.Size = New System.Drawing.Size(719, 621)
        Me.GlControl1.TabIndex = 0
        Me.GlControl1.VSync = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuView, Me.mnuPick, Me.mnuLight})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(944, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewCamera, Me.mnuViewNavi, Me.ToolStripSeparator1, Me.mnuPolygonFill, Me.mnuPolygonLine, Me.ToolStripSeparator2, Me.mnuViewFront, Me.mnuViewBack, Me.mnuViewLeft, Me.mnuViewRight, Me.mnuViewTop, Me.mnuViewBottom, Me.ToolStripSeparator3, Me.mnuViewReset})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(59, 20)
        Me.mnuView.Text = "表示(&D)"
        '
        'mnuViewCamera
        '
        Me.mnuViewCamera.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewCameraOrthographic, Me.mnuViewCameraPerspective})
        Me.mnuViewCamera.Name = "mnuViewCamera"
        Me.mnuViewCamera.Size = New System.Drawing.Size(135, 22)
        Me.mnuViewCamera.Text = "投影(&P)"
        '
        'mnuViewCameraOrthographic
        '
        Me.mnuViewCameraOrthographic.Checked = True
        Me.mnuViewCameraOrthographic.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuViewCameraOrthographic.Name = "mnuViewCameraOrthographic"
        Me.mnuViewCameraOrthographic.Size = New System.Drawing.Size(139, 22)
        Me.mnuViewCameraOrthographic.Text = "平行投影(&O)"
        '
        'mnuViewCameraPerspective
        '
        Me.mnuViewCameraPerspective.Name = "mnuViewCameraPerspective"
        Me.mnuViewCameraPerspective.Size = New System.Drawing.Size(139, 22)
        Me.mnuViewCameraPerspective.Text = "透視投影(&P)"
        '
        'mnuViewNavi
        '
        Me.mnuViewNavi.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewNaviOrbit, Me.mnuViewNaviTrack, Me.mnuViewNaviTrackB, Me.ToolStripSeparator4, Me.mnuViewNaviRotCenterDisplay, Me.mnuViewNaviRotCenterObject, Me.mnuViewNaviRotCenterSelectPoint})
        Me.mnuViewNavi.Name = "mnuViewNavi"
        Me.mnuViewNavi.Size = New System.Drawing.Size(135, 22)
        Me.mnuViewNavi.Text = "回転(&R)"
        '
        'mnuViewNaviOrbit
        '
        Me.mnuViewNaviOrbit.Name = "mnuViewNaviOrbit"
        Me.mnuViewNaviOrbit.Size = New System.Drawing.Size(200, 22)
        Me.mnuViewNaviOrbit.Text = "Orbit"
        Me.mnuViewNaviOrbit.Visible = False
        '
        'mnuViewNaviTrack
        '
        Me.mnuViewNaviTrack.Name = "mnuViewNaviTrack"
        Me.mnuViewNaviTrack.Size = New System.Drawing.Size(200, 22)
        Me.mnuViewNaviTrack.Text = "Trackball"
        Me.mnuViewNaviTrack.Visible = False
        '
        'mnuViewNaviTrackB
        '
        Me.mnuViewNaviTrackB.Checked = True
        Me.mnuViewNaviTrackB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuViewNaviTrackB.Name = "mnuViewNaviTrackB"
        Me.mnuViewNaviTrackB.Size = New System.Drawing.Size(200, 22)
        Me.mnuViewNaviTrackB.Text = "Trackball(upFix)"
        Me.mnuViewNaviTrackB.Visible = False
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(197, 6)
        Me.ToolStripSeparator4.Visible = False
        '
        'mnuViewNaviRotCenterDisplay
        '
        Me.mnuViewNaviRotCenterDisplay.Checked = True
        Me.mnuViewNaviRotCenterDisplay.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuViewNaviRotCenterDisplay.Name = "mnuViewNaviRotCenterDisplay"
        Me.mnuViewNaviRotCenterDisplay.Size = New System.Drawing.Size(200, 22)
        Me.mnuViewNaviRotCenterDisplay.Text = "画面中心で回転(&D)"
        '
        'mnuViewNaviRotCenterObject
        '
        Me.mnuViewNaviRotCenterObject.Name = "mnuViewNaviRotCenterObject"
        Me.mnuViewNaviRotCenterObject.Size = New System.Drawing.Size(200, 22)
        Me.mnuViewNaviRotCenterObject.Text = "オブジェクト中心で回転(&O)"
        '
        'mnuViewNaviRotCenterSelectPoint
        '
        Me.mnuViewNaviRotCenterSelectPoint.Name = "mnuViewNaviRotCenterSelectPoint"
        Me.mnuViewNaviRotCenterSelectPoint.Size = New System.Drawing.Size(200, 22)
        Me.mnuViewNaviRotCenterSelectPoint.Text = "選択点中心で回転(&S)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(132, 6)
        '
        'mnuPolygonFill
        '
        Me.mnuPolygonFill.Checked = True
        Me.mnuPolygonFill.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuPolygonFill.Name = "mnuPolygonFill"
        Me.mnuPolygonFill.Size = New System.Drawing.Size(135, 22)
        Me.mnuPolygonFill.Text = "塗りつぶし(&F)"
        '
        'mnuPolygonLine
        '
        Me.mnuPolygonLine.Name = "mnuPolygonLine"
        Me.mnuPolygonLine.Size = New System.Drawing.Size(135, 22)
        Me.mnuPolygonLine.Text = "枠線(&L)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(132, 6)
        '
        'mnuViewFront
        '
        Me.mnuViewFront.Name = "mnuViewFront"
        Me.mnuViewFront.Size = New System.Drawing.Size(135, 22)
        Me.mnuViewFront.Text = "前"
        '
        'mnuViewBack
        '
        Me.mnuViewBack.Name = "mnuViewBack"
        Me.mnuViewBack.Size = New System.Drawing.Size(135, 22)
        Me.mnuViewBack.Text = "後"
        '
        'mnuViewLeft
        '
        Me.mnuViewLeft.Name = "mnuViewLeft"
        Me.mnuViewLeft.Size = New System.Drawing.Size(135, 22)
        Me.mnuViewLeft.Text = "左"
        '
        'mnuViewRight
        '
        Me.mnuViewRight.Name = "mnuViewRight"
        Me.mnuViewRight.Size = New System.Drawing.Size(135, 22)
        Me.mnuViewRight.Text = "右"
        '
        'mnuViewTop
        '
        Me.mnuViewTop.Name = "mnuViewTop"
        Me.mnuViewTop.Size = New System.Drawing.Size(135, 22)
        Me.mnuViewTop.Text = "上"
        '
        'mnuViewBottom
        '
        Me.mnuViewBottom.Name = "mnuViewBottom"
        Me.mnuViewBottom.Size = New System.Drawing.Size(135, 22)
        Me.mnuViewBottom.Text = "下"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(132, 6)
        '
        'mnuViewReset
        '
        Me.mnuViewReset.Name = "mnuViewReset"
        Me.mnuViewReset.Size = New System.Drawing.Size(135, 22)
        Me.mnuViewReset.Text = "再表示"
        '
        'mnuPick
        '
        Me.mnuPick.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPickParts, Me.mnuPickPartsLy, Me.mnuPickPartsPnt, Me.mnuPickLength})
        Me.mnuPick.Name = "mnuPick"
        Me.mnuPick.Size = New System.Drawing.Size(58, 20)
        Me.mnuPick.Text = "計測(&P)"
        '
        'mnuPickParts
        '
        Me.mnuPickParts.Name = "mnuPickParts"
        Me.mnuPickParts.Size = New System.Drawing.Size(179, 22)
        Me.mnuPickParts.Text = "体積・重心(部品)(&P)"
        '
        'mnuPickPartsLy
        '
        Me.mnuPickPartsLy.Name = "mnuPickPartsLy"
        Me.mnuPickPartsLy.Size = New System.Drawing.Size(179, 22)
        Me.mnuPickPartsLy.Text = "体積・重心(レイヤ)(&V)"
        '
        'mnuPickPartsPnt
        '
        Me.mnuPickPartsPnt.Name = "mnuPickPartsPnt"
        Me.mnuPickPartsPnt.Size = New System.Drawing.Size(179, 22)
        Me.mnuPickPartsPnt.Text = "座標(&C)"
        '
        'mnuPickLength
        '
        Me.mnuPickLength.Name = "mnuPickLength"
        Me.mnuPickLength.Size = New System.Drawing.Size(179, 22)
        Me.mnuPickLength.Text = "2点間距離(&L)"
        '
        'mnuLight
        '
        Me.mnuLight.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLightEdit})
        Me.mnuLight.Name = "mnuLight"
        Me.mnuLight.Size = New System.Drawing.Size(57, 20)
        Me.mnuLight.Text = "光源(&L)"
        '
        'mnuLightEdit
        '
        Me.mnuLightEdit.Name = "mnuLightEdit"
        Me.mnuLightEdit.Size = New System.Drawing.Size(112, 22)
        Me.mnuLightEdit.Text = "設定(&S)"
        '
        'ModelView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(944, 681)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ModelView"
        Me.Text = "ModelView"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GlControl1 As OpenTK.GLControl
    Friend WithEvents GlControl2 As OpenTK.GLControl

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewCamera As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewNavi As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPolygonFill As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPolygonLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuViewFront As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewBack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewLeft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewTop As System.Windows.Forms.ToolStripMenuItem
End Class
