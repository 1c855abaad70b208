''' <summary>
''' Edits one L-shaped block across three pages: the body with its colour and placement, the
''' footing, and the backfill layers. Each page has a DataToControl_* method that copies the block's
''' values into its controls and a ControlToData_* method that parses them back, so any text that is
''' not a number makes the save throw. The backfill page sets LoadFlag while DataToControl_U
''' rebuilds its two grids. UpdateLT then compares the layer thickness total with H - Bp and colours
''' the difference. MakeUra seeds the layer list of a new block, and BlockRegForm calls it before
''' adding the block to Root.bi. The Enter and MouseEnter handlers only write guidance text and
''' switch the explanatory picture.
''' </summary>
Public Class LBlockForm

    ''' <summary>
    ''' True only while DataToControl_U runs, so AeC_GRIDU_NZ_CellValueChanged skips UpdateLT for
    ''' the many cell writes of the rebuild. UpdateLT writes into AeC_GRIDU_LT, which that method
    ''' rebuilds only after the layer grid.
    ''' </summary>
    Public LoadFlag As Boolean

    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        LabelK_m.Text=""
        ' The footing and backfill guidance labels start blank like LabelK_m; TextBox_Enter_F and
        ' TextBox_Enter_U fill them when a control is entered or hovered.
        LabelF_m.Text=""
        LabelU_m.Text=""

    End Sub

#Region "コントロールとデータとの転送"

    ''' <summary>
    ''' L型ブロックのパラメータ転送 データ⇒コントロール
    ''' </summary>
    ''' <param name="LB"></param>
    ''' <remarks></remarks>
    Public Sub DataToControl_LBK(ByVal LB As LBlock)
        TextBoxK_Name.Text=LB.Name
        ' Values show rounded to three decimals and ControlToData_LBK parses the shown text, so a
        ' stored B of 1.23456 comes back as 1.235 after a load and save, even if the box was never
        ' touched.
        As_TextBoxK_B.Text=Format(LB.LBK.B, "0.000")
        As_TextBoxK_Sf.Text=Format(LB.LBK.Sf, "0.000")
        As_TextBoxK_L.Text=Format(LB.LBK.L, "0.000")
        ' The backfill page takes H and Bp from LB, not from these boxes. DataToControl_U shows H
        ' - Bp, e.g. H = 5.0 and Bp = 1.0 give 4.000, and a change here reaches that page only
        ' once it is saved to LB and DataToControl_U runs again.
        As_TextBoxK_H.Text=Format(LB.LBK.H, "0.000")
        As_TextBoxK_Bp.Text=Format(LB.LBK.Bp, "0.000")
        As_TextBoxK_Hn.Text=Format(LB.LBK.Hn, "0.000")
        As_TextBoxK_FhBh.Text=Format(LB.LBK.FhBh, "0.000")
        As_TextBoxK_FhTL.Text=Format(LB.LBK.FhTL, "0.000")
        As_TextBoxK_FhT.Text=Format(LB.LBK.FhT, "0.000")
        ' The buttress count is set and read through Text, not SelectedIndex. PictureK and the Ls
        ' rule test that text, and ControlToData_LBK parses it with Integer.Parse, so it must stay
        ' a whole number.
        ComboBoxK_nF.Text=Format(LB.LBK.nF, "0")
        As_TextBoxK_Ls.Text=Format(LB.LBK.Ls, "0.000")
        '
        PictureBoxK_Clr.BackColor=Color.FromArgb(LB.clR, LB.clG, LB.clB)
        ' Only clA = 1 shows as opaque; any other value shows as checked and is saved back as 0.5.
        If LB.clA=1 Then
            CheckBoxK_A.Checked=False
        Else
            CheckBoxK_A.Checked=True
        End If
        '
        'モデルの配置基準
        As_TextBoxK_X.Text=Format(LB.PlaceX, "0.000")
        As_TextBoxK_Y.Text=Format(LB.PlaceY, "0.000")
        As_TextBoxK_Z.Text=Format(LB.PlaceZ, "0.000")

        ' Ls is used only with two buttresses (DataToModel reads it only when nF = 2). The same
        ' rule is in ComboBoxK_nF_SelectedIndexChanged, and Ls is saved even while disabled.
        If ComboBoxK_nF.Text="1" Then
            As_TextBoxK_Ls.Enabled=False
        Else
            As_TextBoxK_Ls.Enabled=True
        End If
        ' This is set after the count and last in the method, so the block picture (_06LKF*) for
        ' the loaded count is what shows, whatever a selection-change handler showed meanwhile.
        PictureBoxK_1.BackgroundImage=PictureK(False)

    End Sub

    ''' <summary>
    ''' L型ブロックのパラメータ転送 コントロール⇒データ
    ''' </summary>
    ''' <param name="LB"></param>
    ''' <remarks></remarks>
    Public Sub ControlToData_LBK(ByRef LB As LBlock)
        LB.Name=TextBoxK_Name.Text
        ' Fields are written to LB in order; if a text does not parse, Double.Parse throws there
        ' and the fields after it keep their previous values.
        LB.LBK.B=Double.Parse(As_TextBoxK_B.Text)
        LB.LBK.Sf=Double.Parse(As_TextBoxK_Sf.Text)
        LB.LBK.L=Double.Parse(As_TextBoxK_L.Text)
        LB.LBK.H=Double.Parse(As_TextBoxK_H.Text)
        LB.LBK.Bp=Double.Parse(As_TextBoxK_Bp.Text)
        LB.LBK.Hn=Double.Parse(As_TextBoxK_Hn.Text)
        LB.LBK.FhBh=Double.Parse(As_TextBoxK_FhBh.Text)
        LB.LBK.FhTL=Double.Parse(As_TextBoxK_FhTL.Text)
        LB.LBK.FhT=Double.Parse(As_TextBoxK_FhT.Text)
        ' The number is stored as parsed, e.g. "2" gives nF = 2, while PictureK and the Ls rule
        ' only tell "2" or "1" apart from other text.
        LB.LBK.nF=Integer.Parse(ComboBoxK_nF.Text)
        LB.LBK.Ls=Double.Parse(As_TextBoxK_Ls.Text)
        '
        LB.clR=PictureBoxK_Clr.BackColor.R
        ' Only the R, G and B channels of the swatch are kept; transparency comes from CheckBoxK_A
        ' alone.
        LB.clG=PictureBoxK_Clr.BackColor.G
        LB.clB=PictureBoxK_Clr.BackColor.B
        If CheckBoxK_A.Checked=False Then
            LB.clA=1
        Else
            LB.clA=0.5
        End If
        'モデルの配置基準
        LB.PlaceX=Double.Parse(As_TextBoxK_X.Text)
        LB.PlaceY=Double.Parse(As_TextBoxK_Y.Text)
        LB.PlaceZ=Double.Parse(As_TextBoxK_Z.Text)
    End Sub

    ''' <summary>
    ''' 基本条件の図。扶壁数が 1 なら *1、2 なら *2 の図、扶壁の欄では扶壁の図(_06LKB*)を返す
    ''' </summary>
    Private Function PictureK(ByVal Fuheki As Boolean) As Bitmap
        ' Only the exact text "2" picks the two-buttress drawings; "1", an empty box or any other
        ' text falls through to the single-buttress ones.
        If ComboBoxK_nF.Text="2" Then
            If Fuheki Then
                Return My.Resources._06LKB2
            Else
                Return My.Resources._06LKF2
            End If
        Else
            If Fuheki Then
                Return My.Resources._06LKB1
            Else
                Return My.Resources._06LKF1
            End If
        End If
    End Function

    ''' <summary>
    ''' ComboBoxの扶壁数が変わった時の壁間隔欄のEnabled設定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ComboBoxK_nF_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBoxK_nF.SelectedIndexChanged
        ' Reads Text, with the same "1" test as DataToControl_LBK, so the Ls box follows the count
        ' as soon as it changes. The buttress picture for the new count then replaces whichever
        ' picture was showing.
        If ComboBoxK_nF.Text="1" Then
            As_TextBoxK_Ls.Enabled=False
        Else
            As_TextBoxK_Ls.Enabled=True
        End If
        PictureBoxK_1.BackgroundImage=PictureK(True)
    End Sub

    ''' <summary>
    ''' カラー設定ボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonK_Clr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonK_Clr.Click
        ' CustomColors takes BGR-packed integers, hence the RGBToIntBGR conversions. The dialog
        ' opens on the current swatch colour, and Cancel leaves the swatch as it was.
        Dim ColorDialog1 As New ColorDialog
        ColorDialog1.CustomColors=New Integer() {CalTool.RGBToIntBGR(221, 221, 221), CalTool.RGBToIntBGR(192, 192, 192), CalTool.RGBToIntBGR(198, 89, 17), CalTool.RGBToIntBGR(10, 192, 192),
            CalTool.RGBToIntBGR(255, 230, 153), CalTool.RGBToIntBGR(237, 125, 29), CalTool.RGBToIntBGR(248, 203, 173), CalTool.RGBToIntBGR(255, 192, 0), CalTool.RGBToIntBGR(198, 89, 17)}
        ColorDialog1.FullOpen=True
        ColorDialog1.Color=PictureBoxK_Clr.BackColor
        If ColorDialog1.ShowDialog()=DialogResult.OK Then
            PictureBoxK_Clr.BackColor=ColorDialog1.Color
        End If
    End Sub

    'テキスト：入力情報の表示
    Private Sub TextBox_Enter_K(sender As Object, e As EventArgs) _
    Handles _
            TextBoxK_Name.Enter, As_TextBoxK_B.Enter, As_TextBoxK_Sf.Enter, As_TextBoxK_L.Enter, As_TextBoxK_H.Enter,
            As_TextBoxK_Bp.Enter, As_TextBoxK_Hn.Enter, As_TextBoxK_FhBh.Enter, As_TextBoxK_FhTL.Enter, As_TextBoxK_FhT.Enter,
            ComboBoxK_nF.Enter, As_TextBoxK_Ls.Enter, As_TextBoxK_X.Enter, As_TextBoxK_Y.Enter, As_TextBoxK_Z.Enter,
            TextBoxK_Name.MouseEnter, As_TextBoxK_B.MouseEnter, As_TextBoxK_Sf.MouseEnter, As_TextBoxK_L.MouseEnter, As_TextBoxK_H.MouseEnter,
            As_TextBoxK_Bp.MouseEnter, As_TextBoxK_Hn.MouseEnter, As_TextBoxK_FhBh.MouseEnter, As_TextBoxK_FhTL.MouseEnter, As_TextBoxK_FhT.MouseEnter,
            ComboBoxK_nF.MouseEnter, As_TextBoxK_Ls.MouseEnter, As_TextBoxK_X.MouseEnter, As_TextBoxK_Y.MouseEnter, As_TextBoxK_Z.MouseEnter,
            PictureBoxK_Clr.MouseEnter, ButtonK_Clr.MouseEnter, CheckBoxK_A.MouseEnter

        ' Block dimension fields show _06LKF*, and buttress fields show _06LKB*.
        If sender Is As_TextBoxK_B Then
            PictureBoxK_1.BackgroundImage=PictureK(False)
            LabelK_m.Text="幅を入力してください。フーチングの幅は含みません。"
        ElseIf sender Is As_TextBoxK_Sf Then
            PictureBoxK_1.BackgroundImage=PictureK(False)
            LabelK_m.Text="前壁の厚さを入力してください。"
        ElseIf sender Is As_TextBoxK_L Then
            PictureBoxK_1.BackgroundImage=PictureK(False)
            LabelK_m.Text="延長を入力してください。"
        ElseIf sender Is As_TextBoxK_H Then
            PictureBoxK_1.BackgroundImage=PictureK(False)
            LabelK_m.Text="高さを入力してください。"
        ElseIf sender Is As_TextBoxK_Bp Then
            PictureBoxK_1.BackgroundImage=PictureK(False)
            LabelK_m.Text="底版の厚さを入力してください。"
        ElseIf sender Is As_TextBoxK_Hn Then
            PictureBoxK_1.BackgroundImage=PictureK(False)
            LabelK_m.Text="ハンチを入力してください。"
        ElseIf sender Is As_TextBoxK_FhBh Then
            PictureBoxK_1.BackgroundImage=PictureK(True)
            LabelK_m.Text="扶壁の背面高を入力してください。"
        ElseIf sender Is As_TextBoxK_FhTL Then
            PictureBoxK_1.BackgroundImage=PictureK(True)
            LabelK_m.Text="扶壁の頂長を入力してください。"
        ElseIf sender Is As_TextBoxK_FhT Then
            PictureBoxK_1.BackgroundImage=PictureK(True)
            LabelK_m.Text="扶壁の厚さを入力してください。"
        ElseIf sender Is ComboBoxK_nF Then
            PictureBoxK_1.BackgroundImage=PictureK(True)
            LabelK_m.Text="扶壁の数を入力してください。"
        ElseIf sender Is As_TextBoxK_Ls Then
            PictureBoxK_1.BackgroundImage=PictureK(True)
            LabelK_m.Text="扶壁同士の間隔を入力してください。"
        ElseIf sender Is TextBoxK_Name Then
            LabelK_m.Text="名称を入力してください。"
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

    ''' <summary>
    ''' フーチングのパラメータ転送 データ⇒コントロール
    ''' </summary>
    Public Sub DataToControl_F(ByVal LB As LBlock)

        ' SelectedIndex throws if FTp is outside 0 to 2. Setting it also raises
        ' SelectedIndexChanged, which shows the same picture.
        ComboBoxF_FTp.SelectedIndex=LB.F.FTp
        ' Repeated here because setting SelectedIndex to the value it already holds raises no
        ' SelectedIndexChanged, and the picture must still match the loaded type.
        If ComboBoxF_FTp.SelectedIndex=0 Then
            PictureBoxF_1.BackgroundImage=My.Resources._07LF1
        ElseIf ComboBoxF_FTp.SelectedIndex=1 Then
            PictureBoxF_1.BackgroundImage=My.Resources._07LF2
        ElseIf ComboBoxF_FTp.SelectedIndex=2 Then
            PictureBoxF_1.BackgroundImage=My.Resources._07LF3
        End If
        ' These three sizes decide the stored type in ControlToData_F, where all three at zero
        ' force type 2.
        As_TextBoxF_Fb.Text=Format(LB.F.Fb, "0.000")
        As_TextBoxF_Fh.Text=Format(LB.F.Fh, "0.000")
        As_TextBoxF_Fs.Text=Format(LB.F.Fs, "0.000")

    End Sub

    ''' <summary>
    ''' フーチングのパラメータ転送 コントロール⇒データ
    ''' </summary>
    Public Sub ControlToData_F(ByRef LB As LBlock)

        LB.F.Fb=Double.Parse(As_TextBoxF_Fb.Text)
        LB.F.Fh=Double.Parse(As_TextBoxF_Fh.Text)
        LB.F.Fs=Double.Parse(As_TextBoxF_Fs.Text)

        ' When all three footing dimensions are zero, type 2 (なし) is stored whatever the combo
        ' box shows, as the caisson page stores its own "none". The combo box itself is not changed.
        If LB.F.Fb=0 And LB.F.Fh=0 And LB.F.Fs=0 Then
            LB.F.FTp=2
        Else
            ' Otherwise the selected type is stored as it is. For example, Fb = 1.2, Fh = 0, Fs =
            ' 0 with type 0 selected stores FTp = 0, and type 2 is kept even with non-zero sizes.
            LB.F.FTp=ComboBoxF_FTp.SelectedIndex
        End If

    End Sub

    ''' <summary>
    ''' An index outside 0 to 2, such as -1 with nothing selected, leaves the previous picture in
    ''' place.
    ''' </summary>
    Private Sub ComboBoxF_FTp_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxF_FTp.SelectedIndexChanged
        If ComboBoxF_FTp.SelectedIndex=0 Then
            PictureBoxF_1.BackgroundImage=My.Resources._07LF1
        ElseIf ComboBoxF_FTp.SelectedIndex=1 Then
            PictureBoxF_1.BackgroundImage=My.Resources._07LF2
        ElseIf ComboBoxF_FTp.SelectedIndex=2 Then
            PictureBoxF_1.BackgroundImage=My.Resources._07LF3
        End If
    End Sub

    ''' <summary>
    ''' Only LabelF_m changes here; the footing picture follows the type combo box, not the control
    ''' that has focus.
    ''' </summary>
    Private Sub TextBox_Enter_F(sender As Object, e As EventArgs) Handles ComboBoxF_FTp.MouseEnter, ComboBoxF_FTp.Enter,
                                                                      As_TextBoxF_Fh.MouseEnter, As_TextBoxF_Fh.Enter,
                                                                      As_TextBoxF_Fb.MouseEnter, As_TextBoxF_Fb.Enter,
                                                                      As_TextBoxF_Fs.MouseEnter, As_TextBoxF_Fs.Enter
        If sender Is ComboBoxF_FTp Then
            LabelF_m.Text="フーチングの種類を選択してください。"
        ElseIf sender Is As_TextBoxF_Fh Then
            LabelF_m.Text="高さを入力してください。"
        ElseIf sender Is As_TextBoxF_Fb Then
            LabelF_m.Text="幅を入力してください。"
        ElseIf sender Is As_TextBoxF_Fs Then
            LabelF_m.Text="ハンチを入力してください。"
        End If
    End Sub

    ''' <summary>
    ''' L型ブロックの裏込め材のパラメータ転送 データ⇒コントロール
    ''' </summary>
    ''' <param name="LB"></param>
    ''' <remarks></remarks>
    Public Sub DataToControl_U(ByVal LB As LBlock)
        ' This stops CellValueChanged from calling UpdateLT while the grids are being rebuilt.
        LoadFlag=True

        ' The layers fill the height above the base slab, H - Bp, which LBlockErrorCheck tests.
        ' UpdateLT parses this text back, so it must stay numeric.
        LabelU_LTN.Text=Format(LB.LBK.H - LB.LBK.Bp, "0.000").PadRight(10)

        ' Columns are cleared too, so the button and checkbox column types are set up afresh on
        ' each load rather than added to old ones.
        With AeC_GRIDU_NZ
            .Rows.Clear()
            .Columns.Clear()
            ' Columns are 0 name, 1 thickness SlT(0), then colour swatch, colour button and
            ' checkbox, the same layout as the sloped L-block page.
            .ColumnCount=5
            ' Marks how many rows hold layers; ControlToData_U reads back exactly that many rows,
            ' and the row locking below is measured from it.
            .AEC_RowCount=LB.U.NZ.Count
            ' The grid always has five rows, so NZ may hold at most five layers.
            .RowCount=5
            ' With five columns the button is column 3 and the checkbox column 4, which leaves
            ' column 2 as the swatch that ColumnCount - 3 names below.
            .Set_GridofCol_Button(.ColumnCount - 2)
            .Set_GridofCol_CheckBox(.ColumnCount - 1)
            .Set_GridCol_Chk_FlatStyle(.ColumnCount - 1, 3)

            .TopLeftHeaderCell.Value=""
            .Columns(0).HeaderCell.Value="名称"
            .Columns(1).HeaderCell.Value="層厚" + vbCrLf + "(m)"
            .Columns(.ColumnCount - 3).HeaderCell.Value="カラー"
            .Columns(.ColumnCount - 2).HeaderCell.Value="カラー" + vbCrLf + "設定"
            .Columns(.ColumnCount - 1).HeaderCell.Value="半透明化"
            ' The transparency column is hidden, yet it is still filled below and read by
            ' ControlToData_U, so each layer's A survives a save as 1 or 0.5.
            .Columns(.ColumnCount - 1).Visible=False
            '
            For i As Integer=1 To .ColumnCount - 2
                .Set_KetaMoji(i, "0.000", True)
            Next
            .Set_KetaMoji(.ColumnCount - 1, "0.000", True)
            '
            .RowHeadersWidthSizeMode=DataGridViewRowHeadersWidthSizeMode.DisableResizing '列の幅を変更できないようにする
            .RowHeadersWidth=90
            .Columns(0).Width=120
            For i As Integer=1 To .ColumnCount - 1
                .Columns(i).Width=70
            Next
            .ColumnHeadersHeight=38
            .ColumnHeadersHeightSizeMode=DataGridViewColumnHeadersHeightSizeMode.DisableResizing '列の高さを変更させないようにする
            .RowHeadersDefaultCellStyle.Alignment=DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersDefaultCellStyle.Alignment=DataGridViewContentAlignment.MiddleCenter

            .Columns(0).DefaultCellStyle.Alignment=DataGridViewContentAlignment.MiddleLeft
            .Columns(.ColumnCount - 1).DefaultCellStyle.Alignment=DataGridViewContentAlignment.MiddleCenter
            '
            .AEC_LineMenuFlag=True
            .AEC_LineNoFlag=True
            .AEC_EnterFlg=True
            .AEC_Cell_EditFlg=False
            .AEC_Cell_Col_Flg=False
            .AEC_ReadOnly_Skip_Flg=True
            'セルの読み取り専用設定
            For i As Integer=0 To .RowCount - 1
                For j As Integer=0 To .ColumnCount - 1
                    ' Each cell's grid-level read-only mark is cleared first. The swatch, button
                    ' and checkbox columns are then locked in every row, leaving only name and
                    ' thickness to type.
                    .AEC_Cell_ReadOnly(j, i) = False
                    ' Rows with an index greater than AEC_RowCount are locked; the row just after
                    ' the last layer stays editable for a new layer.
                    If i > .AEC_RowCount Then
                        ' Example: three layers give AEC_RowCount = 3, so rows 0 to 3 stay
                        ' editable and only row 4 is locked.
                        .Item(j, i).ReadOnly=True
                    End If
                    If j=.ColumnCount - 1 Then
                        .AEC_Cell_ReadOnly(j, i) = True
                        .Item(j, i).ReadOnly=True
                    ElseIf j=.ColumnCount - 2 Then
                        .AEC_Cell_ReadOnly(j, i) = True
                        .Item(j, i).ReadOnly=True
                    ElseIf j=.ColumnCount - 3 Then
                        ' The swatch text is painted white on white so only the colour shows.
                        .AEC_Cell_ReadOnly(j, i) = True
                        .Item(j, i).ReadOnly=True
                        .Item(j, i).Style.BackColor=Color.FromArgb(255, 255, 255)
                        .Item(j, i).Style.ForeColor=Color.FromArgb(255, 255, 255)
                        .Item(j, i).Style.SelectionBackColor=Color.FromArgb(255, 255, 255)
                        .Item(j, i).Style.SelectionForeColor=Color.FromArgb(255, 255, 255)
                    End If
                Next
            Next
            '行の高さ
            For i As Integer=0 To .RowCount - 1
                .Rows(i).Height=20
            Next
            '
            For i As Integer=0 To .AEC_RowCount - 1
                '行見出し
                .Rows(i).HeaderCell.Value=i + 1
                '
                For j As Integer=0 To .ColumnCount - 1
                    If j=0 Then
                        .Item(j, i).Value=LB.U.NZ(i).Name
                    ElseIf j=.ColumnCount - 3 Then
                        .Item(j, i).Value=""
                        ' Fore and selection colours are set to the layer colour too, so the
                        ' swatch stays a solid block when selected.
                        .Item(j, i).Style.BackColor=Color.FromArgb(LB.U.NZ(i).R, LB.U.NZ(i).G, LB.U.NZ(i).B)
                        .Item(j, i).Style.ForeColor=Color.FromArgb(LB.U.NZ(i).R, LB.U.NZ(i).G, LB.U.NZ(i).B)
                        .Item(j, i).Style.SelectionBackColor=Color.FromArgb(LB.U.NZ(i).R, LB.U.NZ(i).G, LB.U.NZ(i).B)
                        .Item(j, i).Style.SelectionForeColor=Color.FromArgb(LB.U.NZ(i).R, LB.U.NZ(i).G, LB.U.NZ(i).B)
                    ElseIf j=.ColumnCount - 2 Then
                    ElseIf j=.ColumnCount - 1 Then
                        ' Only A = 1 counts as opaque; A = 0.8, for instance, shows as ticked and
                        ' is saved back as 0.5.
                        If LB.U.NZ(i).A=1 Then
                            .Item(j, i).Value=False
                            .Item(j, i).Style.BackColor=.DefaultCellStyle.BackColor
                            .Item(j, i).Style.SelectionBackColor=.DefaultCellStyle.BackColor
                        Else
                            .Item(j, i).Value=True
                            .Item(j, i).Style.BackColor=Color.LightGreen
                            .Item(j, i).Style.SelectionBackColor=Color.LightGreen
                        End If
                    Else
                        ' Column 1 reads SlT(0), so every layer needs one thickness entry. MakeUra
                        ' gives each new layer one.
                        .Item(j, i).Value=Format(LB.U.NZ(i).SlT(j - 1), "0.000")
                    End If
                Next

            Next

        End With

        '有効層厚
        With AeC_GRIDU_LT
            ' This grid only shows results. Row 0 holds the thickness total and row 1 the total
            ' minus H - Bp, and UpdateLT writes both.
            .Rows.Clear()
            .Columns.Clear()
            ' One label column plus one total column, matching the thickness column of AeC_GRIDU_NZ.
            .ColumnCount=2
            .AEC_RowCount=2
            .RowCount=2
            .ColumnHeadersVisible=False
            For i As Integer=1 To .ColumnCount - 1
                .Set_KetaMoji(i, "0.000", True)
            Next
            .RowHeadersWidthSizeMode=DataGridViewRowHeadersWidthSizeMode.DisableResizing '列の幅を変更できないようにする
            .RowHeadersWidth=90
            .Columns(0).Width=120
            For i As Integer=1 To .ColumnCount - 1
                .Columns(i).Width=70
            Next
            .ColumnHeadersHeight=38
            .ColumnHeadersHeightSizeMode=DataGridViewColumnHeadersHeightSizeMode.DisableResizing '列の高さを変更させないようにする
            .RowHeadersDefaultCellStyle.Alignment=DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersDefaultCellStyle.Alignment=DataGridViewContentAlignment.MiddleCenter
            ' Selection colours equal the normal ones, so a selected cell does not look
            ' highlighted. UpdateLT sets SelectionForeColor along with ForeColor for the same
            ' effect on the difference row.
            .DefaultCellStyle.SelectionBackColor=.DefaultCellStyle.BackColor
            .DefaultCellStyle.SelectionForeColor=.DefaultCellStyle.ForeColor

            .AEC_LineMenuFlag=False
            .AEC_LineNoFlag=False
            .AEC_EnterFlg=False
            .ReadOnly=True
            For ii As Integer=0 To .RowCount - 1
                .Rows(ii).Height=20
            Next
        End With

        ' Runs once both grids exist, so the totals match the loaded layers. It writes cells of
        ' AeC_GRIDU_LT and would fail before that grid has its two rows.
        UpdateLT()

        ' From here on, each cell change in the layer grid refreshes the totals.
        LoadFlag=False

    End Sub

    ''' <summary>
    ''' L型ブロックの裏込め材パラメータ転送 コントロール⇒データ
    ''' </summary>
    ''' <param name="LB"></param>
    ''' <remarks></remarks>
    Public Sub ControlToData_U(ByRef LB As LBlock)
        ' The old list is replaced by new NakaUraZai objects built from the first AEC_RowCount
        ' rows in grid order, so nothing the grid does not show carries over from the previous
        ' layers.
        With AeC_GRIDU_NZ
            '*U
            LB.U.NZ.Clear()
            For i As Integer=0 To .AEC_RowCount - 1
                LB.U.NZ.Add(New NakaUraZai)
                For j As Integer=0 To .ColumnCount - 1
                    If j=0 Then
                        LB.U.NZ(i).Name=CType(.Item(j, i).Value, String)
                    ElseIf j=.ColumnCount - 3 Then
                        ' The layer colour is kept only in the swatch cell's BackColor.
                        LB.U.NZ(i).R=.Item(j, i).Style.BackColor.R
                        LB.U.NZ(i).G=.Item(j, i).Style.BackColor.G
                        LB.U.NZ(i).B=.Item(j, i).Style.BackColor.B
                    ElseIf j=.ColumnCount - 2 Then
                    ElseIf j=.ColumnCount - 1 Then
                        ' A checkbox cell that is still Nothing compares equal to False in VB's
                        ' late-bound comparison, so it also gives A = 1.
                        If .Item(j, i).Value=False Then
                            LB.U.NZ(i).A=1
                        Else
                            LB.U.NZ(i).A=0.5
                        End If
                    Else
                        ' Thickness cells must hold numbers; a blank or text cell makes
                        ' Double.Parse throw.
                        LB.U.NZ(i).SlT.Add(Double.Parse(.Item(j, i).Value))
                    End If
                Next
            Next

        End With
    End Sub

    Public Sub MakeUra(ByRef LB As LBlock)
        ' A non-empty list is left as it is. An empty one is seeded with five layers, each holding
        ' a single zero thickness, as SLBlockForm.MakeUra does.
        If LB.U.NZ.Count=0 Then
            LB.U.NZ.Clear()
            ' Five layers match the five rows of AeC_GRIDU_NZ, so a new block opens with every row
            ' filled and with the SlT(0) the thickness column reads.
            For i As Integer=0 To 4
                LB.U.NZ.Add(New NakaUraZai)
                LB.U.NZ(i).SlT.Add(0) '＊初期層
            Next
        End If
    End Sub

    ''' <summary>
    ''' 層厚が変わった時に有効層厚出力を更新
    ''' </summary>
    Private Sub AeC_GRIDU_NZ_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles AeC_GRIDU_NZ.CellEndEdit
        '*U
        With AeC_GRIDU_NZ
            ' With five columns this runs for column 1 only, the thickness. An emptied thickness
            ' becomes 0.000 so ControlToData_U can parse it, while an empty name stays empty.
            For j As Integer=1 To .ColumnCount - 4
                If .Item(j, e.RowIndex).Value=Nothing Then
                    .Item(j, e.RowIndex).Value=Format(0, "0.000")
                End If
            Next
        End With
        '*LT
        UpdateLT()

    End Sub

    ''' <summary>
    ''' CellValueChanged is raised for writes made by code as well, hence the LoadFlag guard. After
    ''' a typed edit, both this handler and CellEndEdit run UpdateLT.
    ''' </summary>
    Private Sub AeC_GRIDU_NZ_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles AeC_GRIDU_NZ.CellValueChanged
        If LoadFlag Then Exit Sub
        UpdateLT()
    End Sub

    ''' <summary>
    ''' LT更新
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdateLT()
        ' Example: H = 5.0 and Bp = 1.0 put "4.000" in the label, padded with trailing spaces that
        ' Double.Parse accepts. Layers of 1.5, 1.5 and 1.0 sum to 4.000, a difference of 0.000
        ' shown in blue, while 1.5 and 1.5 alone give -1.000 in red.
        Dim Lsum As Double=0
        ' The target is read back from the label text, so that label must always hold a number.
        Dim L As Double=Double.Parse(LabelU_LTN.Text)
        With AeC_GRIDU_LT
            .Item(0, 0).Value="層厚合計"
            .Item(0, 1).Value="層厚差"
            ' Column j of the total grid sums column j of the layer grid; with two columns that is
            ' only the thickness column, 1.
            For j As Integer=1 To .ColumnCount - 1
                Lsum=0
                ' All five grid rows are summed. Blank and non-numeric cells add nothing.
                For i As Integer=0 To AeC_GRIDU_NZ.RowCount - 1
                    ' An empty cell compares equal to "", and so does Nothing, so both are passed
                    ' over before IsNumeric is tried.
                    If AeC_GRIDU_NZ.Item(j, i).Value="" Then
                    ElseIf IsNumeric(AeC_GRIDU_NZ.Item(j, i).Value) Then
                        Lsum+=Double.Parse(AeC_GRIDU_NZ.Item(j, i).Value)
                    End If
                Next
                .Item(j, 0).Value=Format(Lsum, "0.000")
                .Item(j, 1).Value=Format(Lsum - L, "0.000")
                ' Blue when the layers add up to H - Bp (within the same tolerance as the error
                ' check), red otherwise.
                If Math.Abs(Lsum - L) < 0.00001 Then
                    .Item(j, 1).Style.ForeColor=Color.Blue
                    .Item(j, 1).Style.SelectionForeColor=Color.Blue
                Else
                    .Item(j, 1).Style.ForeColor=Color.Red
                    .Item(j, 1).Style.SelectionForeColor=Color.Red
                End If
            Next

        End With

    End Sub

    ''' <summary>
    ''' カラー設定ボタンクリックでカラー設定ダイアログオープン
    ''' </summary>
    Private Sub AeC_GRIDU_NZ_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles AeC_GRIDU_NZ.CellContentClick
        With AeC_GRIDU_NZ
            ' The button column writes to the swatch column on its left.
            If e.ColumnIndex=.ColumnCount - 2 AndAlso e.RowIndex >= 0 Then
                ' RowIndex >= 0 keeps header clicks out. The chosen colour goes into all four
                ' styles of the swatch cell so it stays solid, and ControlToData_U later reads its
                ' BackColor.
                Dim ColorDialog1 As New ColorDialog
                ColorDialog1.CustomColors=New Integer() {CalTool.RGBToIntBGR(221, 221, 221), CalTool.RGBToIntBGR(192, 192, 192), CalTool.RGBToIntBGR(198, 89, 17), CalTool.RGBToIntBGR(10, 192, 192),
                    CalTool.RGBToIntBGR(255, 230, 153), CalTool.RGBToIntBGR(237, 125, 29), CalTool.RGBToIntBGR(248, 203, 173), CalTool.RGBToIntBGR(255, 192, 0), CalTool.RGBToIntBGR(198, 89, 17)}
                ColorDialog1.FullOpen=True
                ColorDialog1.Color=.Item(e.ColumnIndex - 1, e.RowIndex).Style.BackColor
                If ColorDialog1.ShowDialog()=DialogResult.OK Then
                    .Item(e.ColumnIndex - 1, e.RowIndex).Style.BackColor=ColorDialog1.Color
                    .Item(e.ColumnIndex - 1, e.RowIndex).Style.ForeColor=ColorDialog1.Color
                    .Item(e.ColumnIndex - 1, e.RowIndex).Style.SelectionBackColor=ColorDialog1.Color
                    .Item(e.ColumnIndex - 1, e.RowIndex).Style.SelectionForeColor=ColorDialog1.Color
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' The value is flipped on any click in the cell, not by the checkbox's own edit, so Value and
    ''' the LightGreen background always change together. DataToControl_U hides this column, so this
    ''' handler only has an effect if the column is shown.
    ''' </summary>
    Private Sub AeC_GRIDU_NZ_CellMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles AeC_GRIDU_NZ.CellMouseClick
        With AeC_GRIDU_NZ
            ' The checkbox value and its background are flipped together here.
            If e.ColumnIndex=.ColumnCount - 1 Then
                If .Item(e.ColumnIndex, e.RowIndex).Value=True Then
                    .Item(e.ColumnIndex, e.RowIndex).Value=False
                    .Item(e.ColumnIndex, e.RowIndex).Style.BackColor=.DefaultCellStyle.BackColor
                    .Item(e.ColumnIndex, e.RowIndex).Style.SelectionBackColor=.DefaultCellStyle.BackColor
                Else
                    .Item(e.ColumnIndex, e.RowIndex).Value=True
                    .Item(e.ColumnIndex, e.RowIndex).Style.BackColor=Color.LightGreen
                    .Item(e.ColumnIndex, e.RowIndex).Style.SelectionBackColor=Color.LightGreen
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' The grid is the only sender wired here, so entering or hovering over any layer cell shows
    ''' the same message.
    ''' </summary>
    Private Sub TextBox_Enter_U(sender As Object, e As EventArgs) Handles AeC_GRIDU_NZ.MouseEnter, AeC_GRIDU_NZ.Enter
        If sender Is AeC_GRIDU_NZ Then
            LabelU_m.Text="名称、層厚を入力してください。"
        End If
    End Sub


#End Region

End Class
