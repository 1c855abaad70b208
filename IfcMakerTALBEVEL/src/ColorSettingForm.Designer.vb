<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ColorSettingForm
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.AeC_GRID_B = New As_CustomControl.AEC_GRID()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.AeC_GRID_NU = New As_CustomControl.AEC_GRID()
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.Button_C = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.GroupBox1.SuspendLayout()
        CType(Me.AeC_GRID_B, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.AeC_GRID_NU, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.AeC_GRID_B)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(612, 297)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "本体"
        '
        'AeC_GRID_B
        '
        Me.AeC_GRID_B.AEC_Cell_Col_Flg = True
        Me.AeC_GRID_B.AEC_Cell_EditFlg = True
        Me.AeC_GRID_B.AEC_Cell_MAX_Value = 0
        Me.AeC_GRID_B.AEC_Cell_MIN_Value = 0
        Me.AeC_GRID_B.AEC_CellBackColorNotEdit = System.Drawing.Color.LightGray
        Me.AeC_GRID_B.AEC_CellColorCheckOn = System.Drawing.Color.LightGreen
        Me.AeC_GRID_B.AEC_CellForeColorNotEdit = System.Drawing.Color.Black
        Me.AeC_GRID_B.AEC_CellPst_ReadOnlyFlg = False
        Me.AeC_GRID_B.AEC_EnterFlg = False
        Me.AeC_GRID_B.AEC_GridName = ""
        Me.AeC_GRID_B.AEC_Gyo_CFlg = False
        Me.AeC_GRID_B.AEC_Gyo_Nmax = 0
        Me.AeC_GRID_B.AEC_HelpMsgCtl = Nothing
        Me.AeC_GRID_B.AEC_HelpMsgFlag = False
        Me.AeC_GRID_B.Aec_Img_Click_Flg = True
        Me.AeC_GRID_B.AEC_Img_Enb_Change = 0
        Me.AeC_GRID_B.AEC_KeyCmdDelFlg = False
        Me.AeC_GRID_B.AEC_LeaveEv_Flg = 0
        Me.AeC_GRID_B.AEC_LineMenuFlag = False
        Me.AeC_GRID_B.AEC_LineNoFlag = False
        Me.AeC_GRID_B.AEC_ReadOnly_Flg = False
        Me.AeC_GRID_B.AEC_RowCount = 0
        Me.AeC_GRID_B.AEC_SelectCellColor_Flg = False
        Me.AeC_GRID_B.AEC_Txt_Enb_Change = 0
        Me.AeC_GRID_B.AllowUserToAddRows = False
        Me.AeC_GRID_B.AllowUserToDeleteRows = False
        Me.AeC_GRID_B.AllowUserToResizeColumns = False
        Me.AeC_GRID_B.AllowUserToResizeRows = False
        Me.AeC_GRID_B.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.AeC_GRID_B.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.AeC_GRID_B.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.AeC_GRID_B.DefaultCellStyle = DataGridViewCellStyle2
        Me.AeC_GRID_B.Location = New System.Drawing.Point(33, 18)
        Me.AeC_GRID_B.Name = "AeC_GRID_B"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.AeC_GRID_B.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.AeC_GRID_B.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AeC_GRID_B.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.AeC_GRID_B.RowTemplate.Height = 18
        Me.AeC_GRID_B.ShowCellToolTips = False
        Me.AeC_GRID_B.Size = New System.Drawing.Size(544, 265)
        Me.AeC_GRID_B.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.AeC_GRID_NU)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 303)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(612, 303)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "中詰/裏込材"
        '
        'AeC_GRID_NU
        '
        Me.AeC_GRID_NU.AEC_Cell_Col_Flg = True
        Me.AeC_GRID_NU.AEC_Cell_EditFlg = True
        Me.AeC_GRID_NU.AEC_Cell_MAX_Value = 0
        Me.AeC_GRID_NU.AEC_Cell_MIN_Value = 0
        Me.AeC_GRID_NU.AEC_CellBackColorNotEdit = System.Drawing.Color.LightGray
        Me.AeC_GRID_NU.AEC_CellColorCheckOn = System.Drawing.Color.LightGreen
        Me.AeC_GRID_NU.AEC_CellForeColorNotEdit = System.Drawing.Color.Black
        Me.AeC_GRID_NU.AEC_CellPst_ReadOnlyFlg = False
        Me.AeC_GRID_NU.AEC_EnterFlg = False
        Me.AeC_GRID_NU.AEC_GridName = ""
        Me.AeC_GRID_NU.AEC_Gyo_CFlg = False
        Me.AeC_GRID_NU.AEC_Gyo_Nmax = 0
        Me.AeC_GRID_NU.AEC_HelpMsgCtl = Nothing
        Me.AeC_GRID_NU.AEC_HelpMsgFlag = False
        Me.AeC_GRID_NU.Aec_Img_Click_Flg = True
        Me.AeC_GRID_NU.AEC_Img_Enb_Change = 0
        Me.AeC_GRID_NU.AEC_KeyCmdDelFlg = False
        Me.AeC_GRID_NU.AEC_LeaveEv_Flg = 0
        Me.AeC_GRID_NU.AEC_LineMenuFlag = False
        Me.AeC_GRID_NU.AEC_LineNoFlag = False
        Me.AeC_GRID_NU.AEC_ReadOnly_Flg = False
        Me.AeC_GRID_NU.AEC_RowCount = 0
        Me.AeC_GRID_NU.AEC_SelectCellColor_Flg = False
        Me.AeC_GRID_NU.AEC_Txt_Enb_Change = 0
        Me.AeC_GRID_NU.AllowUserToAddRows = False
        Me.AeC_GRID_NU.AllowUserToDeleteRows = False
        Me.AeC_GRID_NU.AllowUserToResizeColumns = False
        Me.AeC_GRID_NU.AllowUserToResizeRows = False
        Me.AeC_GRID_NU.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.AeC_GRID_NU.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.AeC_GRID_NU.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.AeC_GRID_NU.DefaultCellStyle = DataGridViewCellStyle6
        Me.AeC_GRID_NU.Location = New System.Drawing.Point(33, 21)
        Me.AeC_GRID_NU.Name = "AeC_GRID_NU"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.AeC_GRID_NU.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.AeC_GRID_NU.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle8.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AeC_GRID_NU.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.AeC_GRID_NU.RowTemplate.Height = 18
        Me.AeC_GRID_NU.ShowCellToolTips = False
        Me.AeC_GRID_NU.Size = New System.Drawing.Size(544, 265)
        Me.AeC_GRID_NU.TabIndex = 1
        '
        'Button_OK
        '
        Me.Button_OK.Location = New System.Drawing.Point(408, 615)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(75, 23)
        Me.Button_OK.TabIndex = 2
        Me.Button_OK.Text = "OK"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'Button_C
        '
        Me.Button_C.Location = New System.Drawing.Point(504, 615)
        Me.Button_C.Name = "Button_C"
        Me.Button_C.Size = New System.Drawing.Size(75, 23)
        Me.Button_C.TabIndex = 3
        Me.Button_C.Text = "キャンセル"
        Me.Button_C.UseVisualStyleBackColor = True
        '
        'ColorSettingForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(620, 648)
        Me.Controls.Add(Me.Button_C)
        Me.Controls.Add(Me.Button_OK)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ColorSettingForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "色設定 - システム規定値"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.AeC_GRID_B, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.AeC_GRID_NU, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents AeC_GRID_B As As_CustomControl.AEC_GRID
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents AeC_GRID_NU As As_CustomControl.AEC_GRID
    Friend WithEvents Button_OK As Button
    Friend WithEvents Button_C As Button
    Friend WithEvents ColorDialog1 As ColorDialog
End Class
