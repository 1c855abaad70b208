' Moves the inner-fill layer list of a caisson between the data structure and two grids on this
' form, and keeps a running check of layer totals. DataToControl_N builds the editable layer grid
' AeC_GRIDN_NZ with one name column, nB thickness columns, a colour swatch, a colour button and a
' hidden check column. It then builds the read-only summary grid AeC_GRIDN_LT and calls UpdateLT.
' ControlToData_N reads the layer grid back into C.N.NZ. The shared LoadFlag keeps value-change
' events quiet while DataToControl_N fills the grid. SlTSw picks between one thickness shared by
' every bulkhead (0) and one thickness per bulkhead (1).
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports As_CustomControl

Partial Public Class CaissonForm
    Inherits System.Windows.Forms.Form

    ''' <summary>中央詰の材料及び体積のデータを表示に反映させる</summary>
    ''' <param name="C">中央詰の材料及び体積データを含む構造体</param>
    Public Sub DataToControl_N(ByVal C As Caisson)

        ' Set before any cell is filled so that AeC_GRIDN_NZ_CellValueChanged skips UpdateLT while
        ' the summary grid is still the old one or empty; it is cleared at the end.
        LoadFlag = True

        ' This label holds the target height that UpdateLT parses back as HK and compares each
        ' column total against. For example, H = 12.5 and Bp = 2.5 show as "10.000".
        LabelN_LTN.Text = Format(C.CK.H - C.CK.Bp, "0.000").PadRight(10)

        With AeC_GRIDN_NZ
            .Rows.Clear()
            .Columns.Clear()
            ' The column layout is fixed from here on: 0 is the name, 1..nB are thicknesses, nB+1
            ' is the colour swatch, nB+2 is the colour button and nB+3 is the transparency check.
            ' Every loop below relies on these offsets from ColumnCount.
            .ColumnCount = C.CS.nB + 4
            .AEC_RowCount = C.N.NZ.Count
            ' The grid always has five visible rows, while AEC_RowCount holds how many of them
            ' carry layer data.
            .RowCount = 5

            'Buttonの設置
            .Set_GridofCol_Button(.ColumnCount - 2)
            .Set_GridofCol_CheckBox(.ColumnCount - 1)
            .Set_GridCol_Chk_FlatStyle(.ColumnCount - 1, FlatStyle.Flat)

            .TopLeftHeaderCell.Value = ""
            .Columns(0).HeaderCell.Value = "名称"
            For i As Integer = 1 To .ColumnCount - 4
                .Columns(i).HeaderCell.Value = "層厚" & vbCrLf & "(m)"
            Next
            .Columns(.ColumnCount - 3).HeaderCell.Value = "カラー"
            .Columns(.ColumnCount - 2).HeaderCell.Value = "カラー" & vbCrLf & "設定"
            .Columns(.ColumnCount - 1).HeaderCell.Value = "半透明化"
            ' The transparency column is hidden, but it is still filled and read so that each
            ' layer's A value survives a round trip.
            .Columns(.ColumnCount - 1).Visible = False

            For i As Integer = 1 To .ColumnCount - 4
                .Set_KetaMoji(i, "0.000", True)
            Next
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .RowHeadersWidth = 90
            .Columns(0).Width = 120
            For i As Integer = 1 To .ColumnCount - 1
                .Columns(i).Width = 70
            Next
            .ColumnHeadersHeight = 38
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(.ColumnCount - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .AEC_LineMenuFlag = True
            .AEC_LineNoFlag = True
            .AEC_EnterFlg = True
            .AEC_Cell_EditFlg = False
            .AEC_Cell_Col_Flg = False
            .AEC_ReadOnly_Skip_Flg = True
            For i As Integer = 0 To .RowCount - 1
                For j As Integer = 0 To .ColumnCount - 1
                    .AEC_Cell_ReadOnly(j, i) = False
                    ' Rows whose index is greater than AEC_RowCount are locked. With 3 layers,
                    ' rows 4 and up are locked while row 3 stays editable.
                    If i > .AEC_RowCount Then
                        .Item(j, i).ReadOnly = True
                    End If
                    If j = .ColumnCount - 1 Then
                        .AEC_Cell_ReadOnly(j, i) = True
                        .Item(j, i).ReadOnly = True
                    ElseIf j = .ColumnCount - 2 Then
                        .AEC_Cell_ReadOnly(j, i) = True
                        .Item(j, i).ReadOnly = True
                    ElseIf j = .ColumnCount - 3 Then
                        .AEC_Cell_ReadOnly(j, i) = True
                        .Item(j, i).ReadOnly = True
                        ' Every swatch starts white on white so that unused rows show a blank
                        ' cell. Data rows get their real colour in the next loop.
                        .Item(j, i).Style.BackColor = Color.FromArgb(255, 255, 255)
                        .Item(j, i).Style.ForeColor = Color.FromArgb(255, 255, 255)
                        .Item(j, i).Style.SelectionBackColor = Color.FromArgb(255, 255, 255)
                        .Item(j, i).Style.SelectionForeColor = Color.FromArgb(255, 255, 255)
                    End If


                Next
            Next
            For i As Integer = 0 To .RowCount - 1
                .Rows(i).Height = 20
            Next

            For i As Integer = 0 To .AEC_RowCount - 1
                .Rows(i).HeaderCell.Value = (i + 1)
                For j As Integer = 0 To .ColumnCount - 1
                    If j = 0 Then
                        .Item(j, i).Value = C.N.NZ(i).Name
                    ElseIf j = .ColumnCount - 3 Then
                        .Item(j, i).Value = ""
                        ' Fore and selection colours are set to the same colour as the background
                        ' so the cell shows only a solid block of colour, even when selected.
                        .Item(j, i).Style.BackColor = Color.FromArgb(C.N.NZ(i).R, C.N.NZ(i).G, C.N.NZ(i).B)
                        .Item(j, i).Style.ForeColor = Color.FromArgb(C.N.NZ(i).R, C.N.NZ(i).G, C.N.NZ(i).B)
                        .Item(j, i).Style.SelectionBackColor = Color.FromArgb(C.N.NZ(i).R, C.N.NZ(i).G, C.N.NZ(i).B)
                        .Item(j, i).Style.SelectionForeColor = Color.FromArgb(C.N.NZ(i).R, C.N.NZ(i).G, C.N.NZ(i).B)

                    ElseIf j = .ColumnCount - 2 Then
                        'updata中
                    ElseIf j = .ColumnCount - 1 Then
                        ' An alpha of 1 shows as unchecked with the default background. Any other
                        ' alpha shows as checked and green, and ControlToData_N writes a checked
                        ' row back as 0.5.
                        If C.N.NZ(i).A = 1 Then
                            .Item(j, i).Value = False
                            .Item(j, i).Style.BackColor = .DefaultCellStyle.BackColor
                            .Item(j, i).Style.SelectionBackColor = .DefaultCellStyle.BackColor
                        Else
                            .Item(j, i).Value = True
                            .Item(j, i).Style.BackColor = Color.LightGreen
                            .Item(j, i).Style.SelectionBackColor = Color.LightGreen
                        End If
                    Else
                        ' Thickness column j maps to SlT(j - 1). Every layer must have at least nB
                        ' entries in SlT.
                        .Item(j, i).Value = Format(C.N.NZ(i).SlT(j - 1), "0.000")
                    End If
                Next
            Next
        End With

        With AeC_GRIDN_LT
            .Rows.Clear()
            .Columns.Clear()
            ' The summary grid mirrors columns 0..nB of the layer grid, so column i here is the
            ' total for thickness column i there.
            .ColumnCount = C.CS.nB + 1
            .AEC_RowCount = 2
            .RowCount = 2
            .ColumnHeadersVisible = False
            For i As Integer = 1 To .ColumnCount - 1
                .Set_KetaMoji(i, "0.000", True)
            Next
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .RowHeadersWidth = 90
            .Columns(0).Width = 120
            For i As Integer = 1 To .ColumnCount - 1
                .Columns(i).Width = 70
            Next
            .ColumnHeadersHeight = 38
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Selection colours are set equal to the normal colours so that clicking the read-only
            ' summary does not hide the red and blue text set by UpdateLT.
            .DefaultCellStyle.SelectionBackColor = .DefaultCellStyle.BackColor
            .DefaultCellStyle.SelectionForeColor = .DefaultCellStyle.ForeColor
            .AEC_LineMenuFlag = False
            .AEC_LineNoFlag = False
            .AEC_EnterFlg = False
            .ReadOnly = True
            For i As Integer = 0 To .RowCount - 1
                .Rows(i).Height = 20
            Next
        End With

        ' Called explicitly once both grids exist, because LoadFlag suppressed the recalculation
        ' during filling.
        UpdateLT()

        ' This visibility block repeats RadioButtonN_SlTSw_CheckedChanged. It hides or shows the
        ' same columns in both grids so that the total columns stay aligned with the thickness
        ' columns.
        If AeC_GRIDN_NZ.ColumnCount <= 1 Then
            '何もしない
        ElseIf C.N.SlTSw = 0 Then
            RadioButtonN_SlTSw0.Checked = True
            AeC_GRIDN_NZ.Columns(1).HeaderCell.Value = "層厚" & vbCrLf & "(m)"
            For i As Integer = 2 To AeC_GRIDN_NZ.ColumnCount - 4
                AeC_GRIDN_NZ.Columns(i).Visible = False
                AeC_GRIDN_LT.Columns(i).Visible = False
            Next
            PictureBoxN_1.BackgroundImage = My.Resources._05CN1
        Else
            RadioButtonN_SlTSw1.Checked = True
            AeC_GRIDN_NZ.Columns(1).HeaderCell.Value = "層厚A" & vbCrLf & "(m)"
            For i As Integer = 2 To AeC_GRIDN_NZ.ColumnCount - 4
                AeC_GRIDN_NZ.Columns(i).Visible = True
                AeC_GRIDN_LT.Columns(i).Visible = True
            Next
            PictureBoxN_1.BackgroundImage = My.Resources._05CN2
        End If
        LoadFlag = False
    End Sub

    ''' <summary>画面から中央詰の材料及び体積データを読み込む</summary>
    ''' <param name="C">中央詰の材料及び体積データを含む構造体</param>
    Public Sub ControlToData_N(ByRef C As Caisson)
        If RadioButtonN_SlTSw0.Checked Then
            C.N.SlTSw = 0
        Else
            C.N.SlTSw = 1
        End If
        With AeC_GRIDN_NZ
            '名称、色、中詰層層厚の読み込み
            C.N.NZ.Clear()
            ' The layer list is rebuilt from scratch, one entry per data row. Blank rows beyond
            ' AEC_RowCount are ignored.
            For i As Integer = 0 To .AEC_RowCount - 1
                C.N.NZ.Add(New NakaUraZai)
                For j As Integer = 0 To .ColumnCount - 1
                    If j = 0 Then
                        C.N.NZ(i).Name = .Item(j, i).Value
                    ElseIf j = .ColumnCount - 3 Then '色
                        C.N.NZ(i).R = .Item(j, i).Style.BackColor.R
                        C.N.NZ(i).G = .Item(j, i).Style.BackColor.G
                        C.N.NZ(i).B = .Item(j, i).Style.BackColor.B
                    ElseIf j = .ColumnCount - 2 Then
                        'updata中
                    ElseIf j = .ColumnCount - 1 Then
                        ' Checkbox values are compared loosely because Option Strict is off. An
                        ' unchecked cell gives full opacity and a checked cell gives 0.5.
                        If .Item(j, i).Value = False Then
                            C.N.NZ(i).A = 1
                        Else
                            C.N.NZ(i).A = 0.5
                        End If
                    ElseIf C.N.SlTSw = 0 Then
                        ' Double.Parse throws if a thickness cell is empty or not numeric.
                        ' AeC_GRIDN_NZ_CellEndEdit refills empty cells with "0.000".
                        C.N.NZ(i).SlT.Add(Double.Parse(CStr(.Item(1, i).Value)))
                    Else
                        C.N.NZ(i).SlT.Add(Double.Parse(CStr(.Item(j, i).Value)))
                    End If
                Next
            Next
        End With
    End Sub

    ''' <summary>中央詰(隔壁毎の材料、層厚設定)の段数を更新</summary>
    ''' <param name="C">該当のカイソン＆地盤情報</param>
    Public Sub UpdateNaka(ByRef C As Caisson)
        ' The new bulkhead count comes from the text box, while the old one is C.CS.nB. This
        ' method reads C.CS.nB but does not change it.
        Dim new_nB As Integer = Integer.Parse(As_TextBoxS_nB.Text)
        Dim old_nB As Integer = C.CS.nB
        If new_nB = old_nB Then
            Exit Sub
        End If

        If new_nB > old_nB Then
            For i As Integer = 0 To C.N.NZ.Count - 1
                For j As Integer = old_nB To new_nB - 1
                    ' Added slots copy the first thickness in shared mode so that all entries stay
                    ' equal, and start at 0.0 in per-bulkhead mode. For example, going from 3 to 5
                    ' bulkheads adds two slots to each layer.
                    If C.N.SlTSw = 0 Then
                        C.N.NZ(i).SlT.Add(C.N.NZ(i).SlT(0))
                    Else
                        C.N.NZ(i).SlT.Add(0.0)
                    End If
                Next
            Next
        ElseIf new_nB < old_nB Then
            For i As Integer = 0 To C.N.NZ.Count - 1
                For j As Integer = 0 To old_nB - new_nB - 1
                    ' Slots are removed from the end. The count check stops an empty list from
                    ' being indexed.
                    If C.N.NZ(i).SlT.Count > 0 Then
                        C.N.NZ(i).SlT.RemoveAt(C.N.NZ(i).SlT.Count - 1)
                    End If
                Next
            Next
        End If

    End Sub

    Private Sub RadioButtonN_SlTSw_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonN_SlTSw1.CheckedChanged, RadioButtonN_SlTSw0.CheckedChanged
        With AeC_GRIDN_NZ
            ' A grid with at most one column has not been built yet, so there is nothing to hide
            ' or show.
            If .ColumnCount <= 1 Then
                '何もしない
            ElseIf RadioButtonN_SlTSw0.Checked Then
                .Columns(1).HeaderCell.Value = "層厚" & vbCrLf & "(m)"

                ' Columns 2..nB are the per-bulkhead thicknesses. In shared mode only column 1
                ' stays visible, and its header drops the "A" suffix.
                For i As Integer = 2 To .ColumnCount - 4
                    .Columns(i).Visible = False
                    AeC_GRIDN_LT.Columns(i).Visible = False
                Next
                PictureBoxN_1.BackgroundImage = My.Resources._05CN1
            Else
                .Columns(1).HeaderCell.Value = "層厚A" & vbCrLf & "(m)"

                For i As Integer = 2 To .ColumnCount - 4
                    .Columns(i).Visible = True
                    AeC_GRIDN_LT.Columns(i).Visible = True
                Next
                PictureBoxN_1.BackgroundImage = My.Resources._05CN2
            End If
        End With

    End Sub

    Private Sub AeC_GRIDN_NZ_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles AeC_GRIDN_NZ.CellEndEdit
        With AeC_GRIDN_NZ
            For j As Integer = 1 To .ColumnCount - 4
                ' Every thickness cell in the edited row that was left empty is filled with
                ' "0.000", so later parsing and totals always find a number.
                If .Item(j, e.RowIndex).Value = Nothing Then
                    .Item(j, e.RowIndex).Value = Format(0, "0.000")
                End If
            Next
        End With

        UpdateLT()
    End Sub

    Private Sub AeC_GRIDN_NZ_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles AeC_GRIDN_NZ.CellValueChanged
        ' Skipped while DataToControl_N is filling the grid. Without this guard, UpdateLT would
        ' run against a summary grid that has not been rebuilt yet.
        If LoadFlag Then
            Exit Sub
        End If
        UpdateLT()
    End Sub

    ''' <summary>
    ''' For each thickness column, sums every row of the layer grid, including blank trailing rows.
    ''' Empty and non-numeric cells are skipped. Row 0 gets the total and row 1 gets the total minus
    ''' HK. A difference within 0.00001 is shown in blue and any other difference in red. For
    ''' example, with HK = 10.000, layers of 4 and 6 give a difference of 0.000 in blue, while 4 and
    ''' 5 give -1.000 in red.
    ''' </summary>
    Public Sub UpdateLT()
        Dim value_LT As Double = 0.0
        ' HK is re-read from the label text that DataToControl_N wrote. The label's trailing
        ' padding is whitespace, which the default parse accepts.
        Dim HK As Double = Double.Parse(LabelN_LTN.Text)

        With AeC_GRIDN_LT
            .Item(0, 0).Value = "層厚合計"
            .Item(0, 1).Value = "層厚差"
            For i As Integer = 1 To .ColumnCount - 1
                value_LT = 0.0
                For j As Integer = 0 To AeC_GRIDN_NZ.RowCount - 1
                    ' Empty cells are compared loosely with "" because Option Strict is off, so
                    ' they add nothing to the total.
                    If AeC_GRIDN_NZ.Item(i, j).Value = "" Then

                    ElseIf IsNumeric(AeC_GRIDN_NZ.Item(i, j).Value) Then
                        value_LT = value_LT + Double.Parse(CStr(AeC_GRIDN_NZ.Item(i, j).Value))
                    End If
                Next
                .Item(i, 0).Value = Format(value_LT, "0.000")
                .Item(i, 1).Value = Format(value_LT - HK, "0.000")
                If Math.Abs(value_LT - HK) < 0.00001 Then
                    .Item(i, 1).Style.ForeColor = Color.Blue
                    .Item(i, 1).Style.SelectionForeColor = Color.Blue
                Else
                    .Item(i, 1).Style.ForeColor = Color.Red
                    .Item(i, 1).Style.SelectionForeColor = Color.Red
                End If
            Next
        End With

    End Sub

    Private Sub AeC_GRIDN_NZ_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles AeC_GRIDN_NZ.CellContentClick
        With AeC_GRIDN_NZ
            ' Only the button column opens the dialog. The swatch it edits is the column directly
            ' to its left.
            If e.ColumnIndex = .ColumnCount - 2 AndAlso e.RowIndex >= 0 Then
                Dim cd As New ColorDialog()
                ' ColorDialog.CustomColors takes integers in BGR order, so the preset colours are
                ' converted with CalTool.RGBToIntBGR.
                cd.CustomColors = New Integer() {CalTool.RGBToIntBGR(221, 221, 221), CalTool.RGBToIntBGR(192, 192, 192), CalTool.RGBToIntBGR(198, 89, 17), CalTool.RGBToIntBGR(10, 192, 192), CalTool.RGBToIntBGR(255, 230, 153), CalTool.RGBToIntBGR(237, 125, 29), CalTool.RGBToIntBGR(248, 203, 173), CalTool.RGBToIntBGR(255, 192, 0), CalTool.RGBToIntBGR(198, 89, 17)}
                cd.FullOpen = True
                cd.Color = .Item(e.ColumnIndex - 1, e.RowIndex).Style.BackColor ' デフォルトで選択されている色
                If cd.ShowDialog() = DialogResult.OK Then
                    ' All four colours are set to the chosen colour so the swatch stays a solid
                    ' block. ControlToData_N later reads only BackColor as the layer colour.
                    .Item(e.ColumnIndex - 1, e.RowIndex).Style.BackColor = cd.Color
                    .Item(e.ColumnIndex - 1, e.RowIndex).Style.ForeColor = cd.Color
                    .Item(e.ColumnIndex - 1, e.RowIndex).Style.SelectionBackColor = cd.Color
                    .Item(e.ColumnIndex - 1, e.RowIndex).Style.SelectionForeColor = cd.Color

                End If
            ElseIf e.ColumnIndex = .ColumnCount - 1 Then
                'そのまま
            Else
                Dim i = e.ColumnIndex
            End If
        End With
    End Sub

    Private Sub AeC_GRIDN_NZ_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles AeC_GRIDN_NZ.CellMouseClick
        With AeC_GRIDN_NZ
            ' The check column is read-only, so its value is flipped here by hand. The green
            ' background marks a checked row in the same way as in DataToControl_N.
            If e.ColumnIndex = .ColumnCount - 1 Then
                If .Item(e.ColumnIndex, e.RowIndex).Value = True Then
                    .Item(e.ColumnIndex, e.RowIndex).Value = False
                    .Item(e.ColumnIndex, e.RowIndex).Style.BackColor = .DefaultCellStyle.BackColor
                    .Item(e.ColumnIndex, e.RowIndex).Style.SelectionBackColor = .DefaultCellStyle.BackColor
                Else
                    .Item(e.ColumnIndex, e.RowIndex).Value = True
                    .Item(e.ColumnIndex, e.RowIndex).Style.BackColor = Color.LightGreen
                    .Item(e.ColumnIndex, e.RowIndex).Style.SelectionBackColor = Color.LightGreen
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Shows guidance in LabelN_m when the mouse or focus reaches the layer grid or either
    ''' thickness-mode radio button.
    ''' </summary>
    Private Sub TextBox_Enter_N(sender As Object, e As EventArgs) Handles RadioButtonN_SlTSw1.MouseEnter, RadioButtonN_SlTSw1.Enter, RadioButtonN_SlTSw0.MouseEnter, RadioButtonN_SlTSw0.Enter, AeC_GRIDN_NZ.MouseEnter, AeC_GRIDN_NZ.Enter
        If sender Is AeC_GRIDN_NZ Then
            LabelN_m.Text = "名称、層厚を入力してください。"
        ElseIf sender Is RadioButtonN_SlTSw0 Then
            LabelN_m.Text = "中詰材の層厚が隔壁共通か、隔壁毎に設定か選択してください。"
        ElseIf sender Is RadioButtonN_SlTSw1 Then
            LabelN_m.Text = "中詰材の層厚が隔壁共通か、隔壁毎に設定か選択してください。"
        End If


    End Sub


End Class
