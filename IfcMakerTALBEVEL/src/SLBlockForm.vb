''' <summary>
''' Backs a Windows Forms editor for one SLBlock: a set of text boxes holds the wall dimensions,
''' colour, transparency and placement, and a grid holds the list of NZ layers with their
''' thicknesses. The pairs DataToControl_SLBK/ControlToData_SLBK and DataToControl_U/ControlToData_U
''' copy values between the SLBlock and the controls, so a caller loads with the first of each pair
''' and saves with the second. DataToControl_U computes a target thickness from the wall parameters
''' and writes it into LabelU_LTN. UpdateLT reads that label back and compares it with the sum of
''' the entered layer thicknesses, and the grid's edit events call it again after each change.
''' LoadFlag is shared between DataToControl_U and the CellValueChanged handler, and it keeps that
''' recalculation off while the grids are being rebuilt.
''' </summary>
Public Class SLBlockForm

    ''' <summary>
    ''' True only while DataToControl_U is filling the grids, so that CellValueChanged does not run
    ''' UpdateLT against a grid that is only partly built.
    ''' </summary>
    Public LoadFlag As Boolean

    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        LabelK_m.Text=""
        LabelU_m.Text=""

    End Sub

#Region "コントロールとデータとの転送"

    ''' <summary>
    ''' 擁壁のパラメータ転送 データ⇒コントロール
    ''' </summary>
    ''' <param name="SLB"></param>
    ''' <remarks></remarks>
    Public Sub DataToControl_SLBK(ByVal SLB As SLBlock)
        TextBoxK_Name.text=SLB.Name
        ' Each value is shown rounded to three decimals, so saving with ControlToData_SLBK without
        ' an edit stores the rounded value, e.g. 1.23456 comes back as 1.235.
        As_TextBoxK_B.text=Format(SLB.SLBK.B, "0.000")
        As_TextBoxK_Sf.text=Format(SLB.SLBK.Sf, "0.000")
        As_TextBoxK_SfVh.text=Format(SLB.SLBK.SfVh, "0.000")
        As_TextBoxK_SfSb.text=Format(SLB.SLBK.SfSb, "0.000")
        As_TextBoxK_L.text=Format(SLB.SLBK.L, "0.000")
        As_TextBoxK_H.text=Format(SLB.SLBK.H, "0.000")
        As_TextBoxK_Bp.text=Format(SLB.SLBK.Bp, "0.000")
        As_TextBoxK_Hn.text=Format(SLB.SLBK.Hn, "0.000")
        As_TextBoxK_FhSh.text=Format(SLB.SLBK.FhSh, "0.000")
        As_TextBoxK_FhSb.text=Format(SLB.SLBK.FhSb, "0.000")
        As_TextBoxK_FhT.text=Format(SLB.SLBK.FhT, "0.000")
        ' The count is written as plain integer text, and the comparison with "1" below and
        ' Integer.Parse on save both depend on that form.
        ComboBoxK_nF.Text=Format(SLB.SLBK.nF, "0")
        As_TextBoxK_Ls.text=Format(SLB.SLBK.Ls, "0.000")
        '
        PictureBoxK_Clr.BackColor=Color.FromArgb(SLB.clR, SLB.clG, SLB.clB)
        ' Only an alpha of exactly 1 leaves the box unchecked; any other value shows as
        ' semi-transparent, and on save that becomes 0.5, so for example 0.3 is stored back as
        ' 0.5.
        If SLB.clA=1 Then
            CheckBoxK_A.Checked=False
        Else
            CheckBoxK_A.Checked=True
        End If
        '
        'モデルの配置基準
        As_TextBoxK_X.text=Format(SLB.PlaceX, "0.000")
        As_TextBoxK_Y.text=Format(SLB.PlaceY, "0.000")
        As_TextBoxK_Z.text=Format(SLB.PlaceZ, "0.000")

        ' This repeats the SelectedIndexChanged rule so that the spacing box matches the loaded
        ' count without relying on that event firing when Text is set.
        If ComboBoxK_nF.Text="1" Then
            As_TextBoxK_Ls.Enabled=False
        Else
            As_TextBoxK_Ls.Enabled=True
        End If

    End Sub

    ''' <summary>
    ''' 擁壁パラメータ転送 コントロール⇒データ
    ''' </summary>
    ''' <param name="SLB"></param>
    ''' <remarks></remarks>
    Public Sub ControlToData_SLBK(ByRef SLB As SLBlock)
        SLB.Name=TextBoxK_Name.Text
        ' Double.Parse throws a FormatException on empty or non-numeric text and reads it in the
        ' current culture, so a bad field aborts the save partway, after the earlier fields are
        ' already written.
        SLB.SLBK.B=Double.Parse(As_TextBoxK_B.text)
        SLB.SLBK.Sf=Double.Parse(As_TextBoxK_Sf.text)
        SLB.SLBK.SfVh=Double.Parse(As_TextBoxK_SfVh.text)
        SLB.SLBK.SfSb=Double.Parse(As_TextBoxK_SfSb.text)
        SLB.SLBK.L=Double.Parse(As_TextBoxK_L.text)
        SLB.SLBK.H=Double.Parse(As_TextBoxK_H.text)
        SLB.SLBK.Bp=Double.Parse(As_TextBoxK_Bp.text)
        SLB.SLBK.Hn=Double.Parse(As_TextBoxK_Hn.text)
        SLB.SLBK.FhSh=Double.Parse(As_TextBoxK_FhSh.text)
        SLB.SLBK.FhSb=Double.Parse(As_TextBoxK_FhSb.text)
        SLB.SLBK.FhT=Double.Parse(As_TextBoxK_FhT.text)
        SLB.SLBK.nF=Integer.Parse(ComboBoxK_nF.Text)
        SLB.SLBK.Ls=Double.Parse(As_TextBoxK_Ls.text)
        '
        SLB.clR=PictureBoxK_Clr.BackColor.R
        SLB.clG=PictureBoxK_Clr.BackColor.G
        SLB.clB=PictureBoxK_Clr.BackColor.B
        ' This is the inverse of the load mapping: unchecked means opaque (1) and checked means
        ' 0.5.
        If CheckBoxK_A.Checked=False Then
            SLB.clA=1
        Else
            SLB.clA=0.5
        End If
        'モデルの配置基準
        SLB.PlaceX=Double.Parse(As_TextBoxK_X.text)
        SLB.PlaceY=Double.Parse(As_TextBoxK_Y.text)
        SLB.PlaceZ=Double.Parse(As_TextBoxK_Z.text)
    End Sub

    ''' <summary>
    ''' ComboBoxの扶壁数が変わった時の壁間隔欄のEnabled設定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ComboBoxK_nF_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBoxK_nF.SelectedIndexChanged
        ' With a single buttress there is no spacing to enter, so the spacing box is disabled; any
        ' other count, including an unparsed one, enables it.
        If ComboBoxK_nF.Text="1" Then
            As_TextBoxK_Ls.Enabled=False
        Else
            As_TextBoxK_Ls.Enabled=True
        End If
    End Sub

    ''' <summary>
    ''' カラー設定ボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonK_Clr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonK_Clr.Click
        ' A new dialog is built on each click, with its custom colour slots seeded with the same
        ' fixed presets that the grid's colour button uses.
        Dim ColorDialog1 As New ColorDialog
        ColorDialog1.CustomColors=New Integer() {CalTool.RGBToIntBGR(221, 221, 221), CalTool.RGBToIntBGR(192, 192, 192), CalTool.RGBToIntBGR(198, 89, 17), CalTool.RGBToIntBGR(10, 192, 192),
            CalTool.RGBToIntBGR(255, 230, 153), CalTool.RGBToIntBGR(237, 125, 29), CalTool.RGBToIntBGR(248, 203, 173), CalTool.RGBToIntBGR(255, 192, 0), CalTool.RGBToIntBGR(198, 89, 17)}
        ColorDialog1.FullOpen=True
        ColorDialog1.Color=PictureBoxK_Clr.BackColor
        ' The dialog opens on the current swatch colour, and cancelling leaves the swatch
        ' unchanged.
        If ColorDialog1.ShowDialog()=DialogResult.OK Then
            PictureBoxK_Clr.BackColor=ColorDialog1.Color
        End If
    End Sub

    'テキスト：入力情報の表示
    Private Sub TextBox_Enter_K(sender As Object, e As EventArgs) _
    Handles _
            As_TextBoxK_B.Enter, As_TextBoxK_Sf.Enter, As_TextBoxK_SfVh.Enter, As_TextBoxK_SfSb.Enter,
            As_TextBoxK_L.Enter, As_TextBoxK_H.Enter, As_TextBoxK_Bp.Enter, As_TextBoxK_Hn.Enter,
            As_TextBoxK_FhSh.Enter, As_TextBoxK_FhSb.Enter, As_TextBoxK_FhT.Enter, ComboBoxK_nF.Enter, As_TextBoxK_Ls.Enter,
            As_TextBoxK_B.MouseEnter, As_TextBoxK_Sf.MouseEnter, As_TextBoxK_SfVh.MouseEnter, As_TextBoxK_SfSb.MouseEnter,
            As_TextBoxK_L.MouseEnter, As_TextBoxK_H.MouseEnter, As_TextBoxK_Bp.MouseEnter, As_TextBoxK_Hn.MouseEnter,
            As_TextBoxK_FhSh.MouseEnter, As_TextBoxK_FhSb.MouseEnter, As_TextBoxK_FhT.MouseEnter, ComboBoxK_nF.MouseEnter, As_TextBoxK_Ls.MouseEnter

        ' Identity checks against sender decide which diagram and prompt to show: the body
        ' dimensions use one image and the buttress fields use another.
        If sender Is As_TextBoxK_B Then
            PictureBoxK_1.BackgroundImage=My.Resources._09SLKF1
            LabelK_m.Text="幅を入力してください。"
        ElseIf sender Is As_TextBoxK_Sf Then
            PictureBoxK_1.BackgroundImage=My.Resources._09SLKF1
            LabelK_m.Text="前壁の厚さを入力してください。"
        ElseIf sender Is As_TextBoxK_SfVh Then
            PictureBoxK_1.BackgroundImage=My.Resources._09SLKF1
            LabelK_m.Text="前壁の鉛直部高さを入力してください。"
        ElseIf sender Is As_TextBoxK_SfSb Then
            PictureBoxK_1.BackgroundImage=My.Resources._09SLKF1
            LabelK_m.Text="前壁の水平距離を入力してください。"
        ElseIf sender Is As_TextBoxK_L Then
            PictureBoxK_1.BackgroundImage=My.Resources._09SLKF1
            LabelK_m.Text="延長を入力してください。"
        ElseIf sender Is As_TextBoxK_H Then
            PictureBoxK_1.BackgroundImage=My.Resources._09SLKF1
            LabelK_m.Text="高さを入力してください。"
        ElseIf sender Is As_TextBoxK_Bp Then
            PictureBoxK_1.BackgroundImage=My.Resources._09SLKF1
            LabelK_m.Text="底版の厚さを入力してください。"
        ElseIf sender Is As_TextBoxK_Hn Then
            PictureBoxK_1.BackgroundImage=My.Resources._09SLKF1
            LabelK_m.Text="ハンチを入力してください。"
        ElseIf sender Is As_TextBoxK_FhSh Then
            PictureBoxK_1.BackgroundImage=My.Resources._09SLKB1
            LabelK_m.Text="扶壁の背面控除高を入力してください。"
        ElseIf sender Is As_TextBoxK_FhSb Then
            PictureBoxK_1.BackgroundImage=My.Resources._09SLKB1
            LabelK_m.Text="扶壁の天端控除高を入力してください。"
        ElseIf sender Is As_TextBoxK_FhT Then
            PictureBoxK_1.BackgroundImage=My.Resources._09SLKB1
            LabelK_m.Text="扶壁の厚さを入力してください。"
        ElseIf sender Is ComboBoxK_nF Then
            PictureBoxK_1.BackgroundImage=My.Resources._09SLKB1
            LabelK_m.Text="扶壁の数を入力してください。"
        ElseIf sender Is As_TextBoxK_Ls Then
            PictureBoxK_1.BackgroundImage=My.Resources._09SLKB1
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
    ''' 擁壁の裏込め材のパラメータ転送 データ⇒コントロール
    ''' </summary>
    ''' <param name="SLB"></param>
    ''' <remarks></remarks>
    Public Sub DataToControl_U(ByVal SLB As SLBlock)
        ' This is set before the grids are touched and cleared at the end, so the cell edits made
        ' here do not each trigger a recalculation.
        LoadFlag=True

        '底版下面下がり角度
        Dim Alpha As Double=Math.Atan2(SLB.SLBK.SfSb, SLB.SLBK.H - SLB.SLBK.SfVh)
        Dim sbAlp As Double=(SLB.SLBK.Sf + SLB.SLBK.Hn)*Math.Sin(Alpha)
        '有効層厚
        LabelU_LTN.text=Format(SLB.SLBK.H - SLB.SLBK.Bp - sbAlp, "0.000").PadRight(10)

        With AeC_GRIDU_NZ
            .Rows.Clear()
            .Columns.Clear()
            ' Five columns: 0 for the name, 1 to ColumnCount-4 (here only column 1) for
            ' thicknesses, ColumnCount-3 for the colour swatch, ColumnCount-2 for the colour
            ' button and ColumnCount-1 for the semi-transparent check box.
            .ColumnCount=5
            .AEC_RowCount=SLB.U.NZ.Count
            ' The grid always shows five rows, while AEC_RowCount is set to the number of NZ
            ' entries, so rows past that count are left blank.
            .RowCount=5
            .Set_GridofCol_Button(.ColumnCount - 2)
            .Set_GridofCol_CheckBox(.ColumnCount - 1)
            .Set_GridCol_Chk_FlatStyle(.ColumnCount - 1, 3)

            .TopLeftHeaderCell.Value=""
            .Columns(0).HeaderCell.Value="名称"
            For i As Integer=1 To .ColumnCount - 4
                ' Chr(65 + i - 1) gives "A" for i=1, so the first thickness header reads 層厚A.
                .Columns(i).HeaderCell.Value="層厚" + Chr(65 + i - 1) + vbCrLf + "(m)"
            Next
            .Columns(.ColumnCount - 3).HeaderCell.Value="カラー"
            .Columns(.ColumnCount - 2).HeaderCell.Value="カラー" + vbCrLf + "設定"
            .Columns(.ColumnCount - 1).HeaderCell.Value="半透明化"
            ' The transparency column is set up but hidden.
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
                    .AEC_Cell_ReadOnly(j, i) = False
                    ' The test is ">" rather than ">=", so with three entries rows 0 to 3 stay
                    ' editable and only row 4 is read-only.
                    If i > .AEC_RowCount Then
                        .Item(j, i).ReadOnly=True
                    End If
                    If j=.ColumnCount - 1 Then
                        .AEC_Cell_ReadOnly(j, i) = True
                        .Item(j, i).ReadOnly=True
                    ElseIf j=.ColumnCount - 2 Then
                        .AEC_Cell_ReadOnly(j, i) = True
                        .Item(j, i).ReadOnly=True
                    ElseIf j=.ColumnCount - 3 Then
                        .AEC_Cell_ReadOnly(j, i) = True
                        .Item(j, i).ReadOnly=True
                        ' Swatch cells start white in all four colours, so blank rows show an
                        ' empty white box.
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
                        .Item(j, i).Value=SLB.U.NZ(i).Name
                    ElseIf j=.ColumnCount - 3 Then
                        .Item(j, i).Value=""
                        ' The swatch keeps its colour in the cell style rather than in Value, and
                        ' ControlToData_U reads it back from Style.BackColor. Setting the fore and
                        ' selection colours to the same value keeps the box solid when it is
                        ' selected.
                        .Item(j, i).Style.BackColor=Color.FromArgb(SLB.U.NZ(i).R, SLB.U.NZ(i).G, SLB.U.NZ(i).B)
                        .Item(j, i).Style.ForeColor=Color.FromArgb(SLB.U.NZ(i).R, SLB.U.NZ(i).G, SLB.U.NZ(i).B)
                        .Item(j, i).Style.SelectionBackColor=Color.FromArgb(SLB.U.NZ(i).R, SLB.U.NZ(i).G, SLB.U.NZ(i).B)
                        .Item(j, i).Style.SelectionForeColor=Color.FromArgb(SLB.U.NZ(i).R, SLB.U.NZ(i).G, SLB.U.NZ(i).B)
                    ElseIf j=.ColumnCount - 2 Then
                    ElseIf j=.ColumnCount - 1 Then
                        ' This uses the same mapping as the wall check box: A=1 means unchecked,
                        ' and any other value means checked with a light-green tint.
                        If SLB.U.NZ(i).A=1 Then
                            .Item(j, i).Value=False
                            .Item(j, i).Style.BackColor=.DefaultCellStyle.BackColor
                            .Item(j, i).Style.SelectionBackColor=.DefaultCellStyle.BackColor
                        Else
                            .Item(j, i).Value=True
                            .Item(j, i).Style.BackColor=Color.LightGreen
                            .Item(j, i).Style.SelectionBackColor=Color.LightGreen
                        End If
                    Else
                        ' Thickness column j shows SlT(j-1), so each entry needs at least one SlT
                        ' value or this indexing fails. MakeUra provides that for a new list.
                        .Item(j, i).Value=Format(SLB.U.NZ(i).SlT(j - 1), "0.000")
                    End If
                Next

            Next

        End With

        '有効層厚 COL2だけどする
        With AeC_GRIDU_LT
            ' This second grid has two columns and two rows: column 0 holds the labels, column 1
            ' holds the total and the difference for the thickness column, and UpdateLT fills it.
            .Rows.Clear()
            .Columns.Clear()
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
            ' The selection colours match the normal colours so that selecting a cell does not
            ' hide the blue or red result colour.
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

        ' This runs once here, because LoadFlag suppresses the per-cell recalculation and the
        ' total grid only exists from this point on.
        UpdateLT()

        '層数を1つ表示 層厚列を表示（２段可の場合
        If SLB.U.SlTSw=0 Then
            ' With five columns the range 2 To ColumnCount-4 is 2 To 1 and is empty, so the two
            ' branches differ only in the header text.
            AeC_GRIDU_NZ.Columns(1).HeaderCell.Value="層厚" + vbCrLf + "(m)"
            For i As Integer=2 To AeC_GRIDU_NZ.ColumnCount - 4
                AeC_GRIDU_NZ.Columns(i).Visible=False
                AeC_GRIDU_LT.Columns(i).Visible=False
            Next
        Else
            AeC_GRIDU_NZ.Columns(1).HeaderCell.Value="層厚A" + vbCrLf + "(m)"
            For i As Integer=2 To AeC_GRIDU_NZ.ColumnCount - 4
                AeC_GRIDU_NZ.Columns(i).Visible=True
                AeC_GRIDU_LT.Columns(i).Visible=True
            Next
        End If

        ' From here on, any cell change in the layer grid recalculates the totals.
        LoadFlag=False

    End Sub

    ''' <summary>
    ''' 擁壁の裏込め材パラメータ転送 コントロール⇒データ
    ''' </summary>
    ''' <param name="SLB"></param>
    ''' <remarks></remarks>
    Public Sub ControlToData_U(ByRef SLB As SLBlock)
        ' The NZ list is rebuilt from scratch from the first AEC_RowCount rows, which replaces any
        ' earlier entries and their SlT lists.
        With AeC_GRIDU_NZ
            '*U
            SLB.U.NZ.Clear()
            For i As Integer=0 To .AEC_RowCount - 1
                SLB.U.NZ.Add(New NakaUraZai)
                For j As Integer=0 To .ColumnCount - 1
                    If j=0 Then
                        SLB.U.NZ(i).Name=CType(.Item(j, i).Value, String)
                    ElseIf j=.ColumnCount - 3 Then
                        ' The colour is taken from the swatch style set by the load or the colour
                        ' dialog, not from the cell value, which stays empty.
                        SLB.U.NZ(i).R=.Item(j, i).Style.BackColor.R
                        SLB.U.NZ(i).G=.Item(j, i).Style.BackColor.G
                        SLB.U.NZ(i).B=.Item(j, i).Style.BackColor.B
                    ElseIf j=.ColumnCount - 2 Then
                    ElseIf j=.ColumnCount - 1 Then
                        ' An unchecked box stores A=1 and a checked one stores 0.5, which is the
                        ' same mapping DataToControl_U reads.
                        If .Item(j, i).Value=False Then
                            SLB.U.NZ(i).A=1
                        Else
                            SLB.U.NZ(i).A=0.5
                        End If
                    Else
                        ' Each visible thickness column adds one SlT value in column order.
                        ' Double.Parse throws on an empty or non-numeric cell, which is why
                        ' CellEndEdit fills blanks with "0.000".
                        SLB.U.NZ(i).SlT.Add(Double.Parse(.Item(j, i).Value))
                    End If
                Next
            Next

        End With
    End Sub

    ''' <summary>
    ''' Only when NZ is empty, this seeds five entries, one per grid row, each with a single zero
    ''' thickness, so DataToControl_U has an SlT(0) to show.
    ''' </summary>
    Public Sub MakeUra(ByRef SLB As SLBlock)
        If SLB.U.NZ.Count=0 Then
            SLB.U.NZ.Clear()
            For i As Integer=0 To 4
                SLB.U.NZ.Add(New NakaUraZai)
                SLB.U.NZ(i).SlT.Add(0) '＊初期層
            Next
        End If
    End Sub

    ''' <summary>
    ''' 層厚が変わった時に有効層厚出力を更新
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub AeC_GRIDU_NZ_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles AeC_GRIDU_NZ.CellEndEdit
        '*U
        With AeC_GRIDU_NZ
            ' A thickness cell left blank after editing becomes "0.000", so saving can parse it
            ' and the total treats it as zero.
            For j As Integer=1 To .ColumnCount - 4
                If .Item(j, e.RowIndex).Value=Nothing Then
                    .Item(j, e.RowIndex).Value=Format(0, "0.000")
                End If
            Next
        End With
        '*LT
        UpdateLT()

    End Sub

    Private Sub AeC_GRIDU_NZ_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles AeC_GRIDU_NZ.CellValueChanged
        ' During DataToControl_U the flag is set, so the explicit UpdateLT call at the end does
        ' the recalculation once instead.
        If LoadFlag Then Exit Sub
        UpdateLT()
    End Sub

    ''' <summary>
    ''' LT更新
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdateLT()
        Dim Lsum As Double=0
        ' L is the target thickness, parsed from the padded, three-decimal label text written by
        ' DataToControl_U.
        Dim L As Double=Double.Parse(LabelU_LTN.Text)
        With AeC_GRIDU_LT
            .Item(0, 0).Value="層厚合計"
            .Item(0, 1).Value="層厚差"
            For j As Integer=1 To .ColumnCount - 1
                Lsum=0
                ' All five grid rows are summed, not just AEC_RowCount, and only rows with a
                ' numeric value add to the total.
                For i As Integer=0 To AeC_GRIDU_NZ.RowCount - 1
                    ' Cells equal to an empty string are skipped, and anything IsNumeric rejects
                    ' also adds nothing.
                    If AeC_GRIDU_NZ.Item(j, i).Value="" Then
                    ElseIf IsNumeric(AeC_GRIDU_NZ.Item(j, i).Value) Then
                        Lsum+=Double.Parse(AeC_GRIDU_NZ.Item(j, i).Value)
                    End If
                Next
                .Item(j, 0).Value=Format(Lsum, "0.000")
                .Item(j, 1).Value=Format(Lsum - L, "0.000")
                ' Example: 1.000 + 1.246 = 2.246 against L = 2.246 gives a difference of 0.000,
                ' shown in blue; any gap of 0.00001 or more is shown in red. The tolerance absorbs
                ' floating-point rounding in the sum.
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
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub AeC_GRIDU_NZ_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles AeC_GRIDU_NZ.CellContentClick
        With AeC_GRIDU_NZ
            ' This reacts only to the button column and to data rows; RowIndex -1 is the header
            ' row.
            If e.ColumnIndex=.ColumnCount - 2 AndAlso e.RowIndex >= 0 Then
                Dim ColorDialog1 As New ColorDialog
                ColorDialog1.CustomColors=New Integer() {CalTool.RGBToIntBGR(221, 221, 221), CalTool.RGBToIntBGR(192, 192, 192), CalTool.RGBToIntBGR(198, 89, 17), CalTool.RGBToIntBGR(10, 192, 192),
                    CalTool.RGBToIntBGR(255, 230, 153), CalTool.RGBToIntBGR(237, 125, 29), CalTool.RGBToIntBGR(248, 203, 173), CalTool.RGBToIntBGR(255, 192, 0), CalTool.RGBToIntBGR(198, 89, 17)}
                ColorDialog1.FullOpen=True
                ' The colour being edited lives in the swatch column just to the left of the
                ' button, and the dialog opens on that cell's current colour.
                ColorDialog1.Color=.Item(e.ColumnIndex - 1, e.RowIndex).Style.BackColor
                If ColorDialog1.ShowDialog()=DialogResult.OK Then
                    ' All four style colours are set so the swatch stays a solid block, matching
                    ' how DataToControl_U paints it.
                    .Item(e.ColumnIndex - 1, e.RowIndex).Style.BackColor=ColorDialog1.Color
                    .Item(e.ColumnIndex - 1, e.RowIndex).Style.ForeColor=ColorDialog1.Color
                    .Item(e.ColumnIndex - 1, e.RowIndex).Style.SelectionBackColor=ColorDialog1.Color
                    .Item(e.ColumnIndex - 1, e.RowIndex).Style.SelectionForeColor=ColorDialog1.Color
                End If
            End If
        End With

    End Sub

    Private Sub AeC_GRIDU_NZ_CellMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles AeC_GRIDU_NZ.CellMouseClick
        With AeC_GRIDU_NZ
            ' A click on the transparency column flips its value by hand and updates the
            ' light-green tint, using the same mapping as DataToControl_U.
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

    Private Sub TextBox_Enter_U(sender As Object, e As EventArgs) Handles AeC_GRIDU_NZ.MouseEnter, AeC_GRIDU_NZ.Enter
        ' Entering or hovering over the layer grid shows one shared prompt for the name and
        ' thickness cells.
        If sender Is AeC_GRIDU_NZ Then
            LabelU_m.Text="名称、層厚を入力してください。"
        End If
    End Sub


#End Region

End Class
