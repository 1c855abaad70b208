' Edits a caisson's dimensions, colour, transparency, placement and two lists of room widths,
' copying values between a Caisson and the form's controls in both directions. DataToControl_CK
' and ControlToData_CK move the common dimensions; DataToControl_CS and ControlToData_CS move the
' room counts and the two width grids. Enter and Leave handlers on seven dimension boxes compare
' the value held on entry (compVal) with the value on exit and raise bewFlag or lewFlag. The next
' DataToControl_CS call runs DistributeWidth on the matching grid and clears the flag.
' DataToControl_CS also keeps its caisson in CC, which the room-count Leave handler passes to
' UpdateBEW.
Partial Public Class CaissonForm
    Inherits System.Windows.Forms.Form

    '呼出元の室からのデータを保有

    '分割数更新フラグ
    Public bewFlag As Boolean = False   '幅の更新
    ''' <summary>
    ''' Both flags are only set by TextBox_Leave_K and only cleared by DataToControl_CS, so any
    ''' number of changes between two DataToControl_CS calls leads to a single DistributeWidth call
    ''' per direction.
    ''' </summary>
    Public lewFlag As Boolean = False   '長さの更新

    '---------------------------------------------------------------------------------
    '   室画面を作る
    '---------------------------------------------------------------------------------
    Public Sub New()
        InitializeComponent()

        ' The five message labels start blank; in this part of the class only LabelK_m is written
        ' afterwards, by the Enter and MouseEnter handlers.
        LabelK_m.Text = ""
        LabelS_m.Text = ""
        LabelH_m.Text = ""
        LabelF_m.Text = ""
        LabelN_m.Text = ""

    End Sub

    '---------------------------------------------------------------------------------
    '   構造体データをコントロールに転送する（共通）
    '---------------------------------------------------------------------------------
    Public Sub DataToControl_CK(ByVal C As Caisson)

        TextBoxK_Name.Text = C.Name
        ' "0.000" rounds to three decimals, so 12.3456 shows as "12.346", and reading the box back
        ' through ControlToData_CK stores the rounded value.
        As_TextBoxK_B.Text = Format(C.CK.B, "0.000")
        As_TextBoxK_Sf.Text = Format(C.CK.Sf, "0.000")
        As_TextBoxK_Sb.Text = Format(C.CK.Sb, "0.000")
        As_TextBoxK_Kb.Text = Format(C.CK.Kb, "0.000")
        As_TextBoxK_L.Text = Format(C.CK.L, "0.000")
        ' One box shows Sl only; Sr is never displayed, and ControlToData_CK writes the same box's
        ' value into both Sl and Sr.
        As_TextBoxK_Slr.Text = Format(C.CK.Sl, "0.000")
        As_TextBoxK_Kl.Text = Format(C.CK.Kl, "0.000")
        As_TextBoxK_H.Text = Format(C.CK.H, "0.000")
        As_TextBoxK_Bp.Text = Format(C.CK.Bp, "0.000")
        As_TextBoxK_Hn.Text = Format(C.CK.Hn, "0.000")
        ' FromArgb with three components builds an opaque colour and throws ArgumentException if
        ' any component is outside 0 to 255.
        PictureBoxK_Clr.BackColor = Drawing.Color.FromArgb(C.clR, C.clG, C.clB)
        ' Only a clA of exactly 1 leaves the box unchecked; any other value checks it, and
        ' ControlToData_CK turns a checked box into 0.5, so a stored 0.8 comes back as 0.5.
        If C.clA = 1 Then
            CheckBoxK_A.Checked = False
        Else
            CheckBoxK_A.Checked = True
        End If
        As_TextBoxK_X.Text = Format(C.PlaceX, "0.000")
        As_TextBoxK_Y.Text = Format(C.PlaceY, "0.000")
        As_TextBoxK_Z.Text = Format(C.PlaceZ, "0.000")
    End Sub

    '---------------------------------------------------------------------------------
    '   コントロールからのデータを構造体に転送する（共通）
    '---------------------------------------------------------------------------------
    Public Sub ControlToData_CK(ByRef C As Caisson)

        C.Name = TextBoxK_Name.Text
        ' Double.Parse follows the current culture and throws FormatException on empty or
        ' non-numeric text; because C is ByRef, fields assigned before the failing line keep their
        ' new values.
        C.CK.B = Double.Parse(As_TextBoxK_B.Text)
        C.CK.Sf = Double.Parse(As_TextBoxK_Sf.Text)
        C.CK.Sb = Double.Parse(As_TextBoxK_Sb.Text)
        C.CK.Kb = Double.Parse(As_TextBoxK_Kb.Text)
        C.CK.L = Double.Parse(As_TextBoxK_L.Text)
        ' Sl and Sr both come from the single side-wall box, so after this method the two side
        ' walls always have equal thickness.
        C.CK.Sl = Double.Parse(As_TextBoxK_Slr.Text)
        C.CK.Sr = Double.Parse(As_TextBoxK_Slr.Text)
        C.CK.Kl = Double.Parse(As_TextBoxK_Kl.Text)
        C.CK.H = Double.Parse(As_TextBoxK_H.Text)
        C.CK.Bp = Double.Parse(As_TextBoxK_Bp.Text)
        C.CK.Hn = Double.Parse(As_TextBoxK_Hn.Text)
        ' Only the red, green and blue bytes are stored; transparency comes from the checkbox, not
        ' from the picture box colour's alpha.
        C.clR = PictureBoxK_Clr.BackColor.R
        C.clG = PictureBoxK_Clr.BackColor.G
        C.clB = PictureBoxK_Clr.BackColor.B
        If CheckBoxK_A.Checked = False Then
            C.clA = 1.0
        Else
            C.clA = 0.5
        End If
        C.PlaceX = Double.Parse(As_TextBoxK_X.Text)
        C.PlaceY = Double.Parse(As_TextBoxK_Y.Text)
        C.PlaceZ = Double.Parse(As_TextBoxK_Z.Text)
    End Sub

    '---------------------------------------------------------------------------------
    '   カラーボタンの押下
    '---------------------------------------------------------------------------------
    Private Sub ButtonK_Clr_Click(sender As Object, e As EventArgs) Handles ButtonK_Clr.Click

        Dim cd As New ColorDialog

        ' ColorDialog.CustomColors takes colours as integers rather than Color values, so each
        ' preset goes through CalTool.RGBToIntBGR first.
        cd.CustomColors = {CalTool.RGBToIntBGR(&HDD, &HDD, &HDD),
                       CalTool.RGBToIntBGR(&HC0, &HC0, &HC0),
                       CalTool.RGBToIntBGR(198, 89, 17),
                       CalTool.RGBToIntBGR(10, 192, 192),
                       CalTool.RGBToIntBGR(&HFF, &HE6, &H99),
                       CalTool.RGBToIntBGR(237, 125, 29),
                       CalTool.RGBToIntBGR(&HF8, &HCB, &HAD),
                       CalTool.RGBToIntBGR(&HFF, &HC0, 0),
                       CalTool.RGBToIntBGR(198, 89, 17)}
        cd.FullOpen = True
        ' The dialog opens on the current colour; cancelling leaves the picture box colour
        ' unchanged.
        cd.Color = PictureBoxK_Clr.BackColor
        If cd.ShowDialog() = DialogResult.OK Then
            PictureBoxK_Clr.BackColor = cd.Color
        End If
    End Sub

    '---------------------------------------------------------------------------------
    '   テキストボックス共通処理（Enter）
    '---------------------------------------------------------------------------------
    Private Sub TextBox_Enter_K(ByVal sender As Object, ByVal e As EventArgs) _
               Handles TextBoxK_Name.Enter,
                       As_TextBoxK_B.Enter, As_TextBoxK_Sf.Enter, As_TextBoxK_Sb.Enter, As_TextBoxK_Kb.Enter,
                       As_TextBoxK_L.Enter, As_TextBoxK_Slr.Enter, As_TextBoxK_Kl.Enter,
                       As_TextBoxK_H.Enter, As_TextBoxK_Bp.Enter, As_TextBoxK_Hn.Enter,
                       As_TextBoxK_X.Enter, As_TextBoxK_Y.Enter, As_TextBoxK_Z.Enter,
                       CheckBoxK_A.Enter

        ' For the seven dimension boxes this captures compVal, the baseline TextBox_Leave_K
        ' compares against; the B, Sf, Sb and Kb boxes show the _01CKB diagram and the L, Slr and
        ' Kl boxes show _01CKL.
        If sender Is As_TextBoxK_B Then
            '幅（法線直角）
            PictureBoxK_1.BackgroundImage = My.Resources._01CKB
            ' Double.Parse throws here if the box already holds invalid text when it gains focus.
            compVal = Double.Parse(As_TextBoxK_B.Text)
            LabelK_m.Text = "幅を入力してください。フーチングの幅は含みません。"
        ElseIf sender Is As_TextBoxK_Sf Then
            'As_TextBoxK_Sf：前壁の厚さ
            PictureBoxK_1.BackgroundImage = My.Resources._01CKB
            compVal = Double.Parse(As_TextBoxK_Sf.Text)
            LabelK_m.Text = "前壁の厚さを入力してください。"
        ElseIf sender Is As_TextBoxK_Sb Then
            'As_TextBoxK_Sb：後壁の厚さ
            PictureBoxK_1.BackgroundImage = My.Resources._01CKB
            compVal = Double.Parse(As_TextBoxK_Sb.Text)
            LabelK_m.Text = "後壁の厚さを入力してください。"
        ElseIf sender Is As_TextBoxK_Kb Then
            '隔壁の厚さ
            PictureBoxK_1.BackgroundImage = My.Resources._01CKB
            compVal = Double.Parse(As_TextBoxK_Kb.Text)
            LabelK_m.Text = "法線直角方向断面の隔壁厚を入力してください。"
        ElseIf sender Is As_TextBoxK_L Then
            '長さ（法線平行方向）
            PictureBoxK_1.BackgroundImage = My.Resources._01CKL
            compVal = Double.Parse(As_TextBoxK_L.Text)
            LabelK_m.Text = "延長を入力してください。"
        ElseIf sender Is As_TextBoxK_Slr Then
            '側壁の厚さ
            PictureBoxK_1.BackgroundImage = My.Resources._01CKL
            compVal = Double.Parse(As_TextBoxK_Slr.Text)
            LabelK_m.Text = "法線平行方向断面の側壁厚を入力してください。"
        ElseIf sender Is As_TextBoxK_Kl Then
            '隔壁の厚さ
            PictureBoxK_1.BackgroundImage = My.Resources._01CKL
            compVal = Double.Parse(As_TextBoxK_Kl.Text)
            LabelK_m.Text = "法線平行方向断面の隔壁厚を入力してください。"
        ElseIf sender Is TextBoxK_Name Then
            ' The remaining branches only set the hint text, leaving compVal unchanged; these
            ' controls are not handled by TextBox_Leave_K.
            LabelK_m.Text = "名称を入力してください。"
        ElseIf sender Is As_TextBoxK_H Then
            LabelK_m.Text = "高さを入力してください。"
        ElseIf sender Is As_TextBoxK_Bp Then
            LabelK_m.Text = "底版の厚さを入力してください。"
        ElseIf sender Is As_TextBoxK_Hn Then
            LabelK_m.Text = "ハンチを入力してください。"
        ElseIf sender Is As_TextBoxK_X Then
            LabelK_m.Text = "配置基準のX座標を入力してください。"
        ElseIf sender Is As_TextBoxK_Y Then
            LabelK_m.Text = "配置基準のY座標を入力してください。"
        ElseIf sender Is As_TextBoxK_Z Then
            LabelK_m.Text = "配置基準のZ座標を入力してください。"
        ElseIf sender Is PictureBoxK_Clr Then
            LabelK_m.Text = "3Dモデルのカラーを設定してください。"
        ElseIf sender Is ButtonK_Clr Then
            LabelK_m.Text = "3Dモデルのカラーを設定してください。"
        ElseIf sender Is CheckBoxK_A Then
            LabelK_m.Text = "3Dモデルを不透明にするか設定してください。"
        End If

    End Sub

    '---------------------------------------------------------------------------------
    '   テキストボックス共通処理（MouseEnter）
    '---------------------------------------------------------------------------------
    Private Sub TextBox_MouseEnter_K(ByVal sender As Object, ByVal e As EventArgs) _
                Handles TextBoxK_Name.MouseEnter,
                        As_TextBoxK_B.MouseEnter, As_TextBoxK_Sf.MouseEnter, As_TextBoxK_Sb.MouseEnter, As_TextBoxK_Kb.MouseEnter,
                        As_TextBoxK_L.MouseEnter, As_TextBoxK_Slr.MouseEnter, As_TextBoxK_Kl.MouseEnter,
                        As_TextBoxK_H.MouseEnter, As_TextBoxK_Bp.MouseEnter, As_TextBoxK_Hn.MouseEnter,
                        As_TextBoxK_X.MouseEnter, As_TextBoxK_Y.MouseEnter, As_TextBoxK_Z.MouseEnter,
                        PictureBoxK_Clr.MouseEnter, ButtonK_Clr.MouseEnter, CheckBoxK_A.MouseEnter

        ' Shows the same diagrams and hints as TextBox_Enter_K but never touches compVal, so
        ' hovering over another box while editing does not move the baseline that TextBox_Leave_K
        ' compares against.
        If sender Is As_TextBoxK_B Then
            '幅（法線直角）
            PictureBoxK_1.BackgroundImage = My.Resources._01CKB
            LabelK_m.Text = "幅を入力してください。フーチングの幅は含みません。"
        ElseIf sender Is As_TextBoxK_Sf Then
            'As_TextBoxK_Sf：前壁の厚さ
            PictureBoxK_1.BackgroundImage = My.Resources._01CKB
            LabelK_m.Text = "前壁の厚さを入力してください。"
        ElseIf sender Is As_TextBoxK_Sb Then
            'As_TextBoxK_Sb：後壁の厚さ
            PictureBoxK_1.BackgroundImage = My.Resources._01CKB
            LabelK_m.Text = "後壁の厚さを入力してください。"
        ElseIf sender Is As_TextBoxK_Kb Then
            '隔壁の厚さ
            PictureBoxK_1.BackgroundImage = My.Resources._01CKB
            LabelK_m.Text = "法線直角方向断面の隔壁厚を入力してください。"
        ElseIf sender Is As_TextBoxK_L Then
            '長さ（法線平行方向）
            PictureBoxK_1.BackgroundImage = My.Resources._01CKL
            LabelK_m.Text = "延長を入力してください。"
        ElseIf sender Is As_TextBoxK_Slr Then
            '側壁の厚さ
            PictureBoxK_1.BackgroundImage = My.Resources._01CKL
            LabelK_m.Text = "法線平行方向断面の側壁厚を入力してください。"
        ElseIf sender Is As_TextBoxK_Kl Then
            '隔壁の厚さ
            PictureBoxK_1.BackgroundImage = My.Resources._01CKL
            LabelK_m.Text = "法線平行方向断面の隔壁厚を入力してください。"
        ElseIf sender Is TextBoxK_Name Then
            LabelK_m.Text = "名称を入力してください。"
        ElseIf sender Is As_TextBoxK_H Then
            LabelK_m.Text = "高さを入力してください。"
        ElseIf sender Is As_TextBoxK_Bp Then
            LabelK_m.Text = "底版の厚さを入力してください。"
        ElseIf sender Is As_TextBoxK_Hn Then
            LabelK_m.Text = "ハンチを入力してください。"
        ElseIf sender Is As_TextBoxK_X Then
            LabelK_m.Text = "配置基準のX座標を入力してください。"
        ElseIf sender Is As_TextBoxK_Y Then
            LabelK_m.Text = "配置基準のY座標を入力してください。"
        ElseIf sender Is As_TextBoxK_Z Then
            LabelK_m.Text = "配置基準のZ座標を入力してください。"
        ElseIf sender Is PictureBoxK_Clr Then
            LabelK_m.Text = "3Dモデルのカラーを設定してください。"
        ElseIf sender Is ButtonK_Clr Then
            LabelK_m.Text = "3Dモデルのカラーを設定してください。"
        ElseIf sender Is CheckBoxK_A Then
            LabelK_m.Text = "3Dモデルを半透明にするか設定してください。"
        End If

    End Sub

    '---------------------------------------------------------------------------------
    '   テキストボックス共通処理（Leave）
    '---------------------------------------------------------------------------------
    Private Sub TextBox_Leave_K(ByVal sender As Object, ByVal e As EventArgs) _
                Handles As_TextBoxK_B.Leave, As_TextBoxK_Sf.Leave, As_TextBoxK_Sb.Leave, As_TextBoxK_Kb.Leave,
                        As_TextBoxK_L.Leave, As_TextBoxK_Slr.Leave, As_TextBoxK_Kl.Leave

        ' Example: B is entered showing 10.000, so compVal is 10; leaving it at 12 sets bewFlag,
        ' while leaving it at 10.0 parses equal and sets nothing.
        If sender Is As_TextBoxK_B Then
            If compVal <> Double.Parse(As_TextBoxK_B.Text) Then
                bewFlag = True
            End If
        ElseIf sender Is As_TextBoxK_Sf Then
            'As_TextBoxK_Sf：前壁の厚さ
            If compVal <> Double.Parse(As_TextBoxK_Sf.Text) Then
                bewFlag = True
            End If
        ElseIf sender Is As_TextBoxK_Sb Then
            'As_TextBoxK_Sb：後壁の厚さ
            If compVal <> Double.Parse(As_TextBoxK_Sb.Text) Then
                bewFlag = True
            End If
        ElseIf sender Is As_TextBoxK_Kb Then
            '隔壁の厚さ
            If compVal <> Double.Parse(As_TextBoxK_Kb.Text) Then
                bewFlag = True
            End If
        ElseIf sender Is As_TextBoxK_L Then
            ' L, Slr and Kl belong to the length direction and raise lewFlag, which
            ' DataToControl_CS turns into DistributeWidth(1).
            If compVal <> Double.Parse(As_TextBoxK_L.Text) Then
                lewFlag = True
            End If

        ElseIf sender Is As_TextBoxK_Slr Then
            If compVal <> Double.Parse(As_TextBoxK_Slr.Text) Then
                lewFlag = True
            End If
        ElseIf sender Is As_TextBoxK_Kl Then
            If compVal <> Double.Parse(As_TextBoxK_Kl.Text) Then
                lewFlag = True
            End If
        End If

    End Sub

    '---------------------------------------------------------------------------------
    '   構造体データをコントロールに転送する（Straight）
    '---------------------------------------------------------------------------------
    Public Sub DataToControl_CS(ByVal C As Caisson)

        ' Assigning an Integer to Text relies on implicit conversion to String.
        As_TextBoxS_nB.Text = C.CS.nB
        As_TextBoxS_nL.Text = C.CS.nL

        '法線直交方向グリッドを作成
        With AeC_GRIDS_Bs
            .Rows.Clear()
            .Columns.Clear()
            .ColumnCount = 1
            ' AEC_RowCount is set before RowCount, the same order used when the room-count Leave
            ' handler resizes this grid.
            .AEC_RowCount = C.CS.nB
            .RowCount = C.CS.nB
            .TopLeftHeaderCell.Value = "法直" '法線直交
            .Columns(0).HeaderCell.Value = "幅" & vbCrLf & "(m)"
            .Set_KetaMoji(0, "0.000", True)
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .RowHeadersWidth = 90
            .Columns(0).Width = 70
            .ColumnHeadersHeight = 38
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AEC_LineMenuFlag = True
            .AEC_LineNoFlag = False

            ' C.CS.Bs must hold at least nB entries; row headers are letters from Chr(65 + i), so
            ' row 0 is "A" and row 2 is "C".
            For i As Integer = 0 To C.CS.nB - 1
                .Rows(i).Height = 20
                .Rows(i).HeaderCell.Value = CStr(Chr(65 + i))
                .Item(0, i).Value = Format(C.CS.Bs(i), "0.000")
            Next
        End With

        '法線平行方向グリッドを作成
        With AeC_GRIDS_Ls
            .Rows.Clear()
            .Columns.Clear()
            .ColumnCount = 1
            .AEC_RowCount = C.CS.nL
            .RowCount = C.CS.nL
            .TopLeftHeaderCell.Value = "法平" '法線平行
            .Columns(0).HeaderCell.Value = "幅" & vbCrLf & "(m)"
            .Set_KetaMoji(0, "0.000", True)
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .RowHeadersWidth = 90
            .Columns(0).Width = 70
            .ColumnHeadersHeight = 38
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AEC_LineMenuFlag = True
            .AEC_LineNoFlag = False

            For i As Integer = 0 To C.CS.nL - 1
                .Rows(i).Height = 20
                ' The length-direction grid numbers its rows from 1 instead of using letters.
                .Rows(i).HeaderCell.Value = i + 1
                .Item(0, i).Value = Format(C.CS.Ls(i), "0.000")
            Next
        End With

        ' Call order is UpdateBEW, then UpdateBSum, then DistributeWidth(0) only if a
        ' width-direction dimension changed; the argument 0 selects the Bs grid and 1 the Ls grid.
        UpdateBEW(C)        '法線直交方向幅の均等値（ **.***）
        UpdateBSum()        '法線直交方向幅の合計表示
        If bewFlag = True Then      '法線直交方向幅の分割数の変更があった場合
            Call DistributeWidth(0)
        End If
        ' Cleared whether or not it was set, so a later call redistributes only after a fresh
        ' change.
        bewFlag = False

        UpdateLEW(C)        '法線平行方向幅の均等値（ **.***）
        UpdateLSum()        '法線平行方向幅の合計表示
        If lewFlag = True Then      '法線平行方向幅の分割数の変更があった場合
            Call DistributeWidth(1)
        End If
        lewFlag = False
        ' Kept so that As_TextBoxS_nB_Leave can pass this caisson to UpdateBEW without receiving
        ' it as an argument.
        CC = C
    End Sub

    '---------------------------------------------------------------------------------
    '   コントロールからのデータを構造体に転送する（Strait）
    '---------------------------------------------------------------------------------
    Public Sub ControlToData_CS(ByRef C As Caisson)

        ' Must run before the loops below read any cell.
        Call UpdateNaka(C)  '入力中のセルがあれば更新

        ' The counts come from the text boxes, not the grids' RowCount; Item(0, i) throws if a
        ' count exceeds the grid's rows, which As_TextBoxS_nB_Leave guards against by restoring
        ' the text on rejected input.
        C.CS.nB = Integer.Parse(As_TextBoxS_nB.Text)
        C.CS.nL = Integer.Parse(As_TextBoxS_nL.Text)

        ' Clearing and refilling each list makes its length equal to the new count, so
        ' DataToControl_CS can later index it up to count - 1.
        C.CS.Bs.Clear()
        For i As Integer = 0 To C.CS.nB - 1
            ' CStr of an empty cell gives an empty string, which makes Double.Parse throw.
            C.CS.Bs.Add(Double.Parse(CStr(AeC_GRIDS_Bs.Item(0, i).Value)))
        Next

        C.CS.Ls.Clear()
        For i As Integer = 0 To C.CS.nL - 1
            C.CS.Ls.Add(Double.Parse(CStr(AeC_GRIDS_Ls.Item(0, i).Value)))
        Next

    End Sub

    '---------------------------------------------------------------------------------
    '   テキストボックスから抜けた
    '---------------------------------------------------------------------------------
    Private Sub As_TextBoxS_nB_Leave(sender As Object, e As EventArgs) Handles As_TextBoxS_nB.Leave

        Dim g As As_CustomControl.AEC_GRID = AeC_GRIDS_Bs

        ' Integer.Parse throws on empty or non-integer text. oldRow is the row count before this
        ' edit.
        Dim newRow As Integer = Integer.Parse(As_TextBoxS_nB.Text)
        ' Read before any resizing, so it reflects the grid as DataToControl_CS or the previous
        ' Leave left it.
        Dim oldRow As Integer = g.RowCount

        '入力値チェック
        If newRow > 10 Then
            Dim md As New MessageBoxEX("室数エラー", "法直方向の室数が入力上限「10」を超えています。", MessageBoxImageEX.Err)
            md.ShowDialog()
            md.Dispose()
            ' Writing the grid's row count back into the box keeps text and grid in agreement, so
            ' ControlToData_CS reads no more rows than exist.
            As_TextBoxS_nB.Text = Format(g.RowCount, "0")
            Exit Sub

        ElseIf newRow < 1 Then
            Dim md As New MessageBoxEX("室数エラー", "法直方向の室数が入力下限「1」を超えています。", MessageBoxImageEX.Err)
            md.ShowDialog()
            md.Dispose()
            As_TextBoxS_nB.Text = Format(g.RowCount, "0")
            Exit Sub
        End If

        ' Runs before the resize, using the caisson stored by the last DataToControl_CS call.
        Call UpdateBEW(CC)    '初期法線直角方向幅の値更新

        ' An unchanged count skips the resize and redistribution and only refreshes the sum.
        If newRow <> oldRow Then         '数値に変更がある
            If newRow > oldRow Then
                '値が大きくなった
                g.AEC_RowCount = newRow
                g.RowCount = newRow

                ' Example: growing from 3 to 5 rows fills rows 3 and 4 with headers "D" and "E"
                ' and value "0.000" before the widths are redistributed.
                For i As Integer = oldRow To newRow - 1
                    g.Rows(i).Height = 20
                    g.Rows(i).HeaderCell.Value = CStr(Chr(65 + i))
                    g.Item(0, i).Value = Format(0, "0.000")
                Next

                Call DistributeWidth(0)      '法線直交方向幅の均等分割
            ElseIf newRow < oldRow Then
                '値が小さくなった
                g.AEC_RowCount = newRow
                ' Shrinking drops the trailing rows together with their widths before
                ' redistributing what remains.
                g.RowCount = newRow

                Call DistributeWidth(0)      '法線直交方向幅の均等分割
            End If
        End If

        ' Runs on every accepted value, including an unchanged count.
        Call UpdateBSum()    '法線直交方向幅の合計表示
    End Sub

End Class
