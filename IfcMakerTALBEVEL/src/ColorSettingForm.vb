''' <summary>
''' Lets the user edit two tables of nine entries each, DColor.cs.Body and DColor.cs.NakaUra, in two
''' grids with the same layout; each entry holds a name, a unit weight and an R, G, B colour. Load
''' copies the entries into the grids and records each grid's editable cells. An R, G or B edit is
''' clamped and repaints the row's swatch, and the palette button opens a ColorDialog that starts at
''' the row's colour. Enter and Tab set a flag that CellEnter reads to hop over read-only cells,
''' using the recorded cell lists. OK checks every unit weight before copying the grids back and
''' setting cFlag to 0, Cancel only sets cFlag to 1, and both close the form.
''' </summary>
Public Class ColorSettingForm
    ''' <summary>
    ''' Tables being edited: Load reads Body and NakaUra from DColor.cs, and only Button_OK_Click
    ''' writes grid values back into them.
    ''' </summary>
    Public DColor As Color_Root
    ''' <summary>
    ''' Outcome code set just before the form closes: 0 after OK has written the grids back, 1 after
    ''' Cancel.
    ''' </summary>
    Public cFlag As Integer
    ''' <summary>
    ''' Column and row of the cell most recently entered in either grid. AeC_GRID_CellEnter sets
    ''' them and KeyMoveCell reads them as the point to move on from.
    ''' </summary>
    Private CIndex As Integer
    Private RIndex As Integer
    ''' <summary>
    ''' Editable cells of AeC_GRID_B in row-major order, filled once in Load. KeyMoveCell walks this
    ''' list to find the cell after a read-only one, and wraps to its first element when none comes
    ''' after.
    ''' </summary>
    Private CellListB As List(Of DataGridViewCell)
    ''' <summary>
    ''' Same list for AeC_GRID_NU, built the same way.
    ''' </summary>
    Private CellListNU As List(Of DataGridViewCell)
    ''' <summary>
    ''' 1 when the last key, or the last edit committed without the mouse, was Enter or Tab. The
    ''' next CellEnter consumes it and resets it to 0.
    ''' </summary>
    Private EnterTabFlag As Integer
    ''' <summary>
    ''' Takes the tables to edit. InitializeComponent runs first so that the grids exist before Load
    ''' fills them.
    ''' </summary>
    Public Sub New(_DColor As Color_Root)
        InitializeComponent()
        ''引数を受け取る---
        DColor = _DColor
        '-----
    End Sub
    ''' <summary>
    ''' Builds both grids the same way: Body goes into AeC_GRID_B and NakaUra into AeC_GRID_NU. Each
    ''' source array needs at least nine entries, with R, G and B in 0 to 255, because
    ''' Color.FromArgb throws outside that range. Read-only flags are set before the fill loop
    ''' because the loop keeps only cells whose ReadOnly is False. A cell reports ReadOnly True when
    ''' its column is read-only, so cells in columns 0, 5 and 6 never enter the lists.
    ''' </summary>
    Private Sub ColorSettingForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim j As Integer
        Dim i As Integer
        With Me.AeC_GRID_B
            'グリッドのクリア
            .Rows.Clear()
            .Columns.Clear()
            '列数の設定
            Me.AeC_GRID_B.ColumnCount = 7
            ' The fill loop below runs up to AEC_RowCount, so this value must match RowCount and
            ' the nine entries read from each array.
            .AEC_RowCount = 9
            '行数の設定
            Me.AeC_GRID_B.RowCount = 9
            .Set_GridofCol_Button(Me.AeC_GRID_B.ColumnCount - 1)
            'セルテキストの設定
            Me.AeC_GRID_B.TopLeftHeaderCell.Value = ""
            Me.AeC_GRID_B.Columns(0).HeaderCell.Value = "名称"
            Me.AeC_GRID_B.Columns(1).HeaderCell.Value = "単重" + vbCrLf + "(kN/m3)"
            Me.AeC_GRID_B.Columns(2).HeaderCell.Value = "R"
            Me.AeC_GRID_B.Columns(3).HeaderCell.Value = "G"
            Me.AeC_GRID_B.Columns(4).HeaderCell.Value = "B"
            Me.AeC_GRID_B.Columns(5).HeaderCell.Value = "色"
            Me.AeC_GRID_B.Columns(6).HeaderCell.Value = "パレット"
            .Set_KetaMoji(1, "0.000", True)
            ' ColumnCount - 2 is 5, so columns 2 to 5 get the whole-number format that matches
            ' Format(..., "0") in the fill loop. Column 1 keeps three decimals.
            For j = 2 To Me.AeC_GRID_B.ColumnCount - 2
                .Set_KetaMoji(j, "0", True)
            Next
            '行ヘッダ、列ヘッダのセルスタイルの設定
            Me.AeC_GRID_B.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            Me.AeC_GRID_B.RowHeadersWidth = 90
            Me.AeC_GRID_B.RowHeadersVisible = False
            Me.AeC_GRID_B.Columns(0).Width = 120
            For j = 1 To Me.AeC_GRID_B.ColumnCount - 1
                Me.AeC_GRID_B.Columns(j).Width = 70
            Next
            Me.AeC_GRID_B.ColumnHeadersHeight = 38
            Me.AeC_GRID_B.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            Me.AeC_GRID_B.RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.AeC_GRID_B.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.AeC_GRID_B.Columns(Me.AeC_GRID_B.ColumnCount - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AEC_LineMenuFlag = False
            .AEC_LineNoFlag = False
            .AEC_EnterFlg = False                    ' Enter="tab"

            .AEC_Cell_EditFlg = False               ' Cell編集フラグ
            .AEC_Cell_Col_Flg = False               ' Cell列色フラグ

            .AEC_Txt_Enb_Change = 0                 ' Txt Introの表示タイプ(0:そのまま　1:○にする　2:●にする)

            '読み取り専用セルの背景色・文字色
            Me.AeC_GRID_B.Columns(0).ReadOnly = True
            '---
            Me.AeC_GRID_B.Columns(0).DefaultCellStyle.BackColor = Color.WhiteSmoke
            Me.AeC_GRID_B.Columns(0).DefaultCellStyle.SelectionBackColor = Color.WhiteSmoke
            Me.AeC_GRID_B.Columns(0).DefaultCellStyle.SelectionForeColor = Color.Black

            ' The grid indexer is (column, row), so this locks the unit weight of rows 0 to 3
            ' only; rows 4 to 8 keep an editable weight.
            For j = 0 To 3
                Me.AeC_GRID_B(1, j).ReadOnly = True
                Me.AeC_GRID_B(1, j).Style.BackColor = Color.WhiteSmoke
                Me.AeC_GRID_B(1, j).Style.SelectionBackColor = Color.WhiteSmoke
                Me.AeC_GRID_B(1, j).Style.SelectionForeColor = Color.Black
            Next

            Me.AeC_GRID_B.Columns(5).ReadOnly = True
            Me.AeC_GRID_B.Columns(6).ReadOnly = True
            For j = 0 To Me.AeC_GRID_B.RowCount - 1
                Me.AeC_GRID_B.Rows(j).Height = 25
            Next
            'セル列挙
            CellListB = New List(Of DataGridViewCell)
            'グリッド描画
            For i = 0 To .AEC_RowCount - 1
                Me.AeC_GRID_B.Rows(i).HeaderCell.Value = i + 1
                For j = 0 To Me.AeC_GRID_B.ColumnCount - 1
                    Select Case j
                        Case 0
                            Me.AeC_GRID_B(j, i).Value = DColor.cs.Body(i).Name
                        Case 1
                            Me.AeC_GRID_B(j, i).Value = Format(DColor.cs.Body(i).Wt, "0.000")
                        Case 2
                            Me.AeC_GRID_B(j, i).Value = Format(DColor.cs.Body(i).R, "0")
                        Case 3
                            Me.AeC_GRID_B(j, i).Value = Format(DColor.cs.Body(i).G, "0")
                        Case 4
                            Me.AeC_GRID_B(j, i).Value = Format(DColor.cs.Body(i).B, "0")
                        ' The swatch shows no text. Its fore and selection colours equal its back
                        ' colour, so selecting the cell does not change how it looks.
                        Case 5
                            Me.AeC_GRID_B(j, i).Value = ""
                            Me.AeC_GRID_B(j, i).Style.BackColor = Color.FromArgb(DColor.cs.Body(i).R, DColor.cs.Body(i).G, DColor.cs.Body(i).B)
                            Me.AeC_GRID_B(j, i).Style.ForeColor = Color.FromArgb(DColor.cs.Body(i).R, DColor.cs.Body(i).G, DColor.cs.Body(i).B)
                            Me.AeC_GRID_B(j, i).Style.SelectionBackColor = Color.FromArgb(DColor.cs.Body(i).R, DColor.cs.Body(i).G, DColor.cs.Body(i).B)
                            Me.AeC_GRID_B(j, i).Style.SelectionForeColor = Color.FromArgb(DColor.cs.Body(i).R, DColor.cs.Body(i).G, DColor.cs.Body(i).B)
                        Case 6
                            Me.AeC_GRID_B(j, i).Value = "編集"
                    End Select
                    If Me.AeC_GRID_B(j, i).ReadOnly = False Then
                        CellListB.Add(Me.AeC_GRID_B(j, i))
                    End If
                Next
            Next
        End With
        '----
        With Me.AeC_GRID_NU
            'グリッドのクリア
            .Rows.Clear()
            .Columns.Clear()
            '列数の設定
            Me.AeC_GRID_NU.ColumnCount = 7
            .AEC_RowCount = 9
            '行数の設定
            Me.AeC_GRID_NU.RowCount = 9
            .Set_GridofCol_Button(Me.AeC_GRID_NU.ColumnCount - 1)
            'セルテキストの設定
            Me.AeC_GRID_NU.TopLeftHeaderCell.Value = ""
            Me.AeC_GRID_NU.Columns(0).HeaderCell.Value = "名称"
            Me.AeC_GRID_NU.Columns(1).HeaderCell.Value = "単重" + vbCrLf + "(kN/m3)"
            Me.AeC_GRID_NU.Columns(2).HeaderCell.Value = "R"
            Me.AeC_GRID_NU.Columns(3).HeaderCell.Value = "G"
            Me.AeC_GRID_NU.Columns(4).HeaderCell.Value = "B"
            Me.AeC_GRID_NU.Columns(5).HeaderCell.Value = "色"
            Me.AeC_GRID_NU.Columns(6).HeaderCell.Value = "パレット"
            .Set_KetaMoji(1, "0.000", True)
            For j = 2 To Me.AeC_GRID_NU.ColumnCount - 2
                .Set_KetaMoji(j, "0", True)
            Next
            '行ヘッダ、列ヘッダのセルスタイルの設定
            Me.AeC_GRID_NU.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            Me.AeC_GRID_NU.RowHeadersWidth = 90
            Me.AeC_GRID_NU.RowHeadersVisible = False
            Me.AeC_GRID_NU.Columns(0).Width = 120
            For j = 1 To Me.AeC_GRID_NU.ColumnCount - 1
                Me.AeC_GRID_NU.Columns(j).Width = 70
            Next
            Me.AeC_GRID_NU.ColumnHeadersHeight = 38
            Me.AeC_GRID_NU.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            Me.AeC_GRID_NU.RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.AeC_GRID_NU.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.AeC_GRID_NU.Columns(Me.AeC_GRID_NU.ColumnCount - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AEC_LineMenuFlag = False
            .AEC_LineNoFlag = False
            .AEC_EnterFlg = False                    ' Enter="tab"

            .AEC_Cell_EditFlg = False               ' Cell編集フラグ
            .AEC_Cell_Col_Flg = False               ' Cell列色フラグ

            .AEC_Txt_Enb_Change = 0                 ' Txt Introの表示タイプ(0:そのまま　1:○にする　2:●にする)

            '読み取り専用セルの背景色・文字色
            Me.AeC_GRID_NU.Columns(0).ReadOnly = True
            '---
            Me.AeC_GRID_NU.Columns(0).DefaultCellStyle.BackColor = Color.WhiteSmoke
            Me.AeC_GRID_NU.Columns(0).DefaultCellStyle.SelectionBackColor = Color.WhiteSmoke
            Me.AeC_GRID_NU.Columns(0).DefaultCellStyle.SelectionForeColor = Color.Black

            ' As in AeC_GRID_B, only rows 0 to 3 of the unit weight column are locked.
            For j = 0 To 3
                Me.AeC_GRID_NU(1, j).ReadOnly = True
                Me.AeC_GRID_NU(1, j).Style.BackColor = Color.WhiteSmoke
                Me.AeC_GRID_NU(1, j).Style.SelectionBackColor = Color.WhiteSmoke
                Me.AeC_GRID_NU(1, j).Style.SelectionForeColor = Color.Black
            Next
            Me.AeC_GRID_NU.Columns(5).ReadOnly = True
            Me.AeC_GRID_NU.Columns(6).ReadOnly = True
            For j = 0 To Me.AeC_GRID_NU.RowCount - 1
                Me.AeC_GRID_NU.Rows(j).Height = 25
            Next
            'セル列挙
            CellListNU = New List(Of DataGridViewCell)
            'グリッド描画
            For i = 0 To .AEC_RowCount - 1
                Me.AeC_GRID_NU.Rows(i).HeaderCell.Value = i + 1
                For j = 0 To Me.AeC_GRID_NU.ColumnCount - 1
                    Select Case j
                        Case 0
                            Me.AeC_GRID_NU(j, i).Value = DColor.cs.NakaUra(i).Name
                        Case 1
                            Me.AeC_GRID_NU(j, i).Value = Format(DColor.cs.NakaUra(i).Wt, "0.000")
                        Case 2
                            Me.AeC_GRID_NU(j, i).Value = Format(DColor.cs.NakaUra(i).R, "0")
                        Case 3
                            Me.AeC_GRID_NU(j, i).Value = Format(DColor.cs.NakaUra(i).G, "0")
                        Case 4
                            Me.AeC_GRID_NU(j, i).Value = Format(DColor.cs.NakaUra(i).B, "0")
                        Case 5
                            Me.AeC_GRID_NU(j, i).Value = ""
                            Me.AeC_GRID_NU(j, i).Style.BackColor = Color.FromArgb(DColor.cs.NakaUra(i).R, DColor.cs.NakaUra(i).G, DColor.cs.NakaUra(i).B)
                            Me.AeC_GRID_NU(j, i).Style.ForeColor = Color.FromArgb(DColor.cs.NakaUra(i).R, DColor.cs.NakaUra(i).G, DColor.cs.NakaUra(i).B)
                            Me.AeC_GRID_NU(j, i).Style.SelectionBackColor = Color.FromArgb(DColor.cs.NakaUra(i).R, DColor.cs.NakaUra(i).G, DColor.cs.NakaUra(i).B)
                            Me.AeC_GRID_NU(j, i).Style.SelectionForeColor = Color.FromArgb(DColor.cs.NakaUra(i).R, DColor.cs.NakaUra(i).G, DColor.cs.NakaUra(i).B)
                        Case 6
                            Me.AeC_GRID_NU(j, i).Value = "編集"
                    End Select
                    If Me.AeC_GRID_NU(j, i).ReadOnly = False Then
                        CellListNU.Add(Me.AeC_GRID_NU(j, i))
                    End If
                Next
            Next
        End With
        '----
    End Sub

    ''' <summary>
    ''' Opens a ColorDialog for the row whose palette button in column 6 was clicked; RowIndex -1 is
    ''' the header row and is ignored. The dialog starts at the row's current R, G and B. Only an OK
    ''' result writes the chosen channels to columns 2 to 4 and repaints the swatch in column 5;
    ''' Cancel leaves the row as it was.
    ''' </summary>
    Private Sub AeC_GRID_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles AeC_GRID_B.CellContentClick, AeC_GRID_NU.CellContentClick
        If e.ColumnIndex = 6 And e.RowIndex >= 0 Then
            Dim cd As ColorDialog = New ColorDialog
            Dim DMR, DMG, DMB As Integer
            DMR = 0
            DMG = 0
            DMB = 0
            ' CustomColors takes BGR-packed integers, hence RGBToIntBGR; the nine fixed presets
            ' fill the dialog's custom colour slots.
            cd.CustomColors = New Integer() {
            RGBToIntBGR(221, 221, 221),
            RGBToIntBGR(192, 192, 192),
            RGBToIntBGR(198, 89, 17),
            RGBToIntBGR(10, 192, 192),
            RGBToIntBGR(255, 230, 153),
            RGBToIntBGR(237, 125, 29),
            RGBToIntBGR(248, 203, 173),
            RGBToIntBGR(255, 192, 0),
            RGBToIntBGR(198, 89, 17)}
            cd.FullOpen = True
            ' Both grids share this handler, and sender decides whose cells are read and written.
            If sender Is Me.AeC_GRID_B Then
                With Me.AeC_GRID_B
                    ' Offsets are taken from column 6: -4 is R in column 2, -3 is G, -2 is B and
                    ' -1 is the swatch. A cell may hold the formatted text from Load or an integer
                    ' stored by an edit.
                    DMR = Integer.Parse(.Item(e.ColumnIndex - 4, e.RowIndex).Value)
                    DMG = Integer.Parse(.Item(e.ColumnIndex - 3, e.RowIndex).Value)
                    DMB = Integer.Parse(.Item(e.ColumnIndex - 2, e.RowIndex).Value)
                    cd.Color = Color.FromArgb(DMR, DMG, DMB)

                    '指定された色をColorDialogの初期色に設定する
                    If cd.ShowDialog() = DialogResult.OK Then
                        '選択された色を取得する
                        .Item(e.ColumnIndex - 4, e.RowIndex).Value = Convert.ToInt32(cd.Color.R)
                        .Item(e.ColumnIndex - 3, e.RowIndex).Value = Convert.ToInt32(cd.Color.G)
                        .Item(e.ColumnIndex - 2, e.RowIndex).Value = Convert.ToInt32(cd.Color.B)
                        .Item(e.ColumnIndex - 1, e.RowIndex).Style.BackColor = cd.Color
                        .Item(e.ColumnIndex - 1, e.RowIndex).Style.ForeColor = cd.Color
                        .Item(e.ColumnIndex - 1, e.RowIndex).Style.SelectionBackColor = cd.Color
                        .Item(e.ColumnIndex - 1, e.RowIndex).Style.SelectionForeColor = cd.Color
                    End If
                End With
            ElseIf sender Is Me.AeC_GRID_NU Then
                With Me.AeC_GRID_NU
                    ' Same column offsets as for AeC_GRID_B.
                    DMR = Integer.Parse(.Item(e.ColumnIndex - 4, e.RowIndex).Value)
                    DMG = Integer.Parse(.Item(e.ColumnIndex - 3, e.RowIndex).Value)
                    DMB = Integer.Parse(.Item(e.ColumnIndex - 2, e.RowIndex).Value)
                    cd.Color = Color.FromArgb(DMR, DMG, DMB)

                    '指定された色をColorDialogの初期色に設定する
                    If cd.ShowDialog() = DialogResult.OK Then
                        '選択された色を取得する
                        .Item(e.ColumnIndex - 4, e.RowIndex).Value = Convert.ToInt32(cd.Color.R)
                        .Item(e.ColumnIndex - 3, e.RowIndex).Value = Convert.ToInt32(cd.Color.G)
                        .Item(e.ColumnIndex - 2, e.RowIndex).Value = Convert.ToInt32(cd.Color.B)
                        .Item(e.ColumnIndex - 1, e.RowIndex).Style.BackColor = cd.Color
                        .Item(e.ColumnIndex - 1, e.RowIndex).Style.ForeColor = cd.Color
                        .Item(e.ColumnIndex - 1, e.RowIndex).Style.SelectionBackColor = cd.Color
                        .Item(e.ColumnIndex - 1, e.RowIndex).Style.SelectionForeColor = cd.Color
                    End If
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works in two passes. First, every unit weight in both grids must parse as a Double; the
    ''' first one that fails becomes the current cell and the handler ends with the form open and
    ''' DColor untouched, so a bad entry never leaves the tables half written. Only after that are
    ''' both grids copied back and cFlag set to 0. For example, "7.85" passes, while an empty cell
    ''' or "abc" stops the save at that cell.
    ''' </summary>
    Private Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
        Dim i As Integer
        Dim j As Integer
        Dim wt As Double
        For Each grid As As_CustomControl.AEC_GRID In {Me.AeC_GRID_B, Me.AeC_GRID_NU}
            For i = 0 To grid.RowCount - 1
                ' Convert.ToString turns a Nothing cell value into an empty string, which TryParse
                ' rejects instead of throwing.
                If Not Double.TryParse(Convert.ToString(grid.Item(1, i).Value), wt) Then
                    grid.CurrentCell = grid.Item(1, i)
                    Exit Sub
                End If
            Next
        Next
        With Me.AeC_GRID_B
            For i = 0 To .RowCount - 1
                ' ColumnCount - 3 = 4, so only columns 0 to 4 are read back; the swatch and
                ' palette columns are display only. Double.Parse and Integer.Parse use the current
                ' culture. The unit weights were checked above, and CellEndEdit keeps R, G and B
                ' integers.
                For j = 0 To .ColumnCount - 3
                    Select Case j
                        Case 0
                            DColor.cs.Body(i).Name = .Item(j, i).Value
                        Case 1
                            DColor.cs.Body(i).Wt = Double.Parse(.Item(j, i).Value)
                        Case 2
                            DColor.cs.Body(i).R = Integer.Parse(.Item(j, i).Value)
                        Case 3
                            DColor.cs.Body(i).G = Integer.Parse(.Item(j, i).Value)
                        Case 4
                            DColor.cs.Body(i).B = Integer.Parse(.Item(j, i).Value)
                    End Select
                Next
            Next
        End With
        '----
        With Me.AeC_GRID_NU
            ' Same read-back as for Body: columns 0 to 4 go into NakaUra.
            For i = 0 To .RowCount - 1
                For j = 0 To .ColumnCount - 3
                    Select Case j
                        Case 0
                            DColor.cs.NakaUra(i).Name = .Item(j, i).Value
                        Case 1
                            DColor.cs.NakaUra(i).Wt = Double.Parse(.Item(j, i).Value)
                        Case 2
                            DColor.cs.NakaUra(i).R = Integer.Parse(.Item(j, i).Value)
                        Case 3
                            DColor.cs.NakaUra(i).G = Integer.Parse(.Item(j, i).Value)
                        Case 4
                            DColor.cs.NakaUra(i).B = Integer.Parse(.Item(j, i).Value)
                    End Select
                Next
            Next
        End With
        '----

        cFlag = 0
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without copying anything back, and cFlag 1 marks the cancel. The grids' edits are
    ''' dropped.
    ''' </summary>
    Private Sub Button_C_Click(sender As Object, e As EventArgs) Handles Button_C.Click
        cFlag = 1
        Me.Close()
    End Sub

    ''' <summary>
    ''' Records the entered cell for KeyMoveCell. If Enter or Tab (EnterTabFlag 1) led into a
    ''' read-only cell, the move onward is posted with BeginInvoke. The grid does not allow
    ''' CurrentCell to be changed from inside its own CellEnter, so the move runs after the grid
    ''' finishes entering the cell.
    ''' </summary>
    Private Sub AeC_GRID_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles AeC_GRID_B.CellEnter, AeC_GRID_NU.CellEnter
        CIndex = e.ColumnIndex
        RIndex = e.RowIndex
        If sender Is Me.AeC_GRID_B Then
            If EnterTabFlag = 1 And Me.AeC_GRID_B.Item(CIndex, RIndex).ReadOnly = True Then
                BeginInvoke(New Action(Sub() KeyMoveCell(sender)))
            End If

        ElseIf sender Is Me.AeC_GRID_NU Then
            If EnterTabFlag = 1 And Me.AeC_GRID_NU.Item(CIndex, RIndex).ReadOnly = True Then
                BeginInvoke(New Action(Sub() KeyMoveCell(sender)))
            End If
        End If
        ' The flag serves one cell entry only, so a later mouse click on a read-only cell is not
        ' skipped past.
        EnterTabFlag = 0
    End Sub

    ''' <summary>
    ''' Only the bare keys count: KeyData includes modifiers, so Shift+Tab or Ctrl+Enter leave the
    ''' flag unset.
    ''' </summary>
    Private Sub AeC_GRID_KeyDown(sender As Object, e As KeyEventArgs) Handles AeC_GRID_B.KeyDown, AeC_GRID_NU.KeyDown
        If e.KeyData = Keys.Enter Or e.KeyData = Keys.Tab Then
            EnterTabFlag = 1
        End If
    End Sub

    ''' <summary>
    ''' Moves CurrentCell to the first listed cell that comes after (CIndex, RIndex) in row-major
    ''' order, or wraps to the list's first cell. And binds tighter than Or, so a cell qualifies if
    ''' it has a later column in row RIndex or after, or if it is in any later row. Example in
    ''' AeC_GRID_B: from the swatch (5, 2) the pick is (2, 3), since row 3's weight is read-only;
    ''' from the button (6, 8) nothing qualifies and the move wraps to (2, 0).
    ''' </summary>
    Public Sub KeyMoveCell(sender As Object)
        Dim Cell As DataGridViewCell

        If sender Is Me.AeC_GRID_B Then
            For Each Cell In CellListB
                If Cell.ColumnIndex > CIndex And Cell.RowIndex >= RIndex Or Cell.RowIndex > RIndex Then
                    Me.AeC_GRID_B.CurrentCell = Cell
                    Exit For
                ElseIf Cell.Equals(CellListB.Last) Then
                    Me.AeC_GRID_B.CurrentCell = CellListB.First
                End If
            Next
        ElseIf sender Is Me.AeC_GRID_NU Then
            For Each Cell In CellListNU
                If Cell.ColumnIndex > CIndex And Cell.RowIndex >= RIndex Or Cell.RowIndex > RIndex Then
                    Me.AeC_GRID_NU.CurrentCell = Cell
                    Exit For
                ElseIf Cell.Equals(CellListNU.Last) Then
                    Me.AeC_GRID_NU.CurrentCell = CellListNU.First
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Packs a colour as B * &amp;H10000 + G * &amp;H100 + R, the BGR order that
    ''' ColorDialog.CustomColors expects. Example: (198, 89, 17) gives 17 * 65536 + 89 * 256 + 198 =
    ''' 1137094.
    ''' </summary>
    Public Function RGBToIntBGR(ByVal R As Integer, ByVal G As Integer, ByVal B As Integer) As Integer
        Return B * &H10000 + G * &H100 + R
    End Function

    Private Sub AeC_GRID_B_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles AeC_GRID_B.CellValueChanged
    End Sub

    ''' <summary>
    ''' Runs after an edit in either grid. An edit above column 1 can only be R, G or B, since
    ''' columns 5 and 6 are read-only; the value is clamped to 0 to 255, so 300 becomes 255 and -5
    ''' becomes 0. The swatch in column 5 is then repainted from the row's R, G and B after any edit
    ''' in that row. A unit weight edit is not checked here; Button_OK_Click checks it.
    ''' </summary>
    Private Sub AeC_GRID_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles AeC_GRID_B.CellEndEdit, AeC_GRID_NU.CellEndEdit
        Dim DMR As Integer = 0
        Dim DMG As Integer = 0
        Dim DMB As Integer = 0
        ' R, G or B text that does not parse as an integer, such as a cleared cell, is set to 0
        ' before either grid's clamp below reads it.
        Dim grid As As_CustomControl.AEC_GRID = sender
        Dim typed As Integer
        If e.ColumnIndex > 1 AndAlso Not Integer.TryParse(Convert.ToString(grid.Item(e.ColumnIndex, e.RowIndex).Value), typed) Then
            grid.Item(e.ColumnIndex, e.RowIndex).Value = 0
        End If
        If sender Is Me.AeC_GRID_B Then
            With Me.AeC_GRID_B
                If e.ColumnIndex > 1 Then
                    If Integer.Parse(.Item(e.ColumnIndex, e.RowIndex).Value) > 255 Then
                        .Item(e.ColumnIndex, e.RowIndex).Value = 255
                    ElseIf Integer.Parse(.Item(e.ColumnIndex, e.RowIndex).Value) < 0 Then
                        .Item(e.ColumnIndex, e.RowIndex).Value = 0
                    ElseIf Integer.Parse(.Item(e.ColumnIndex, e.RowIndex).Value) <= 255 And Integer.Parse(.Item(e.ColumnIndex, e.RowIndex).Value) >= 0 Then

                    Else
                        .Item(e.ColumnIndex, e.RowIndex).Value = 0
                    End If
                    If Integer.Parse(.Item(e.ColumnIndex, e.RowIndex).Value) < 0 Then
                        .Item(e.ColumnIndex, e.RowIndex).Value = 0
                    End If
                End If

                ' Reads all three channels again, not only the edited one, so that the swatch
                ' shows the whole row's colour.
                DMR = Integer.Parse(.Item(2, e.RowIndex).Value)
                DMG = Integer.Parse(.Item(3, e.RowIndex).Value)
                DMB = Integer.Parse(.Item(4, e.RowIndex).Value)
                .Item(5, e.RowIndex).Style.BackColor = Color.FromArgb(DMR, DMG, DMB)
                .Item(5, e.RowIndex).Style.ForeColor = Color.FromArgb(DMR, DMG, DMB)
                .Item(5, e.RowIndex).Style.SelectionBackColor = Color.FromArgb(DMR, DMG, DMB)
                .Item(5, e.RowIndex).Style.SelectionForeColor = Color.FromArgb(DMR, DMG, DMB)

            End With

        ElseIf sender Is Me.AeC_GRID_NU Then
            ' Same clamp as for AeC_GRID_B.
            With Me.AeC_GRID_NU
                If e.ColumnIndex > 1 Then
                    If Integer.Parse(.Item(e.ColumnIndex, e.RowIndex).Value) > 255 Then
                        .Item(e.ColumnIndex, e.RowIndex).Value = 255
                    ElseIf Integer.Parse(.Item(e.ColumnIndex, e.RowIndex).Value) < 0 Then
                        .Item(e.ColumnIndex, e.RowIndex).Value = 0
                    ElseIf Integer.Parse(.Item(e.ColumnIndex, e.RowIndex).Value) <= 255 And Integer.Parse(.Item(e.ColumnIndex, e.RowIndex).Value) >= 0 Then

                    Else
                        .Item(e.ColumnIndex, e.RowIndex).Value = 0
                    End If
                    If Integer.Parse(.Item(e.ColumnIndex, e.RowIndex).Value) < 0 Then
                        .Item(e.ColumnIndex, e.RowIndex).Value = 0
                    End If
                End If

                ' Same swatch repaint as for AeC_GRID_B, from columns 2 to 4 of the edited row.
                DMR = Integer.Parse(.Item(2, e.RowIndex).Value)
                DMG = Integer.Parse(.Item(3, e.RowIndex).Value)
                DMB = Integer.Parse(.Item(4, e.RowIndex).Value)
                .Item(5, e.RowIndex).Style.BackColor = Color.FromArgb(DMR, DMG, DMB)
                .Item(5, e.RowIndex).Style.ForeColor = Color.FromArgb(DMR, DMG, DMB)
                .Item(5, e.RowIndex).Style.SelectionBackColor = Color.FromArgb(DMR, DMG, DMB)
                .Item(5, e.RowIndex).Style.SelectionForeColor = Color.FromArgb(DMR, DMG, DMB)
            End With
        End If
        ' Set after an edit committed without the mouse so that the move which commits it also
        ' skips read-only cells, even when the grid raised no KeyDown.
        If Control.MouseButtons = System.Windows.Forms.MouseButtons.None Then
            EnterTabFlag = 1
        End If
    End Sub
End Class
