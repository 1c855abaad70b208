Public Class ArbBlockForm

    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        LabelK_m.Text=""

    End Sub

#Region "コントロールとデータとの転送"

    ''' <summary>
    ''' 任意形状ブロックのパラメータ転送 データ⇒コントロール
    ''' </summary>
    ''' <param name="AB"></param>
    ''' <remarks></remarks>
    Public Sub DataToControl_ABK(ByVal AB As ArbBlock)
        TextBoxK_Name.Text=AB.Name
        As_TextBoxK_L.Text=Format(AB.ABK.L, "0.000")
        ' 延長方向 0: X-Y section swept along Z, 1: X-Z along Y, 2: Y-Z along X, the order in which
        ' DataToModel picks the two coordinates of each point. SelectedIndex throws outside 0 to 2.
        ComboBoxK_Hk.SelectedIndex=AB.ABK.Hk

        '構成点
        With AeC_GRIDK_Pnt
            .Rows.Clear()
            .Columns.Clear()
            .ColumnCount=3
            .AEC_RowCount=AB.ABK.Pnt.Count
            ' Spare rows below the points take new ones; AEC_LineNoFlag recounts the filled rows
            ' from the top after each edit, and ControlToData_ABK reads that many.
            .RowCount=Math.Max(100, AB.ABK.Pnt.Count + 1)

            .TopLeftHeaderCell.Value=""
            .Columns(0).HeaderCell.Value="X" + vbCrLf + "(m)"
            .Columns(1).HeaderCell.Value="Y" + vbCrLf + "(m)"
            .Columns(2).HeaderCell.Value="Z" + vbCrLf + "(m)"
            For i As Integer=0 To .ColumnCount - 1
                .Set_KetaMoji(i, "0.000", True)
            Next
            .RowHeadersWidthSizeMode=DataGridViewRowHeadersWidthSizeMode.DisableResizing '列の幅を変更できないようにする
            .RowHeadersWidth=40
            For i As Integer=0 To .ColumnCount - 1
                .Columns(i).Width=56
            Next
            .ColumnHeadersHeight=38
            .ColumnHeadersHeightSizeMode=DataGridViewColumnHeadersHeightSizeMode.DisableResizing '列の高さを変更させないようにする
            .RowHeadersDefaultCellStyle.Alignment=DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersDefaultCellStyle.Alignment=DataGridViewContentAlignment.MiddleCenter
            '
            .AEC_LineMenuFlag=True
            .AEC_LineNoFlag=True
            .AEC_EnterFlg=True
            .AEC_Cell_EditFlg=False
            .AEC_Cell_Col_Flg=False
            '行の高さ
            For i As Integer=0 To .RowCount - 1
                .Rows(i).Height=20
            Next
            For i As Integer=0 To .AEC_RowCount - 1
                '行見出し
                .Rows(i).HeaderCell.Value=i + 1
                .Item(0, i).Value=Format(AB.ABK.Pnt(i).X, "0.000")
                .Item(1, i).Value=Format(AB.ABK.Pnt(i).Y, "0.000")
                .Item(2, i).Value=Format(AB.ABK.Pnt(i).Z, "0.000")
            Next
        End With
        '
        PictureBoxK_Clr.BackColor=Color.FromArgb(AB.clR, AB.clG, AB.clB)
        ' Only clA = 1 shows as opaque; any other value shows as checked and is saved back as 0.5.
        If AB.clA=1 Then
            CheckBoxK_A.Checked=False
        Else
            CheckBoxK_A.Checked=True
        End If
        '
        'モデルの配置基準
        As_TextBoxK_X.Text=Format(AB.PlaceX, "0.000")
        As_TextBoxK_Y.Text=Format(AB.PlaceY, "0.000")
        As_TextBoxK_Z.Text=Format(AB.PlaceZ, "0.000")

    End Sub

    ''' <summary>
    ''' 任意形状ブロックのパラメータ転送 コントロール⇒データ
    ''' </summary>
    ''' <param name="AB"></param>
    ''' <remarks></remarks>
    Public Sub ControlToData_ABK(ByRef AB As ArbBlock)
        AB.Name=TextBoxK_Name.Text
        ' Each field must parse as a number in the current culture. A failure throws, leaving the
        ' fields before it already assigned.
        AB.ABK.L=Double.Parse(As_TextBoxK_L.Text)
        AB.ABK.Hk=ComboBoxK_Hk.SelectedIndex

        ' The point list is rebuilt from the first AEC_RowCount grid rows, in grid order.
        With AeC_GRIDK_Pnt
            AB.ABK.Pnt.Clear()
            For i As Integer=0 To .AEC_RowCount - 1
                AB.ABK.Pnt.Add(New ArbBlockPoint)
                AB.ABK.Pnt(i).X=Double.Parse(CStr(.Item(0, i).Value))
                AB.ABK.Pnt(i).Y=Double.Parse(CStr(.Item(1, i).Value))
                AB.ABK.Pnt(i).Z=Double.Parse(CStr(.Item(2, i).Value))
            Next
        End With
        '
        AB.clR=PictureBoxK_Clr.BackColor.R
        AB.clG=PictureBoxK_Clr.BackColor.G
        AB.clB=PictureBoxK_Clr.BackColor.B
        ' The checkbox is hidden in the designer, so this normally keeps the loaded state.
        If CheckBoxK_A.Checked=False Then
            AB.clA=1
        Else
            AB.clA=0.5
        End If
        'モデルの配置基準
        AB.PlaceX=Double.Parse(As_TextBoxK_X.Text)
        AB.PlaceY=Double.Parse(As_TextBoxK_Y.Text)
        AB.PlaceZ=Double.Parse(As_TextBoxK_Z.Text)
    End Sub

    ''' <summary>
    ''' 座標が入力された行の空欄は 0.000 にする
    ''' </summary>
    Private Sub AeC_GRIDK_Pnt_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles AeC_GRIDK_Pnt.CellEndEdit
        With AeC_GRIDK_Pnt
            ' Coordinates left empty after an edit become 0.000, so ControlToData_ABK sees a
            ' number in every column of a counted row.
            For j As Integer=0 To .ColumnCount - 1
                If .Item(j, e.RowIndex).Value=Nothing Then
                    .Item(j, e.RowIndex).Value=Format(0, "0.000")
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' カラー設定ボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonK_Clr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonK_Clr.Click
        Dim ColorDialog1 As New ColorDialog
        ' ColorDialog.CustomColors expects values in BGR order, hence the conversion.
        ColorDialog1.CustomColors=New Integer() {CalTool.RGBToIntBGR(221, 221, 221), CalTool.RGBToIntBGR(192, 192, 192), CalTool.RGBToIntBGR(198, 89, 17), CalTool.RGBToIntBGR(10, 192, 192),
            CalTool.RGBToIntBGR(255, 230, 153), CalTool.RGBToIntBGR(237, 125, 29), CalTool.RGBToIntBGR(248, 203, 173), CalTool.RGBToIntBGR(255, 192, 0), CalTool.RGBToIntBGR(198, 89, 17)}
        ColorDialog1.FullOpen=True
        ' The dialog opens on the current colour, and Cancel leaves that colour unchanged.
        ColorDialog1.Color=PictureBoxK_Clr.BackColor
        If ColorDialog1.ShowDialog()=DialogResult.OK Then
            PictureBoxK_Clr.BackColor=ColorDialog1.Color
        End If
    End Sub

    'テキスト：入力情報の表示
    Private Sub TextBox_Enter_K(sender As Object, e As EventArgs) _
    Handles _
            TextBoxK_Name.Enter, As_TextBoxK_L.Enter, ComboBoxK_Hk.Enter, AeC_GRIDK_Pnt.Enter,
            As_TextBoxK_X.Enter, As_TextBoxK_Y.Enter, As_TextBoxK_Z.Enter,
            TextBoxK_Name.MouseEnter, As_TextBoxK_L.MouseEnter, ComboBoxK_Hk.MouseEnter, AeC_GRIDK_Pnt.MouseEnter,
            As_TextBoxK_X.MouseEnter, As_TextBoxK_Y.MouseEnter, As_TextBoxK_Z.MouseEnter,
            PictureBoxK_Clr.MouseEnter, ButtonK_Clr.MouseEnter, CheckBoxK_A.MouseEnter

        If sender Is TextBoxK_Name Then
            LabelK_m.Text="名称を入力してください。"
        ElseIf sender Is As_TextBoxK_L Then
            LabelK_m.Text="延長を入力してください。"
        ElseIf sender Is ComboBoxK_Hk Then
            LabelK_m.Text="延長方向（断面の向き）を選択してください。"
        ElseIf sender Is AeC_GRIDK_Pnt Then
            LabelK_m.Text="断面の構成点を順に3点以上入力してください。"
        ElseIf sender Is As_TextBoxK_X Then
            LabelK_m.Text="配置基準のX座標を入力してください。"
        ElseIf sender Is As_TextBoxK_Y Then
            LabelK_m.Text="配置基準のY座標を入力してください。"
        ElseIf sender Is As_TextBoxK_Z Then
            LabelK_m.Text="配置基準のZ座標を入力してください。"
        ElseIf sender Is PictureBoxK_Clr Then
            LabelK_m.Text="3Dモデルのカラーを設定してください。"
        ElseIf sender Is ButtonK_Clr Then
            LabelK_m.Text="3Dモデルのカラーを設定してください。"
        ElseIf sender Is CheckBoxK_A Then
            LabelK_m.Text="3Dモデルを半透明にするか設定してください。"
        End If
    End Sub

#End Region

End Class
