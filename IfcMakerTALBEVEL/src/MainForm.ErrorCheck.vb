' Checks the input of each block type before it is used, builds a readable error report, and
' handles the New command of the File menu. Each *ErrorCheck function reads one block object and
' sorts every failed rule into a message list chosen by the kind of rule broken, such as strictly
' positive, non-negative, sums equal, count in range or name present. It then appends those lists
' to the caller's allText under the block's name. The functions return True when at least one
' problem was found, so a caller can check many blocks in turn and show one combined report. The
' New handler resets the form's block data and views, then writes the emptied data to a file under
' appPath.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False and leaves allText untouched when the caisson passes every rule; otherwise it
    ''' appends a section and returns True. The lists sort messages by category: erL1 holds values
    ''' that must be greater than zero, erL2 values that must be zero or more, erL3 sums that must
    ''' match a derived total, erL4 room counts outside 1 to 10, and erL5 missing names. allText is
    ''' ByRef and only ever appended to, so clearing it between runs is up to the caller.
    ''' </summary>
    Public Function CaissonErrorCheck(WD As Caisson, ByRef allText As String) As Boolean
        Dim sErrText1 As String = ""
        Dim sErrText2 As String = ""
        Dim sErrText3 As String = ""
        Dim sErrText4 As String = ""
        Dim sErrText5 As String = ""

        Dim erL1 As New List(Of String)
        Dim erL2 As New List(Of String)
        Dim erL3 As New List(Of String)
        Dim erL4 As New List(Of String)
        Dim erL5 As New List(Of String)

        ' VB string equality treats Nothing as an empty string, so a missing name and an empty
        ' name are both flagged; Or evaluates both sides, which does no harm here.
        If WD.Name = Nothing Or WD.Name = "" Then
            erL5.Add("基本条件-名称")
        End If

        If WD.CK.B <= 0 Then
            erL1.Add("基本条件-幅")
        End If
        If WD.CK.Sf <= 0 Then
            erL1.Add("基本条件-前壁厚")
        End If
        If WD.CK.Sb <= 0 Then
            erL1.Add("基本条件-後壁厚")
        End If
        ' The partition thickness Kb only matters when there is more than one room across, so with
        ' nB = 1 it may be zero.
        If Not WD.CS.nB = 1 Then
            If WD.CK.Kb <= 0 Then
                erL1.Add("基本条件-隔壁厚(法直)")
            End If
        End If

        If WD.CK.L <= 0 Then
            erL1.Add("基本条件-延長")
        End If
        If WD.CK.Sl <= 0 Or WD.CK.Sr <= 0 Then
            erL1.Add("基本条件-側壁厚(法平)")
        End If
        ' The same rule applies along the length: Kl is only required when nL is not 1.
        If Not WD.CS.nL = 1 Then
            If WD.CK.Kl <= 0 Then
                erL1.Add("基本条件-隔壁厚(法平)")
            End If
        End If

        If WD.CK.H <= 0 Then
            erL1.Add("基本条件-高さ")
        End If

        ' Base thickness Bp and haunch Hn may be zero, so only negative values are reported, and
        ' they go to erL2.
        If WD.CK.Bp < 0 Then
            erL2.Add("基本条件-底版厚")
        End If

        If WD.CK.Hn < 0 Then
            erL2.Add("基本条件-ハンチ")
        End If

        ' Room counts outside 1..10 go to erL4, but this check does not stop the sums below from
        ' running, so a bad count can also produce a sum mismatch.
        If WD.CS.nB <= 0 Or WD.CS.nB >= 11 Then
            erL4.Add("室寸法-室数-法直方向")
        End If

        If WD.CS.nL <= 0 Or WD.CS.nL >= 11 Then
            erL4.Add("室寸法-室数-法平方向")
        End If

        ' InputSum collects the entered room widths and EffcSum the clear width they must fill;
        ' both variables are reused for the length direction and for the fill layers.
        Dim InputSum As Double = 0.0
        Dim EffcSum As Double = 0.0

        Dim ns As Integer
        ' Each room width must be positive and is labeled through CalTool.n2column with a 1-based
        ' index. An empty Bs list leaves InputSum at 0, which fails the sum check whenever the
        ' clear width is nonzero.
        For ns = 0 To WD.CS.Bs.Count - 1
            If WD.CS.Bs.Item(ns) <= 0 Then
                erL1.Add("室寸法-室幅-法直方向-" & CalTool.n2column(ns + 1))
            End If
            InputSum = InputSum + WD.CS.Bs.Item(ns)
        Next

        ' The clear width is the outer width less the front and back walls, less one partition for
        ' each gap between rooms. Example: B = 10, Sf = 1, Sb = 1, Kb = 0.5 and nB = 3 give 10 - 1
        ' - 1 - 0.5 * 2 = 7, so the three entries in Bs must total 7.
        If WD.CS.nB < 2 Then
            EffcSum = WD.CK.B - WD.CK.Sf - WD.CK.Sb
        Else
            EffcSum = WD.CK.B - WD.CK.Sf - WD.CK.Sb - WD.CK.Kb * (WD.CS.nB - 1)
        End If

        If EffcSum <= 0 Then
            erL1.Add("基本条件-室幅-法直方向-有効幅")
        End If

        ' The 0.001 tolerance absorbs floating-point error from adding decimal inputs, so 2.3 +
        ' 2.3 + 2.4 still matches 7.
        If Math.Abs(InputSum - EffcSum) > 0.001 Then
            erL3.Add("室寸法-室幅-法直方向-入力値合計=有効幅")
        End If

        InputSum = 0.0
        EffcSum = 0.0
        Dim nx As Integer
        ' Length-direction rooms are labeled with a plain 1-based number rather than through
        ' CalTool.n2column.
        For nx = 0 To WD.CS.Ls.Count - 1
            If WD.CS.Ls.Item(nx) <= 0 Then
                erL1.Add("室寸法-室幅-法平方向-" & (nx + 1).ToString)
            End If

            InputSum = InputSum + WD.CS.Ls.Item(nx)
        Next

        ' The same derivation runs along the length: L less the side walls Sl and Sr and (nL - 1)
        ' partitions of thickness Kl. For example, L = 20, Sl = Sr = 1, Kl = 0.5 and nL = 4 leave
        ' 16.5.
        If WD.CS.nL < 2 Then
            EffcSum = WD.CK.L - WD.CK.Sl - WD.CK.Sr
        Else
            EffcSum = WD.CK.L - WD.CK.Sl - WD.CK.Sr - WD.CK.Kl * (WD.CS.nL - 1)
        End If

        If EffcSum <= 0 Then
            erL1.Add("基本条件-室幅-法平方向-有効幅")
        End If

        If Math.Abs(InputSum - EffcSum) > 0.001 Then
            erL3.Add("室寸法-室幅-法平方向-入力値合計=有効幅")
        End If

        ' The rules for WD.H apply only when KHSw is 1; otherwise none of its fields are checked.
        If WD.H.KHSw = 1 Then
            If WD.H.H <= 0 Then
                erL1.Add("鉢巻-高さ")
            End If
            If WD.H.S < 0 Then
                erL2.Add("鉢巻-ハンチ部厚さ")
            End If
            If WD.H.Sf < 0 Then
                erL2.Add("鉢巻-側壁部厚さ")
            End If
            If WD.H.Kl < 0 Then
                erL2.Add("鉢巻-隔壁部厚さ")
            End If
            ' With a single room in both directions there is no partition, so Sf alone must be
            ' positive.
            If WD.CS.nB = 1 And WD.CS.nL = 1 And WD.H.Sf <= 0 Then
                erL1.Add("鉢巻-側壁部厚さ")
            End If

            ' At least one of Sf and Kl must be positive; they may not both be zero or less.
            If WD.H.Sf <= 0 And WD.H.Kl <= 0 Then
                erL1.Add("鉢巻-側壁部厚さ または 隔壁部厚さ")
            End If

            If WD.H.Z < 0 Then
                erL2.Add("鉢巻-天端からの距離")
            End If
            ' When HmKSw is also 1, Z must be strictly positive rather than just non-negative. A Z
            ' of 0 is then reported only in erL1, while a negative Z lands in both erL1 and erL2.
            If WD.H.HmKSw = 1 And WD.H.Z <= 0 Then
                erL1.Add("鉢巻-天端からの距離")
            End If
        End If

        ' All footing dimension checks are skipped when FTp equals 4.
        If WD.F.FTp <> 4 Then
            If WD.F.Fh <= 0 Then
                erL1.Add("フーチング-高さ")
            End If
            If WD.F.Fb <= 0 Then
                erL1.Add("フーチング-幅")
            End If
            If WD.F.Fs < 0 Then
                erL2.Add("フーチング-ハンチ")
            End If
        End If

        ' Fill layers must stack up to the inner height H - Bp. When layers carry several
        ' thicknesses, WSum holds one running total per thickness column.
        Dim WSum As New List(Of Double)
        InputSum = 0.0
        EffcSum = WD.CK.H - WD.CK.Bp

        If EffcSum <= 0 Then
            erL1.Add("中詰材-層厚-有効層厚")
        End If
        ' With no layers the loop below never runs, so the sum rule is reported here instead.
        If WD.N.NZ.Count = 0 Then
            erL3.Add("中詰材-層厚-層厚合計=有効層厚")
        End If
        Dim nn As Integer
        Dim nt As Integer
        For nn = 0 To WD.N.NZ.Count - 1
            If WD.N.NZ(nn).Name = Nothing Or WD.N.NZ(nn).Name = "" Then
                erL5.Add("中詰材-" & (nn + 1).ToString & "名称")
            End If

            ' With SlTSw = 0 only the first thickness of each layer counts, and the total is
            ' compared once, on the last layer. Example: H = 5 and Bp = 1 give 4, so layers of 1.5
            ' and 2.5 pass.
            If WD.N.SlTSw = 0 Then
                If WD.N.NZ(nn).SlT(0) < 0 Then
                    erL2.Add("中詰材-" & (nn + 1).ToString & "層厚")
                End If
                InputSum = InputSum + WD.N.NZ(nn).SlT(0)
                If nn = WD.N.NZ.Count - 1 Then
                    If Math.Abs(InputSum - EffcSum) > 0.001 Then
                        erL3.Add("中詰材-層厚-層厚合計=有効層厚")
                    End If
                End If
            Else
                ' Otherwise each thickness index is a separate column whose layers must add up to
                ' H - Bp. WSum gets one slot per entry while the first layer is read, and later
                ' layers add into those slots by index.
                For nt = 0 To WD.N.NZ(nn).SlT.Count - 1
                    If nn = 0 Then
                        WSum.Add(0.0)
                    End If

                    If WD.N.NZ(nn).SlT(nt) < 0 Then
                        erL2.Add("中詰材-" & (nn + 1) & "層厚" & CalTool.n2column(nt + 1))
                    End If

                    WSum(nt) += WD.N.NZ(nn).SlT(nt)

                    ' Each column total is checked only after the last layer has been added, and a
                    ' mismatch is labeled through CalTool.n2column.
                    If nn = WD.N.NZ.Count - 1 Then
                        If Math.Abs(WSum(nt) - EffcSum) > 0.001 Then
                            erL3.Add("中詰材-層厚" & CalTool.n2column(nt + 1) & "-層厚合計=有効層厚")
                        End If
                    End If
                Next
            End If
        Next

        sErrText1 = ""
        sErrText2 = ""
        sErrText3 = ""
        sErrText4 = ""
        sErrText5 = ""
        ' The report is built only when some list has entries. The section starts with the block
        ' name; then each non-empty list gets a heading naming the rule, its items joined by line
        ' breaks, and a blank line.
        If erL1.Count = 0 And erL2.Count = 0 And erL3.Count = 0 And erL4.Count = 0 And erL5.Count = 0 Then
            Return False
        Else
            ' If the name itself was the error, the header line holds just the marker, since
            ' Nothing concatenates as an empty string.
            allText = allText & "〇" & WD.Name & Environment.NewLine
            If erL1.Count > 0 Then
                allText = allText & "・「0 < N」になるように入力してください" & Environment.NewLine
                Dim n As Integer
                For n = 0 To erL1.Count - 1
                    ' The last item gets no trailing line break, so the two breaks added after the
                    ' loop end its line and leave exactly one blank line before the next section.
                    If n = erL1.Count - 1 Then
                        sErrText1 = sErrText1 & erL1(n)
                    Else
                        sErrText1 = sErrText1 & erL1(n) & Environment.NewLine
                    End If
                Next
                allText = allText & sErrText1 & Environment.NewLine & Environment.NewLine
            End If
            If erL2.Count > 0 Then
                allText = allText & "・「0 <= N」になるように入力してください" & Environment.NewLine
                Dim n As Integer
                For n = 0 To erL2.Count - 1
                    If n = erL2.Count - 1 Then
                        sErrText2 = sErrText2 & erL2(n)
                    Else
                        sErrText2 = sErrText2 & erL2(n) & Environment.NewLine
                    End If
                Next
                allText = allText & sErrText2 & Environment.NewLine & Environment.NewLine
            End If
            If erL3.Count > 0 Then
                allText = allText & "・「N1 = N2」になるように入力してください" & Environment.NewLine
                Dim n As Integer
                For n = 0 To erL3.Count - 1
                    If n = erL3.Count - 1 Then
                        sErrText3 = sErrText3 & erL3(n)
                    Else
                        sErrText3 = sErrText3 & erL3(n) & Environment.NewLine
                    End If
                Next
                allText = allText & sErrText3 & Environment.NewLine & Environment.NewLine
            End If
            If erL4.Count > 0 Then
                allText = allText & "・「1 <= N <= 10」になるように入力してください" & Environment.NewLine
                Dim n As Integer
                For n = 0 To erL4.Count - 1
                    If n = erL4.Count - 1 Then
                        sErrText4 = sErrText4 & erL4(n)
                    Else
                        sErrText4 = sErrText4 & erL4(n) & Environment.NewLine
                    End If
                Next
                allText = allText & sErrText4 & Environment.NewLine & Environment.NewLine
            End If
            If erL5.Count > 0 Then
                allText = allText & "・「名称」を入力してください" & Environment.NewLine
                Dim n As Integer
                For n = 0 To erL5.Count - 1
                    If n = erL5.Count - 1 Then
                        sErrText5 = sErrText5 & erL5(n)
                    Else
                        sErrText5 = sErrText5 & erL5(n) & Environment.NewLine
                    End If
                Next
                allText = allText & sErrText5 & Environment.NewLine & Environment.NewLine
            End If
            ' True tells the caller that this block produced at least one message.
            Return True
        End If

    End Function

    ''' <summary>
    ''' Follows the same contract as CaissonErrorCheck, but the list roles differ: erL4 holds
    ''' missing names and erL5 a last fill layer thinner than Hn. Unlike the caisson check, the base
    ''' thickness Bp must be strictly positive here.
    ''' </summary>
    Public Function LBlockErrorCheck(WD As LBlock, ByRef allText As String) As Boolean
        Dim sErrText1 As String = ""
        Dim sErrText2 As String = ""
        Dim sErrText3 As String = ""
        Dim sErrText4 As String = ""
        Dim sErrText5 As String = ""

        Dim erL1 As New List(Of String)
        Dim erL2 As New List(Of String)
        Dim erL3 As New List(Of String)
        Dim erL4 As New List(Of String)
        Dim erL5 As New List(Of String)

        If WD.Name = Nothing Or WD.Name = "" Then
            erL4.Add("基本条件-名称")
        End If

        If WD.LBK.B <= 0 Then
            erL1.Add("基本条件-幅")
        End If
        If WD.LBK.Sf <= 0 Then
            erL1.Add("基本条件-前壁厚")
        End If
        If WD.LBK.L <= 0 Then
            erL1.Add("基本条件-延長")
        End If
        If WD.LBK.H <= 0 Then
            erL1.Add("基本条件-高さ")
        End If
        If WD.LBK.Bp <= 0 Then
            erL1.Add("基本条件-底版厚")
        End If
        If WD.LBK.Hn < 0 Then
            erL2.Add("基本条件-ハンチ")
        End If

        If WD.LBK.FhBh < 0 Then
            erL2.Add("基本条件-扶壁-背面高")
        End If

        ' FhTL and FhT must be positive, while the rear height FhBh may be zero.
        If WD.LBK.FhTL <= 0 Then
            erL1.Add("基本条件-扶壁-頂長")
        End If
        If WD.LBK.FhT <= 0 Then
            erL1.Add("基本条件-扶壁-壁厚")
        End If

        ' The spacing Ls is only needed when nF is greater than 1.
        If WD.LBK.nF > 1 Then
            If WD.LBK.Ls <= 0 Then
                erL1.Add("基本条件-扶壁-壁間隔")
            End If
        End If

        ' Footing checks are skipped here when FTp equals 2, not 4 as in the caisson check.
        If WD.F.FTp <> 2 Then
            If WD.F.Fh <= 0 Then
                erL1.Add("フーチング-高さ")
            End If
            If WD.F.Fb <= 0 Then
                erL1.Add("フーチング-幅")
            End If
            If WD.F.Fs < 0 Then
                erL2.Add("フーチング-ハンチ")
            End If
        End If


        Dim InputSum As Double = 0.0
        Dim EffcSum As Double = 0.0
        ' The layers in WD.U.NZ use only their first thickness SlT(0) and must total H - Bp within
        ' 0.001; an empty list is reported directly.
        EffcSum = WD.LBK.H - WD.LBK.Bp
        If EffcSum <= 0 Then
            erL1.Add("裏込材-層厚-有効層厚")
        End If
        If WD.U.NZ.Count = 0 Then
            erL3.Add("裏込材-層厚-層厚合計=有効層厚")
        End If
        Dim nn As Integer
        For nn = 0 To WD.U.NZ.Count - 1
            If WD.U.NZ(nn).Name = Nothing Or WD.U.NZ(nn).Name = "" Then
                erL4.Add("裏込材-" & (nn + 1).ToString & "名称")
            End If

            If WD.U.NZ(nn).SlT(0) < 0 Then
                erL2.Add("裏込材-" & (nn + 1).ToString & "-層厚")
            End If
            InputSum = InputSum + WD.U.NZ(nn).SlT(0)
            If nn = WD.U.NZ.Count - 1 Then
                If Math.Abs(InputSum - EffcSum) > 0.001 Then
                    erL3.Add("裏込材-層厚-層厚合計=有効層厚")
                End If
                ' The last layer in the list must be at least Hn thick, and the erL5 heading
                ' describes it as the lowest layer. Example: with Hn = 0.5, a last layer of 0.3 is
                ' reported while 0.5 is accepted.
                If WD.U.NZ(nn).SlT(0) < WD.LBK.Hn Then
                    erL5.Add("裏込材-" & (nn + 1).ToString & "-層厚")
                End If
            End If
        Next

        sErrText1 = ""
        sErrText2 = ""
        sErrText3 = ""
        sErrText4 = ""
        sErrText5 = ""
        ' The report layout is the same as in CaissonErrorCheck, with headings that follow this
        ' function's list roles.
        If erL1.Count = 0 And erL2.Count = 0 And erL3.Count = 0 And erL4.Count = 0 And erL5.Count = 0 Then
            Return False
        Else
            allText = allText & "〇" & WD.Name & Environment.NewLine
            If erL1.Count > 0 Then
                allText = allText & "・「0 < N」になるように入力してください" & Environment.NewLine
                Dim n As Integer
                For n = 0 To erL1.Count - 1
                    If n = erL1.Count - 1 Then
                        sErrText1 = sErrText1 & erL1(n)
                    Else
                        sErrText1 = sErrText1 & erL1(n) & Environment.NewLine
                    End If
                Next
                allText = allText & sErrText1 & Environment.NewLine & Environment.NewLine
            End If
            If erL2.Count > 0 Then
                allText = allText & "・「0 <= N」になるように入力してください" & Environment.NewLine
                Dim n As Integer
                For n = 0 To erL2.Count - 1
                    If n = erL2.Count - 1 Then
                        sErrText2 = sErrText2 & erL2(n)
                    Else
                        sErrText2 = sErrText2 & erL2(n) & Environment.NewLine
                    End If
                Next
                allText = allText & sErrText2 & Environment.NewLine & Environment.NewLine
            End If
            If erL3.Count > 0 Then
                allText = allText & "・「N1 = N2」になるように入力してください" & Environment.NewLine
                Dim n As Integer
                For n = 0 To erL3.Count - 1
                    If n = erL3.Count - 1 Then
                        sErrText3 = sErrText3 & erL3(n)
                    Else
                        sErrText3 = sErrText3 & erL3(n) & Environment.NewLine
                    End If
                Next
                allText = allText & sErrText3 & Environment.NewLine & Environment.NewLine
            End If
            If erL4.Count > 0 Then
                allText = allText & "・「名称」を入力してください" & Environment.NewLine
                Dim n As Integer
                For n = 0 To erL4.Count - 1
                    If n = erL4.Count - 1 Then
                        sErrText4 = sErrText4 & erL4(n)
                    Else
                        sErrText4 = sErrText4 & erL4(n) & Environment.NewLine
                    End If
                Next
                allText = allText & sErrText4 & Environment.NewLine & Environment.NewLine
            End If
            If erL5.Count > 0 Then
                allText = allText & "・「裏込材の最下層はハンチ幅より大きい値」を入力してください" & Environment.NewLine
                Dim n As Integer
                For n = 0 To erL5.Count - 1
                    If n = erL5.Count - 1 Then
                        sErrText5 = sErrText5 & erL5(n)
                    Else
                        sErrText5 = sErrText5 & erL5(n) & Environment.NewLine
                    End If
                Next
                allText = allText & sErrText5 & Environment.NewLine & Environment.NewLine
            End If
            Return True
        End If
    End Function

    ''' <summary>
    ''' Follows the same contract and list roles as LBlockErrorCheck, for a block with an inclined
    ''' front wall. Its effective fill height also deducts an amount derived from the wall slope,
    ''' the wall thickness and the haunch.
    ''' </summary>
    Public Function SLBlockErrorCheck(WD As SLBlock, ByRef allText As String) As Boolean
        Dim sErrText1 As String = ""
        Dim sErrText2 As String = ""
        Dim sErrText3 As String = ""
        Dim sErrText4 As String = ""
        Dim sErrText5 As String = ""

        Dim erL1 As New List(Of String)
        Dim erL2 As New List(Of String)
        Dim erL3 As New List(Of String)
        Dim erL4 As New List(Of String)
        Dim erL5 As New List(Of String)

        If WD.Name = Nothing Or WD.Name = "" Then
            erL4.Add("基本条件-名称")
        End If

        If WD.SLBK.B <= 0 Then
            erL1.Add("基本条件-幅")
        End If
        If WD.SLBK.Sf <= 0 Then
            erL1.Add("基本条件-前壁厚")
        End If
        ' SfVh may be zero, while the horizontal offset SfSb must be strictly positive.
        If WD.SLBK.SfVh < 0 Then
            erL2.Add("基本条件-前壁鉛直部高")
        End If
        If WD.SLBK.SfSb <= 0 Then
            erL1.Add("基本条件-前壁水平距離")
        End If
        If WD.SLBK.L <= 0 Then
            erL1.Add("基本条件-延長")
        End If
        If WD.SLBK.H <= 0 Then
            erL1.Add("基本条件-高さ")
        End If
        If WD.SLBK.Bp <= 0 Then
            erL1.Add("基本条件-底版厚")
        End If
        If WD.SLBK.Hn < 0 Then
            erL2.Add("基本条件-ハンチ")
        End If

        If WD.SLBK.FhSh < 0 Then
            erL2.Add("基本条件-扶壁-背面控除高")
        End If

        If WD.SLBK.FhSb < 0 Then
            erL2.Add("基本条件-扶壁-天端控除長")
        End If

        If WD.SLBK.FhT <= 0 Then
            erL1.Add("基本条件-扶壁-壁厚")
        End If

        Dim InputSum As Double = 0.0
        Dim EffcSum As Double = 0.0

        ' Math.Atan2 returns, in radians, the angle whose tangent is SfSb over (H - SfVh), and Sf0
        ' scales Sf + Hn by the sine of that angle. Example: SfSb = 3 and H - SfVh = 4 give a sine
        ' of 0.6, so Sf = 1 and Hn = 0.5 give Sf0 = 0.9.
        Dim Deg As Double = Math.Atan2(WD.SLBK.SfSb, WD.SLBK.H - WD.SLBK.SfVh)
        Dim Sf0 As Double
        Sf0 = (WD.SLBK.Sf + WD.SLBK.Hn) * Math.Sin(Deg)

        ' The height is rounded to three decimal places through Format and Double.Parse before the
        ' sum comparison. Continuing the example, H = 6, Bp = 1 and Sf0 = 0.9 give 4.1.
        EffcSum = Double.Parse(Format(WD.SLBK.H - WD.SLBK.Bp - Sf0, "0.000"))

        If EffcSum <= 0 Then
            erL1.Add("裏込材-層厚-有効層厚")
        End If
        If WD.U.NZ.Count = 0 Then
            erL3.Add("裏込材-層厚-層厚合計=有効層厚")
        End If
        Dim nn As Integer
        For nn = 0 To WD.U.NZ.Count - 1
            If WD.U.NZ(nn).Name = Nothing Or WD.U.NZ(nn).Name = "" Then
                erL4.Add("裏込材-" & (nn + 1).ToString & "名称")
            End If

            If WD.U.NZ(nn).SlT(0) < 0 Then
                erL2.Add("裏込材-" & (nn + 1).ToString & "-層厚")
            End If
            InputSum = InputSum + WD.U.NZ(nn).SlT(0)
            If nn = WD.U.NZ.Count - 1 Then
                If Math.Abs(InputSum - EffcSum) > 0.001 Then
                    erL3.Add("裏込材-層厚-層厚合計=有効層厚")
                End If
                ' As in LBlockErrorCheck, the last layer must be at least Hn thick.
                If WD.U.NZ(nn).SlT(0) < WD.SLBK.Hn Then
                    erL5.Add("裏込材-" & (nn + 1).ToString & "-層厚")
                End If
            End If
        Next

        sErrText1 = ""
        sErrText2 = ""
        sErrText3 = ""
        sErrText4 = ""
        sErrText5 = ""
        ' The report layout matches the other checks.
        If erL1.Count = 0 And erL2.Count = 0 And erL3.Count = 0 And erL4.Count = 0 And erL5.Count = 0 Then
            Return False
        Else
            allText = allText & "〇" & WD.Name & Environment.NewLine
            If erL1.Count > 0 Then
                allText = allText & "・「0 < N」になるように入力してください" & Environment.NewLine
                Dim n As Integer
                For n = 0 To erL1.Count - 1
                    If n = erL1.Count - 1 Then
                        sErrText1 = sErrText1 & erL1(n)
                    Else
                        sErrText1 = sErrText1 & erL1(n) & Environment.NewLine
                    End If
                Next
                allText = allText & sErrText1 & Environment.NewLine & Environment.NewLine
            End If
            If erL2.Count > 0 Then
                allText = allText & "・「0 <= N」になるように入力してください" & Environment.NewLine
                Dim n As Integer
                For n = 0 To erL2.Count - 1
                    If n = erL2.Count - 1 Then
                        sErrText2 = sErrText2 & erL2(n)
                    Else
                        sErrText2 = sErrText2 & erL2(n) & Environment.NewLine
                    End If
                Next
                allText = allText & sErrText2 & Environment.NewLine & Environment.NewLine
            End If
            If erL3.Count > 0 Then
                allText = allText & "・「N1 = N2」になるように入力してください" & Environment.NewLine
                Dim n As Integer
                For n = 0 To erL3.Count - 1
                    If n = erL3.Count - 1 Then
                        sErrText3 = sErrText3 & erL3(n)
                    Else
                        sErrText3 = sErrText3 & erL3(n) & Environment.NewLine
                    End If
                Next
                allText = allText & sErrText3 & Environment.NewLine & Environment.NewLine
            End If
            If erL4.Count > 0 Then
                allText = allText & "・「名称」を入力してください" & Environment.NewLine
                Dim n As Integer
                For n = 0 To erL4.Count - 1
                    If n = erL4.Count - 1 Then
                        sErrText4 = sErrText4 & erL4(n)
                    Else
                        sErrText4 = sErrText4 & erL4(n) & Environment.NewLine
                    End If
                Next
                allText = allText & sErrText4 & Environment.NewLine & Environment.NewLine
            End If
            If erL5.Count > 0 Then
                allText = allText & "・「裏込材の最下層はハンチ幅より大きい値」を入力してください" & Environment.NewLine
                Dim n As Integer
                For n = 0 To erL5.Count - 1
                    If n = erL5.Count - 1 Then
                        sErrText5 = sErrText5 & erL5(n)
                    Else
                        sErrText5 = sErrText5 & erL5(n) & Environment.NewLine
                    End If
                Next
                allText = allText & sErrText5 & Environment.NewLine & Environment.NewLine
            End If
            Return True
        End If
    End Function

    ''' <summary>
    ''' Checks a block defined by a list of points, testing only the name, the length L and the
    ''' point count; the point coordinates themselves are never examined. Here erL2 stands for the
    ''' at-least-three-points rule and erL4 for a missing name.
    ''' </summary>
    Public Function ArbBlockErrorCheck(WD As ArbBlock, ByRef allText As String) As Boolean
        Dim sErrText1 As String = ""
        Dim sErrText2 As String = ""
        Dim sErrText3 As String = ""
        Dim sErrText4 As String = ""

        Dim erL1 As New List(Of String)
        Dim erL2 As New List(Of String)
        Dim erL3 As New List(Of String)
        Dim erL4 As New List(Of String)

        If WD.Name = Nothing Or WD.Name = "" Then
            erL4.Add("基本条件-名称")
        End If

        If WD.ABK.L <= 0 Then
            erL1.Add("基本条件-延長")
        End If
        ' Fewer than three points cannot outline a closed shape with area, so such counts go to
        ' erL2 under the "3 <= N" heading.
        If WD.ABK.Pnt.Count < 3 Then
            erL2.Add("基本条件-構成点数")
        End If

        sErrText1 = ""
        sErrText2 = ""
        sErrText3 = ""
        sErrText4 = ""
        ' The report layout is the same as in the other checks, using four lists.
        If erL1.Count = 0 And erL2.Count = 0 And erL3.Count = 0 And erL4.Count = 0 Then
            Return False
        Else
            allText = allText & "〇" & WD.Name & Environment.NewLine
            If erL1.Count > 0 Then
                allText = allText & "・「0 < N」になるように入力してください" & Environment.NewLine
                Dim n As Integer
                For n = 0 To erL1.Count - 1
                    If n = erL1.Count - 1 Then
                        sErrText1 = sErrText1 & erL1(n)
                    Else
                        sErrText1 = sErrText1 & erL1(n) & Environment.NewLine
                    End If
                Next
                allText = allText & sErrText1 & Environment.NewLine & Environment.NewLine
            End If
            If erL2.Count > 0 Then
                allText = allText & "・「3 <= N」になるように入力してください" & Environment.NewLine
                Dim n As Integer
                For n = 0 To erL2.Count - 1
                    If n = erL2.Count - 1 Then
                        sErrText2 = sErrText2 & erL2(n)
                    Else
                        sErrText2 = sErrText2 & erL2(n) & Environment.NewLine
                    End If
                Next
                allText = allText & sErrText2 & Environment.NewLine & Environment.NewLine
            End If
            If erL3.Count > 0 Then
                allText = allText & "・「N1 = N2」になるように入力してください" & Environment.NewLine
                Dim n As Integer
                For n = 0 To erL3.Count - 1
                    If n = erL3.Count - 1 Then
                        sErrText3 = sErrText3 & erL3(n)
                    Else
                        sErrText3 = sErrText3 & erL3(n) & Environment.NewLine
                    End If
                Next
                allText = allText & sErrText3 & Environment.NewLine & Environment.NewLine
            End If
            If erL4.Count > 0 Then
                allText = allText & "・「名称」を入力してください" & Environment.NewLine
                Dim n As Integer
                For n = 0 To erL4.Count - 1
                    If n = erL4.Count - 1 Then
                        sErrText4 = sErrText4 & erL4(n)
                    Else
                        sErrText4 = sErrText4 & erL4(n) & Environment.NewLine
                    End If
                Next
                allText = allText & sErrText4 & Environment.NewLine & Environment.NewLine
            End If
            Return True
        End If
    End Function

    '------------------------------ファイルメニュー-------------------------------------
    Private Sub FNewMenuItem_Click(sender As Object, e As EventArgs) Handles FNewMenuItem.Click
        ' Starts a new empty project. When DataUpdateCheck returns False, nothing is cleared and
        ' the current data stays.
        If DataUpdateCheck() = False Then
            Exit Sub
        End If
        ' Clearing fileName drops the link to any open file. The recent-file items are hidden
        ' first, and GetRecentFiles is called afterwards.
        fileName = ""
        FRecentMenuItem1.Visible = False
        FRecentMenuItem2.Visible = False
        FRecentMenuItem3.Visible = False
        FRecentMenuItem4.Visible = False
        FRecentMenuItem5.Visible = False
        GetRecentFiles()
        ' Every block is removed from TALBEVELData.bi, and BlockNo = -1 then refers to no valid
        ' list index.
        TALBEVELData.bi.Clear()
        BlockNo = -1

        ' ModelView.GetPltParts fills asParts before ViewInit resets the view. ModelViewFlag is
        ' set to 1 before DispModelViewMenu and DispBlockMenu redraw the menus.
        Dim asParts As New AsPltParts
        ModelView.GetPltParts(asParts)
        ModelView.ViewInit()
        ModelViewFlag = 1

        DispModelViewMenu()
        DispBlockMenu()
        ' The block nodes under the tree's first root are removed. Panel1 is emptied before the
        ' model view panel is placed back in it and tagged "TabPage1".
        TreeView1.Nodes(0).Nodes.Clear()
        Panel1.Controls.Clear()

        Panel1.Controls.Add(ModelView.Panel1)
        Panel1.Tag = "TabPage1"

        ' The file is written after the data is cleared, so the file under appPath holds the empty
        ' project rather than the previous one.
        Call FileIO.writeXML(appPath & "\IFCMAKER.ORG", TALBEVELData)

        ' The title is set back to its fixed text.
        Me.Text = "IfcMaker(重力式)"
    End Sub


End Class
