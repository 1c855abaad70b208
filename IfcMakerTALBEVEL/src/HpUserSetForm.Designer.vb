<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HpUserSetForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HpUserSetForm))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TxtSrial = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GrpMode = New System.Windows.Forms.GroupBox()
        Me.RdoMode3 = New System.Windows.Forms.RadioButton()
        Me.RdoMode4 = New System.Windows.Forms.RadioButton()
        Me.FraInfo = New System.Windows.Forms.GroupBox()
        Me.LblPcno = New System.Windows.Forms.Label()
        Me.TxtPcno = New System.Windows.Forms.TextBox()
        Me.TxtPass = New System.Windows.Forms.TextBox()
        Me.TxtID = New System.Windows.Forms.TextBox()
        Me.TxtName = New System.Windows.Forms.TextBox()
        Me.LblPass = New System.Windows.Forms.Label()
        Me.LblID = New System.Windows.Forms.Label()
        Me.LblName = New System.Windows.Forms.Label()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Avoid = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.GrpMode.SuspendLayout()
        Me.FraInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(127, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(186, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "ユーザー登録画面"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TxtSrial)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(19, 57)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(402, 54)
        Me.Panel1.TabIndex = 1
        '
        'TxtSrial
        '
        Me.TxtSrial.Font = New System.Drawing.Font("ＭＳ ゴシック", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSrial.Location = New System.Drawing.Point(213, 12)
        Me.TxtSrial.MaxLength = 12
        Me.TxtSrial.Name = "TxtSrial"
        Me.TxtSrial.Size = New System.Drawing.Size(144, 28)
        Me.TxtSrial.TabIndex = 1
        Me.TxtSrial.Text = "PPPPSXXXXDXX"
        Me.TxtSrial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(54, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(114, 21)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "シリアル番号"
        '
        'GrpMode
        '
        Me.GrpMode.Controls.Add(Me.RdoMode3)
        Me.GrpMode.Controls.Add(Me.RdoMode4)
        Me.GrpMode.Location = New System.Drawing.Point(18, 120)
        Me.GrpMode.Name = "GrpMode"
        Me.GrpMode.Size = New System.Drawing.Size(144, 132)
        Me.GrpMode.TabIndex = 2
        Me.GrpMode.TabStop = False
        Me.GrpMode.Text = "認証方法"
        '
        'RdoMode3
        '
        Me.RdoMode3.AutoSize = True
        Me.RdoMode3.Location = New System.Drawing.Point(21, 45)
        Me.RdoMode3.Name = "RdoMode3"
        Me.RdoMode3.Size = New System.Drawing.Size(101, 19)
        Me.RdoMode3.TabIndex = 1
        Me.RdoMode3.TabStop = True
        Me.RdoMode3.Text = "インターネット"
        Me.RdoMode3.UseVisualStyleBackColor = True
        '
        'RdoMode4
        '
        Me.RdoMode4.AutoSize = True
        Me.RdoMode4.Location = New System.Drawing.Point(21, 21)
        Me.RdoMode4.Name = "RdoMode4"
        Me.RdoMode4.Size = New System.Drawing.Size(70, 19)
        Me.RdoMode4.TabIndex = 0
        Me.RdoMode4.TabStop = True
        Me.RdoMode4.Text = "評価版"
        Me.RdoMode4.UseVisualStyleBackColor = True
        '
        'FraInfo
        '
        Me.FraInfo.Controls.Add(Me.LblPcno)
        Me.FraInfo.Controls.Add(Me.TxtPcno)
        Me.FraInfo.Controls.Add(Me.TxtPass)
        Me.FraInfo.Controls.Add(Me.TxtID)
        Me.FraInfo.Controls.Add(Me.TxtName)
        Me.FraInfo.Controls.Add(Me.LblPass)
        Me.FraInfo.Controls.Add(Me.LblID)
        Me.FraInfo.Controls.Add(Me.LblName)
        Me.FraInfo.Location = New System.Drawing.Point(180, 120)
        Me.FraInfo.Name = "FraInfo"
        Me.FraInfo.Size = New System.Drawing.Size(240, 132)
        Me.FraInfo.TabIndex = 3
        Me.FraInfo.TabStop = False
        Me.FraInfo.Text = "認証情報"
        '
        'LblPcno
        '
        Me.LblPcno.AutoSize = True
        Me.LblPcno.Location = New System.Drawing.Point(9, 102)
        Me.LblPcno.Name = "LblPcno"
        Me.LblPcno.Size = New System.Drawing.Size(67, 15)
        Me.LblPcno.TabIndex = 7
        Me.LblPcno.Text = "識別番号"
        '
        'TxtPcno
        '
        Me.TxtPcno.Enabled = False
        Me.TxtPcno.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtPcno.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPcno.Location = New System.Drawing.Point(87, 99)
        Me.TxtPcno.Name = "TxtPcno"
        Me.TxtPcno.ReadOnly = True
        Me.TxtPcno.Size = New System.Drawing.Size(144, 22)
        Me.TxtPcno.TabIndex = 6
        Me.TxtPcno.Text = "1"
        '
        'TxtPass
        '
        Me.TxtPass.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtPass.Location = New System.Drawing.Point(87, 72)
        Me.TxtPass.Name = "TxtPass"
        Me.TxtPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtPass.Size = New System.Drawing.Size(144, 22)
        Me.TxtPass.TabIndex = 5
        '
        'TxtID
        '
        Me.TxtID.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtID.Location = New System.Drawing.Point(87, 45)
        Me.TxtID.Name = "TxtID"
        Me.TxtID.Size = New System.Drawing.Size(144, 22)
        Me.TxtID.TabIndex = 4
        '
        'TxtName
        '
        Me.TxtName.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtName.Location = New System.Drawing.Point(87, 18)
        Me.TxtName.Name = "TxtName"
        Me.TxtName.Size = New System.Drawing.Size(144, 22)
        Me.TxtName.TabIndex = 3
        '
        'LblPass
        '
        Me.LblPass.AutoSize = True
        Me.LblPass.Location = New System.Drawing.Point(9, 75)
        Me.LblPass.Name = "LblPass"
        Me.LblPass.Size = New System.Drawing.Size(64, 15)
        Me.LblPass.TabIndex = 2
        Me.LblPass.Text = "パスワード"
        '
        'LblID
        '
        Me.LblID.AutoSize = True
        Me.LblID.Location = New System.Drawing.Point(9, 48)
        Me.LblID.Name = "LblID"
        Me.LblID.Size = New System.Drawing.Size(69, 15)
        Me.LblID.TabIndex = 1
        Me.LblID.Text = "ユーザーID"
        '
        'LblName
        '
        Me.LblName.AutoSize = True
        Me.LblName.Location = New System.Drawing.Point(9, 21)
        Me.LblName.Name = "LblName"
        Me.LblName.Size = New System.Drawing.Size(67, 15)
        Me.LblName.TabIndex = 0
        Me.LblName.Text = "利用者名"
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(231, 258)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 23)
        Me.OK_Button.TabIndex = 4
        Me.OK_Button.Text = "登録"
        Me.OK_Button.UseVisualStyleBackColor = True
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Location = New System.Drawing.Point(345, 258)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 23)
        Me.Cancel_Button.TabIndex = 5
        Me.Cancel_Button.Text = "キャンセル"
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'Avoid
        '
        Me.Avoid.Enabled = False
        Me.Avoid.Location = New System.Drawing.Point(18, 258)
        Me.Avoid.Name = "Avoid"
        Me.Avoid.Size = New System.Drawing.Size(75, 23)
        Me.Avoid.TabIndex = 6
        Me.Avoid.Text = "認証回避"
        Me.Avoid.UseVisualStyleBackColor = True
        Me.Avoid.Visible = False
        '
        'HpUserSetForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(441, 288)
        Me.ControlBox = False
        Me.Controls.Add(Me.Avoid)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.FraInfo)
        Me.Controls.Add(Me.GrpMode)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "HpUserSetForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ユーザー登録"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GrpMode.ResumeLayout(False)
        Me.GrpMode.PerformLayout()
        Me.FraInfo.ResumeLayout(False)
        Me.FraInfo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents TxtSrial As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents GrpMode As GroupBox
    Friend WithEvents RdoMode3 As RadioButton
    Friend WithEvents RdoMode4 As RadioButton
    Friend WithEvents FraInfo As GroupBox
    Friend WithEvents TxtPass As TextBox
    Friend WithEvents TxtID As TextBox
    Friend WithEvents TxtName As TextBox
    Friend WithEvents LblPass As Label
    Friend WithEvents LblID As Label
    Friend WithEvents LblName As Label
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents LblPcno As Label
    Friend WithEvents TxtPcno As TextBox
    Friend WithEvents Avoid As Button
End Class
