Imports AeC
Imports AECLicense2

Partial Public Class CaissonForm
    Inherits Form


    ''' <summary>
    ''' Validates the room count typed in the L-direction text box against the range 1 to 10.
    ''' Out-of-range values show an error and restore the text to the grid's current row count, so
    ''' the text box and grid never disagree. A valid count refreshes the effective width, resizes
    ''' the grid if the count changed and redistributes all widths.
    ''' </summary>
    Private Sub As_TextBoxS_nL_Leave(sender As Object, e As EventArgs) Handles As_TextBoxS_nL.Leave
        With AeC_GRIDS_Ls
            Dim newRow As Integer
            Dim oldRow As Integer
            newRow = Integer.Parse(As_TextBoxS_nL.Text)
            oldRow = .RowCount
            If newRow > 10 Then
                Dim msgBox As New MessageBoxEX("室数エラー", "法平方向の室数が入力上限「10」を超えています。", MessageBoxImageEX.Err)
                msgBox.ShowDialog()
                msgBox.Dispose()
                As_TextBoxS_nL.Text = Format(AeC_GRIDS_Ls.RowCount, "0")
                Exit Sub
            ElseIf newRow < 1 Then
                Dim msgBox As New MessageBoxEX("室数エラー", "法平方向の室数が入力下限「1」を超えています。", MessageBoxImageEX.Err)
                msgBox.ShowDialog()
                msgBox.Dispose()
                As_TextBoxS_nL.Text = Format(AeC_GRIDS_Ls.RowCount, "0")
                Exit Sub
            Else
                ' Must run before DistributeWidth(1), which parses LabelS_LEWN. UpdateLEW reads
                ' the new count from the text box, so the effective width already reflects the new
                ' number of partitions.
                UpdateLEW(CC)
                If newRow <> oldRow Then
                    If newRow > oldRow Then
                        .AEC_RowCount = newRow
                        .RowCount = newRow
                        ' Only the added rows, from oldRow up to newRow - 1, are initialised, with
                        ' 1-based header numbers. For example, growing from 3 to 5 rows sets rows
                        ' 3 and 4 with headers 4 and 5; DistributeWidth then overwrites every
                        ' width.
                        For i As Integer = oldRow To newRow - 1
                            .Rows(i).Height = 20
                            .Rows(i).HeaderCell.Value = i + 1
                            .Item(0, i).Value = Format(0, "0.000")
                        Next
                        DistributeWidth(1)

                    ElseIf newRow < oldRow Then
                        ' AEC_RowCount and RowCount are both set so the two counts stay equal;
                        ' shrinking drops the trailing rows.
                        .AEC_RowCount = newRow
                        .RowCount = newRow
                        DistributeWidth(1)
                    End If
                End If
            End If
        End With
        ' Reached only on the valid path. When the count is unchanged, this still compares the
        ' existing total against the freshly recomputed effective width.
        UpdateLSum()
    End Sub


    ''' <summary>
    ''' Effective width is B minus Sf and Sb, minus one Kb per interior partition (Bn - 1). For
    ''' example, B = 10, Sf = Sb = 0.5, Kb = 0.2 and Bn = 3 give 10 - 1 - 0.4 = 8.6. Counts below 2
    ''' skip the partition term, so zero or negative counts never add width.
    ''' </summary>
    Public Sub UpdateBEW(ByVal C As Caisson)
        Dim Bn As Integer
        Dim BEw As Double = 0
        Bn = Integer.Parse(As_TextBoxS_nB.Text)
        If Bn < 2 Then
            BEw = C.CK.B - C.CK.Sf - C.CK.Sb
        Else
            BEw = C.CK.B - C.CK.Sf - C.CK.Sb - C.CK.Kb * (Bn - 1)
        End If


        ' The sum labels use the same "0.000" format and 10-character padding, because
        ' UpdateBSum/UpdateLSum compare the label texts directly.
        LabelS_BEWN.Text = Format(BEw, "0.000").PadLeft(10)
    End Sub

    Public Sub UpdateLEW(ByVal C As Caisson)
        Dim Ln As Integer
        Dim LEw As Double
        Ln = Integer.Parse(As_TextBoxS_nL.Text)
        LEw = C.CK.L - (C.CK.Sl) - (C.CK.Sr) - C.CK.Kl * (Ln - 1)
        If Ln < 2 Then
            LEw = C.CK.L - (C.CK.Sl) - (C.CK.Sr)
        Else
            LEw = C.CK.L - (C.CK.Sl) - (C.CK.Sr) - C.CK.Kl * (Ln - 1)
        End If

        ' Rounded to three decimals here, so the later match test with LabelS_LSumN is an equality
        ' of rounded strings, not of raw doubles.
        LabelS_LEWN.Text = Format(LEw, "0.000").PadLeft(10)
    End Sub

    Private Sub AeC_GRIDS_Bs_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles AeC_GRIDS_Bs.CellValueChanged
        UpdateBSum()
    End Sub
    ''' <summary>
    ''' Sums the first Bn cells of the B grid, with Bn taken from the text box, so the text box
    ''' count must not exceed the grid's rows. Non-numeric or empty cells are skipped rather than
    ''' failing. Blue means the rounded total text equals the effective width text.
    ''' </summary>
    Public Sub UpdateBSum()
        If updateSkip = False Then
            Dim Bn As Integer
            Dim Bw As Double = 0
            Bn = Integer.Parse(As_TextBoxS_nB.Text)
            For i As Integer = 0 To Bn - 1
                If IsNumeric(AeC_GRIDS_Bs.Item(0, i).Value) = True Then
                    Bw += Double.Parse(AeC_GRIDS_Bs.Item(0, i).Value)
                End If
            Next
            LabelS_BSumN.Text = Format(Bw, "0.000").PadLeft(10)
            If LabelS_BEWN.Text = LabelS_BSumN.Text Then
                LabelS_BSumN.ForeColor = Color.Blue
            Else
                LabelS_BSumN.ForeColor = Color.Red
            End If

        End If
    End Sub


    Private Sub AeC_GRIDS_Ls_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles AeC_GRIDS_Ls.CellValueChanged
        UpdateLSum()
    End Sub
    ''' <summary>
    ''' Mirror of UpdateBSum for the L grid and LabelS_LEWN. It does nothing while updateSkip is
    ''' set.
    ''' </summary>
    Public Sub UpdateLSum()
        If updateSkip = False Then
            Dim Ln As Integer
            Dim Lw As Double = 0
            Ln = Integer.Parse(As_TextBoxS_nL.Text)
            For i As Integer = 0 To Ln - 1
                If IsNumeric(AeC_GRIDS_Ls.Item(0, i).Value) = True Then
                    Lw += Double.Parse(AeC_GRIDS_Ls.Item(0, i).Value)
                End If
            Next
            LabelS_LSumN.Text = Format(Lw, "0.000").PadLeft(10)
            If LabelS_LEWN.Text = LabelS_LSumN.Text Then
                LabelS_LSumN.ForeColor = Color.Blue
            Else
                LabelS_LSumN.ForeColor = Color.Red
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills the B grid when flag is 0 and the L grid for any other value. Every room first gets
    ''' the same width in whole tenths, truncated. The leftover tenths are then added symmetrically
    ''' from the centre outward, and any gap that remains is split between the first and last rows.
    ''' </summary>
    Public Sub DistributeWidth(ByVal flag As Integer)
        Dim B0 As Integer = 0
        Dim w As Integer = 0
        Dim T As Double = 0
        Dim tsum As Double = 0
        ' Each cell write raises CellValueChanged. This flag makes UpdateBSum/UpdateLSum return
        ' early until all cells are written, and they are run once at the end instead.
        updateSkip = True
        If flag = 0 Then

            With AeC_GRIDS_Bs
                If .RowCount > 0 Then

                    ' Base width in tenths: the effective width is converted to tenths and
                    ' truncated, then divided by the row count and truncated again. For example,
                    ' 9.000 over 4 rooms gives 90 / 4 = 22.5, so each cell starts at 2.200.
                    B0 = CInt(Fix(CInt(Fix(Double.Parse(LabelS_BEWN.Text) / 0.1)) / .RowCount))
                    For i As Integer = 0 To .RowCount - 1
                        .Item(0, i).Value = Format(B0 * 0.1, "0.000")
                    Next
                    For i As Integer = 0 To Integer.Parse(As_TextBoxS_nB.Text) - 1
                        If IsNumeric(AeC_GRIDS_Bs.Item(0, i).Value) = True Then
                            T += Double.Parse(AeC_GRIDS_Bs.Item(0, i).Value)
                        End If
                    Next

                    ' w is the shortfall in tenths, and CInt rounds it so floating noise in the
                    ' subtraction does not drop a tenth. Continuing the example, T = 8.8 and w =
                    ' 2. Because w comes from a truncated division remainder, it stays below the
                    ' row count, which keeps the centre-out indexes in range.
                    w = CInt(((Double.Parse(LabelS_BEWN.Text) - T) * 10))
                    Dim s As Integer = 0

                    ' With an even count, the two middle rows s - 1 and s form the first pair.
                    ' Each pass gives a pair 0.1 while more than one tenth remains. A single
                    ' leftover tenth is split as 0.05 to each row, so the widths stay symmetric.
                    ' In the example, rows 1 and 2 become 2.300 and the loop then exits, totalling
                    ' 9.000.
                    If .RowCount Mod 2 = 0 Then
                        s = CInt(.RowCount / 2)
                        For i As Integer = 0 To s
                            If w - i * 2 > 1 Then
                                .Item(0, s - 1 - i).Value = Format(Double.Parse(.Item(0, s - 1 - i).Value) + 0.1, "0.000")
                                .Item(0, s + i).Value = Format(Double.Parse(.Item(0, s + i).Value) + 0.1, "0.000")
                            ElseIf w - i * 2 = 1 Then
                                .Item(0, s - 1 - i).Value = Format(Double.Parse(.Item(0, s - 1 - i).Value) + 0.05, "0.000")
                                .Item(0, s + i).Value = Format(Double.Parse(.Item(0, s + i).Value) + 0.05, "0.000")
                            Else
                                Exit For
                            End If

                        Next
                    Else
                        ' With an odd count, the middle row s takes one tenth first when any
                        ' remain, and the pairs s - i and s + i follow outward.
                        s = CInt(Fix(.RowCount / 2))
                        If w > 0 Then
                            .Item(0, s).Value = Format(Double.Parse(.Item(0, s).Value) + 0.1, "0.000")
                        End If
                        For i As Integer = 1 To s
                            If w - i * 2 > 1 Then
                                .Item(0, s - i).Value = Format(Double.Parse(.Item(0, s - i).Value) + 0.1, "0.000")
                                .Item(0, s + i).Value = Format(Double.Parse(.Item(0, s + i).Value) + 0.1, "0.000")
                            ElseIf w - i * 2 = 1 Then
                                .Item(0, s - i).Value = Format(Double.Parse(.Item(0, s - i).Value) + 0.05, "0.000")
                                .Item(0, s + i).Value = Format(Double.Parse(.Item(0, s + i).Value) + 0.05, "0.000")
                            Else
                                Exit For
                            End If

                        Next
                    End If


                    ' Recomputes the total after the centre-out pass. Any remaining difference
                    ' from the effective width is split in half onto the first and last rows,
                    ' which absorbs whatever the pair loop did not place.
                    T = 0
                    For i As Integer = 0 To Integer.Parse(As_TextBoxS_nB.Text) - 1
                        If IsNumeric(AeC_GRIDS_Bs.Item(0, i).Value) = True Then
                            T += Double.Parse(AeC_GRIDS_Bs.Item(0, i).Value)
                        End If
                    Next
                    If Double.Parse(LabelS_BEWN.Text) <> T Then
                        .Item(0, 0).Value = Format(Double.Parse(.Item(0, 0).Value) + (Double.Parse(LabelS_BEWN.Text) - T) / 2, "0.000")
                        .Item(0, .RowCount - 1).Value = Format(Double.Parse(.Item(0, .RowCount - 1).Value) + (Double.Parse(LabelS_BEWN.Text) - T) / 2, "0.000")
                    End If

                End If
            End With
        Else
            With AeC_GRIDS_Ls
                If .RowCount > 0 Then

                    ' The L branch repeats the B algorithm against LabelS_LEWN and As_TextBoxS_nL,
                    ' accumulating in tsum instead of T.
                    B0 = CInt(Fix(CInt(Fix(Double.Parse(LabelS_LEWN.Text) / 0.1)) / .RowCount))
                    For i As Integer = 0 To .RowCount - 1
                        .Item(0, i).Value = Format(B0 * 0.1, "0.000")
                    Next
                    For i As Integer = 0 To Integer.Parse(As_TextBoxS_nL.Text) - 1
                        If IsNumeric(AeC_GRIDS_Ls.Item(0, i).Value) = True Then
                            tsum += Double.Parse(AeC_GRIDS_Ls.Item(0, i).Value)
                        End If
                    Next

                    ' w is the shortfall in tenths for the L grid, rounded as in the B branch.
                    w = CInt(((Double.Parse(LabelS_LEWN.Text) - tsum) * 10))
                    Dim s As Integer = 0

                    If .RowCount Mod 2 = 0 Then
                        s = CInt(.RowCount / 2)
                        For i As Integer = 0 To s
                            If w - i * 2 > 1 Then
                                .Item(0, s - 1 - i).Value = Format(Double.Parse(.Item(0, s - 1 - i).Value) + 0.1, "0.000")
                                .Item(0, s + i).Value = Format(Double.Parse(.Item(0, s + i).Value) + 0.1, "0.000")
                            ElseIf w - i * 2 = 1 Then
                                .Item(0, s - 1 - i).Value = Format(Double.Parse(.Item(0, s - 1 - i).Value) + 0.05, "0.000")
                                .Item(0, s + i).Value = Format(Double.Parse(.Item(0, s + i).Value) + 0.05, "0.000")
                            Else
                                Exit For
                            End If

                        Next
                    Else
                        s = CInt(Fix(.RowCount / 2))
                        If w > 0 Then
                            .Item(0, s).Value = Format(Double.Parse(.Item(0, s).Value) + 0.1, "0.000")
                        End If
                        For i As Integer = 1 To s
                            If w - i * 2 > 1 Then
                                .Item(0, s - i).Value = Format(Double.Parse(.Item(0, s - i).Value) + 0.1, "0.000")
                                .Item(0, s + i).Value = Format(Double.Parse(.Item(0, s + i).Value) + 0.1, "0.000")
                            ElseIf w - i * 2 = 1 Then
                                .Item(0, s - i).Value = Format(Double.Parse(.Item(0, s - i).Value) + 0.05, "0.000")
                                .Item(0, s + i).Value = Format(Double.Parse(.Item(0, s + i).Value) + 0.05, "0.000")
                            Else
                                Exit For
                            End If

                        Next
                    End If


                    ' Final correction for the L grid: the residual is split equally onto the
                    ' first and last rows.
                    tsum = 0
                    For i As Integer = 0 To Integer.Parse(As_TextBoxS_nL.Text) - 1
                        If IsNumeric(AeC_GRIDS_Ls.Item(0, i).Value) = True Then
                            tsum += Double.Parse(AeC_GRIDS_Ls.Item(0, i).Value)
                        End If
                    Next
                    If Double.Parse(LabelS_LEWN.Text) <> tsum Then
                        .Item(0, 0).Value = Format(Double.Parse(.Item(0, 0).Value) + (Double.Parse(LabelS_LEWN.Text) - tsum) / 2, "0.000")
                        .Item(0, .RowCount - 1).Value = Format(Double.Parse(.Item(0, .RowCount - 1).Value) + (Double.Parse(LabelS_LEWN.Text) - tsum) / 2, "0.000")
                    End If

                End If

            End With
        End If
        ' The flag is cleared before both totals are refreshed, or they would be skipped. Both
        ' directions are refreshed even though only one grid changed.
        updateSkip = False
        UpdateBSum()
        UpdateLSum()
    End Sub

    ''' <summary>
    ''' Shows a guidance message in LabelS_m when any of the four room controls gains focus or the
    ''' mouse enters it.
    ''' </summary>
    Private Sub TextBox_Enter_S(sender As Object, e As EventArgs) Handles As_TextBoxS_nB.Enter, As_TextBoxS_nB.MouseEnter,
                                                                      As_TextBoxS_nL.Enter, As_TextBoxS_nL.MouseEnter,
                                                                      AeC_GRIDS_Bs.Enter, AeC_GRIDS_Bs.MouseEnter,
                                                                      AeC_GRIDS_Ls.Enter, AeC_GRIDS_Ls.MouseEnter
        If sender Is As_TextBoxS_nB Then
            LabelS_m.Text = "法線直角方向の室数を" & Environment.NewLine & "　　　　　　　　　　　入力してください。"
        ElseIf sender Is As_TextBoxS_nL Then
            LabelS_m.Text = "法線平行方向の室数を" & Environment.NewLine & "　　　　　　　　　　　入力してください。"
        ElseIf sender Is AeC_GRIDS_Bs Then
            LabelS_m.Text = "法線直角方向の室幅を" & Environment.NewLine & "　　　　　　　　　　　入力してください。"
        ElseIf sender Is AeC_GRIDS_Ls Then
            LabelS_m.Text = "法線平行方向の室幅を" & Environment.NewLine & "　　　　　　　　　　　入力してください。"
        End If
    End Sub

    ''' <summary>
    ''' A KHSw of 0 leaves the checkbox clear and disables GroupBoxH_2; any other value checks it
    ''' and enables the group. HmKSw chooses between the two preview images in the same way as
    ''' CheckBoxH_HmKSw_CheckedChanged.
    ''' </summary>
    Public Sub DataToControl_H(ByVal C As Caisson)
        If C.H.KHSw = 0 Then
            CheckBoxH_KHSw.Checked = False
            GroupBoxH_2.Enabled = False
        Else
            CheckBoxH_KHSw.Checked = True
            GroupBoxH_2.Enabled = True
        End If
        As_TextBoxH_H.Text = Format(C.H.H, "0.000")
        As_TextBoxH_S.Text = Format(C.H.S, "0.000")
        ' Only Sf and Kb are shown, because ControlToData_H writes the single side-thickness box
        ' to all four sides and the single partition box to both Kb and Kl.
        As_TextBoxH_Sfblr.Text = Format(C.H.Sf, "0.000")
        As_TextBoxH_Kbl.Text = Format(C.H.Kb, "0.000")
        As_TextBoxH_Z.Text = Format(C.H.Z, "0.000")
        If C.H.HmKSw = 0 Then
            CheckBoxH_HmKSw.Checked = False
            PictureBoxH_1.BackgroundImage = My.Resources._03CH1
        Else
            CheckBoxH_HmKSw.Checked = True
            PictureBoxH_1.BackgroundImage = My.Resources._03CH2
        End If

    End Sub
    ''' <summary>
    ''' Writes the flags back as 0 or 1. The text boxes must hold parseable numbers, since
    ''' Double.Parse is used without a check.
    ''' </summary>
    Public Sub ControlToData_H(ByRef C As Caisson)
        If CheckBoxH_KHSw.Checked = False Then
            C.H.KHSw = 0
        Else
            C.H.KHSw = 1
        End If

        C.H.H = Double.Parse(As_TextBoxH_H.Text)
        C.H.S = Double.Parse(As_TextBoxH_S.Text)
        ' One text box supplies Sf, Sb, Sl and Sr, so the four sides always receive the same
        ' value.
        C.H.Sf = Double.Parse(As_TextBoxH_Sfblr.Text)
        C.H.Sb = Double.Parse(As_TextBoxH_Sfblr.Text)
        C.H.Sl = Double.Parse(As_TextBoxH_Sfblr.Text)
        C.H.Sr = Double.Parse(As_TextBoxH_Sfblr.Text)
        C.H.Kb = Double.Parse(As_TextBoxH_Kbl.Text)
        C.H.Kl = Double.Parse(As_TextBoxH_Kbl.Text)
        C.H.Z = Double.Parse(As_TextBoxH_Z.Text)
        If CheckBoxH_HmKSw.Checked = False Then
            C.H.HmKSw = 0
        Else
            C.H.HmKSw = 1
        End If

    End Sub

    ''' <summary>
    ''' Applies the same enable rule as DataToControl_H when the user toggles the checkbox.
    ''' </summary>
    Private Sub CheckBoxH_KHSw_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxH_KHSw.CheckedChanged
        If CheckBoxH_KHSw.Checked = False Then
            GroupBoxH_2.Enabled = False
        Else
            GroupBoxH_2.Enabled = True
        End If
    End Sub

    Private Sub CheckBoxH_HmKSw_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxH_HmKSw.CheckedChanged
        If CheckBoxH_HmKSw.Checked = False Then
            PictureBoxH_1.BackgroundImage = My.Resources._03CH1
        Else
            PictureBoxH_1.BackgroundImage = My.Resources._03CH2
        End If

    End Sub

    ''' <summary>
    ''' Shows a guidance message in LabelH_m for whichever H-tab control gains focus or has the
    ''' mouse over it.
    ''' </summary>
    Private Sub TextBox_Enter_H(sender As Object, e As EventArgs) Handles CheckBoxH_KHSw.MouseEnter, CheckBoxH_KHSw.Enter,
                                                                      As_TextBoxH_H.MouseEnter, As_TextBoxH_H.Enter,
                                                                      As_TextBoxH_S.MouseEnter, As_TextBoxH_S.Enter,
                                                                      As_TextBoxH_Sfblr.MouseEnter, As_TextBoxH_Sfblr.Enter,
                                                                      As_TextBoxH_Kbl.MouseEnter, As_TextBoxH_Kbl.Enter,
                                                                      As_TextBoxH_Z.MouseEnter, As_TextBoxH_Z.Enter,
                                                                      CheckBoxH_HmKSw.MouseEnter, CheckBoxH_HmKSw.Enter
        If sender Is CheckBoxH_KHSw Then
            LabelH_m.Text = "鉢巻の有無を選択してください。"
        ElseIf sender Is As_TextBoxH_H Then
            LabelH_m.Text = "鉢巻の高さを入力してください。"
        ElseIf sender Is As_TextBoxH_S Then
            LabelH_m.Text = "ハンチ部の高さを入力してください。"
        ElseIf sender Is As_TextBoxH_Sfblr Then
            LabelH_m.Text = "側壁部の厚さを入力してください。"
        ElseIf sender Is As_TextBoxH_Kbl Then
            LabelH_m.Text = "隔壁部の厚さを入力してください。"
        ElseIf sender Is As_TextBoxH_Z Then
            LabelH_m.Text = "天端からどのくらい離れた位置から鉢巻を配置するか入力してください。"
        ElseIf sender Is CheckBoxH_HmKSw Then
            LabelH_m.Text = "鉢巻の位置まで隔壁を下げるか選択してください。"
        End If
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex raises SelectedIndexChanged only when the index actually changes, so
    ''' the image is also set here directly. The FTp value must be a valid index for the combo's
    ''' items.
    ''' </summary>
    Public Sub DataToControl_F(ByVal C As Caisson)

        ComboBoxF_FTp.SelectedIndex = C.F.FTp
        If ComboBoxF_FTp.SelectedIndex = 0 Then
            PictureBoxF_1.BackgroundImage = My.Resources._04CF1
        ElseIf ComboBoxF_FTp.SelectedIndex = 1 Then
            PictureBoxF_1.BackgroundImage = My.Resources._04CF2
        ElseIf ComboBoxF_FTp.SelectedIndex = 2 Then
            PictureBoxF_1.BackgroundImage = My.Resources._04CF3
        ElseIf ComboBoxF_FTp.SelectedIndex = 3 Then
            PictureBoxF_1.BackgroundImage = My.Resources._04CF4
        ElseIf ComboBoxF_FTp.SelectedIndex = 4 Then
            PictureBoxF_1.BackgroundImage = My.Resources._04CF5
        ElseIf ComboBoxF_FTp.SelectedIndex = 5 Then
            PictureBoxF_1.BackgroundImage = My.Resources._04CF6
        ElseIf ComboBoxF_FTp.SelectedIndex = 6 Then
            PictureBoxF_1.BackgroundImage = My.Resources._04CF7
        End If
        As_TextBoxF_Fb.Text = Format(C.F.Fb, "0.000")
        As_TextBoxF_Fh.Text = Format(C.F.Fh, "0.000")
        As_TextBoxF_Fs.Text = Format(C.F.Fs, "0.000")

    End Sub
    ''' <summary>
    ''' When all three dimensions parse to exactly 0, FTp is stored as 4 whatever the combo shows.
    ''' Otherwise the combo's current index is stored.
    ''' </summary>
    Public Sub ControlToData_F(ByRef C As Caisson)

        C.F.Fb = Double.Parse(As_TextBoxF_Fb.Text)
        C.F.Fh = Double.Parse(As_TextBoxF_Fh.Text)
        C.F.Fs = Double.Parse(As_TextBoxF_Fs.Text)

        If C.F.Fb = 0 And C.F.Fh = 0 And C.F.Fs = 0 Then
            C.F.FTp = 4
        Else
            C.F.FTp = ComboBoxF_FTp.SelectedIndex
        End If


    End Sub

    ''' <summary>
    ''' Indexes 0 to 6 each select one of the seven preview images; any other index, including -1,
    ''' leaves the current image in place.
    ''' </summary>
    Private Sub ComboBoxF_FTp_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxF_FTp.SelectedIndexChanged
        If ComboBoxF_FTp.SelectedIndex = 0 Then
            PictureBoxF_1.BackgroundImage = My.Resources._04CF1
        ElseIf ComboBoxF_FTp.SelectedIndex = 1 Then
            PictureBoxF_1.BackgroundImage = My.Resources._04CF2
        ElseIf ComboBoxF_FTp.SelectedIndex = 2 Then
            PictureBoxF_1.BackgroundImage = My.Resources._04CF3
        ElseIf ComboBoxF_FTp.SelectedIndex = 3 Then
            PictureBoxF_1.BackgroundImage = My.Resources._04CF4
        ElseIf ComboBoxF_FTp.SelectedIndex = 4 Then
            PictureBoxF_1.BackgroundImage = My.Resources._04CF5
        ElseIf ComboBoxF_FTp.SelectedIndex = 5 Then
            PictureBoxF_1.BackgroundImage = My.Resources._04CF6
        ElseIf ComboBoxF_FTp.SelectedIndex = 6 Then
            PictureBoxF_1.BackgroundImage = My.Resources._04CF7
        End If
    End Sub

    ''' <summary>
    ''' Shows a guidance message in LabelF_m for the type combo and the three dimension boxes on
    ''' focus or mouse entry.
    ''' </summary>
    Private Sub TextBox_Enter_F(sender As Object, e As EventArgs) Handles ComboBoxF_FTp.MouseEnter, ComboBoxF_FTp.Enter,
                                                                      As_TextBoxF_Fh.MouseEnter, As_TextBoxF_Fh.Enter,
                                                                      As_TextBoxF_Fb.MouseEnter, As_TextBoxF_Fb.Enter,
                                                                      As_TextBoxF_Fs.MouseEnter, As_TextBoxF_Fs.Enter
        If sender Is ComboBoxF_FTp Then
            LabelF_m.Text = "フーチングの種類を選択してください。"
        ElseIf sender Is As_TextBoxF_Fh Then
            LabelF_m.Text = "高さを入力してください。"
        ElseIf sender Is As_TextBoxF_Fb Then
            LabelF_m.Text = "幅を入力してください。"
        ElseIf sender Is As_TextBoxF_Fs Then
            LabelF_m.Text = "ハンチを入力してください。"
        End If
    End Sub


End Class
