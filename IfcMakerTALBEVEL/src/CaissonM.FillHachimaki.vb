Partial Public Class CaissonM

    ''' <summary>
    ''' 隔室一つ分の拡幅部（拡幅・水平ハンチ・隅角ハンチ）を作成する。wT(k) (k = 0..2) の sw = 1 のものについて、
    ''' 四面（低X・低Y・高X・高Y の順、wT(k).T の順）に厚さ T、Z から Z + H の拡幅を LayNo(14 + 3k) に、
    ''' その下の高さ S の三角ハンチを LayNo(15 + 3k) に、二つのハンチが出合う隅角部を LayNo(16 + 3k) に置く。
    ''' どれも隅の鉛直ハンチ（脚 wS）を避ける。kb（開口）は形状に用いない。
    ''' </summary>
    Public Sub Make_KkfHtmHanti(ByVal pntG As OpenTK.Vector3d, ByVal wB As Double, ByVal wL As Double, ByVal wS As Double,
                                ByVal wT As List(Of Kakufuku), ByVal kb As List(Of List(Of Kaikoubu)),
                                ByVal Plt As AsPltParts, ByVal LayNo As List(Of Integer))
        ' Only the plan position of pntG is used; every height comes from the wT entries, so
        ' pntG.Z has no effect here.
        Dim sx As Double = pntG.X
        Dim sy As Double = pntG.Y

        ' Each entry k draws on three layers starting at 14 + 3k, so LayNo must reach index 16 +
        ' 3·(wT.Count − 1). The array t holds four thicknesses indexed 0 low X, 1 low Y, 2 high X
        ' and 3 high Y, matching the face loops below.
        For k As Integer = 0 To wT.Count - 1
            If wT(k).sw <> 1 Then Continue For
            Dim t() As Double = wT(k).T
            Dim zb As Double = wT(k).Z
            Dim zt As Double = wT(k).Z + wT(k).H
            Dim hs As Double = wT(k).S

            '■　拡幅（低X・高X面は全長、低Y・高Y面はその間）
            If wT(k).H > 0.0001 Then
                ' The low and high X strips run the full chamber length, and the low and high Y
                ' strips are clipped to lie between them, so the four strips do not overlap.
                ' Chamber_Lines still trims the chamber corners, and no line here has a z slope,
                ' so Add_HanSolid produces plain extrusions.
                For w As Integer = 0 To 3
                    If t(w) <= 0.0001 Then Continue For
                    Dim ln As List(Of Double()) = Chamber_Lines(sx, sy, wB, wL, wS)
                    If w = 0 Then
                        ' The line -x ≥ -(sx + t0) keeps x ≤ sx + t0, which is a strip of
                        ' thickness t0 against the low X wall.
                        ln.Add(New Double() {-1, 0, -(sx + t(0)), 0})
                    ElseIf w = 2 Then
                        ln.Add(New Double() {1, 0, sx + wB - t(2), 0})
                    Else
                        ' These two lines bound the Y strip between the two X strips; with t0 = 0
                        ' the first bound is simply the wall.
                        ln.Add(New Double() {1, 0, sx + t(0), 0})
                        ln.Add(New Double() {-1, 0, -(sx + wB - t(2)), 0})
                        If w = 1 Then
                            ln.Add(New Double() {0, -1, -(sy + t(1)), 0})
                        Else
                            ln.Add(New Double() {0, 1, sy + wL - t(3), 0})
                        End If
                    End If
                    Me.Add_HanSolid(ln, zb, zt, Plt, LayNo(14 + 3 * k))
                Next
            End If

            ' Without a haunch height the entry ends after its widening, and this guard also keeps
            ' the divisions by hs below away from zero.
            If hs <= 0.0001 Then Continue For
            Dim z0 As Double = zb - hs

            ' 各隅で各面のハンチが鉛直ハンチと隣の面から離れる位置（隅から max(T, wS)）
            Dim eX0 As Double = Math.Max(t(0), wS)
            Dim eX2 As Double = Math.Max(t(2), wS)
            Dim eY1 As Double = Math.Max(t(1), wS)
            Dim eY3 As Double = Math.Max(t(3), wS)

            '■　水平ハンチ（隅角部の間の直線部）
            Dim Sw1 As CSwept34
            For w As Integer = 0 To 3
                If t(w) <= 0.0001 Then Continue For
                ' Each straight haunch is a triangle swept along its face, with one point on the
                ' wall at z0 and two at the widening's underside zb: one on the wall and one at
                ' the widening's thickness.
                Sw1 = New CSwept34
                Sw1.nPnt = 3
                If w = 0 Or w = 2 Then
                    ' Faces 0 and 2 sweep along Y from sy + eY1 for a length of wL − eY1 − eY3.
                    ' For example, wL = 5, eY1 = 0.3 and eY3 = 0.5 give 4.2, and a length that is
                    ' not above 0.0001 skips the face.
                    If wL - eY1 - eY3 <= 0.0001 Then Continue For
                    Dim fx As Double
                    Dim dx As Double
                    If w = 0 Then
                        fx = sx : dx = t(0)
                    Else
                        fx = sx + wB : dx = -t(2)
                    End If
                    Sw1.Pnt(0) = New OpenTK.Vector3d(fx, sy + eY1, z0)
                    If w = 0 Then
                        Sw1.Pnt(1) = New OpenTK.Vector3d(fx + dx, sy + eY1, zb)
                        Sw1.Pnt(2) = New OpenTK.Vector3d(fx, sy + eY1, zb)
                    Else
                        Sw1.Pnt(1) = New OpenTK.Vector3d(fx, sy + eY1, zb)
                        Sw1.Pnt(2) = New OpenTK.Vector3d(fx + dx, sy + eY1, zb)
                    End If
                    Sw1.length = wL - eY1 - eY3
                    Sw1.hk = Houkou.xz_y
                Else
                    If wB - eX0 - eX2 <= 0.0001 Then Continue For
                    Dim fy As Double
                    Dim dy As Double
                    If w = 1 Then
                        fy = sy : dy = t(1)
                    Else
                        fy = sy + wL : dy = -t(3)
                    End If
                    Sw1.Pnt(0) = New OpenTK.Vector3d(sx + eX0, fy, z0)
                    If w = 1 Then
                        Sw1.Pnt(1) = New OpenTK.Vector3d(sx + eX0, fy, zb)
                        Sw1.Pnt(2) = New OpenTK.Vector3d(sx + eX0, fy + dy, zb)
                    Else
                        Sw1.Pnt(1) = New OpenTK.Vector3d(sx + eX0, fy + dy, zb)
                        Sw1.Pnt(2) = New OpenTK.Vector3d(sx + eX0, fy, zb)
                    End If
                    Sw1.length = wB - eX0 - eX2
                    Sw1.hk = Houkou.yz_x
                End If
                Sw1.LayerNo = LayNo(15 + 3 * k)
                Sw1.cR = -1
                Sw1.cG = -1
                Sw1.cB = -1
                Sw1.cA = -1
                Plt.Item.Add(Sw1)
            Next

            '■　隅角ハンチ　隅ごとに、隅から内側の拡幅の角へ向かう鉛直面（留め）で二面のハンチを分ける
            ' 隅 c: 0 低X低Y, 1 高X低Y, 2 高X高Y, 3 低X高Y。u は X 側の面から、v は Y 側の面からの距離。
            Dim cx() As Double = {sx, sx + wB, sx + wB, sx}
            Dim cy() As Double = {sy, sy, sy + wL, sy + wL}
            Dim eu() As Double = {1, -1, -1, 1}
            Dim ev() As Double = {1, 1, -1, -1}
            Dim uW() As Integer = {0, 2, 2, 0}
            Dim vW() As Integer = {1, 1, 3, 3}
            For c As Integer = 0 To 3
                Dim a As Double = t(uW(c))
                Dim b As Double = t(vW(c))
                ' A corner is drawn when at least one of its faces has a widening. A thin face is
                ' set to exactly zero, so its side is dropped below and the miter line through (a,
                ' b) falls onto that face's wall.
                If a <= 0.0001 And b <= 0.0001 Then Continue For
                If a <= 0.0001 Then a = 0
                If b <= 0.0001 Then b = 0
                ' The values u0 and v0 equal the eX and eY values above for this corner, so each
                ' side of the corner haunch ends exactly where the straight haunch on that face
                ' begins.
                Dim u0 As Double = Math.Max(a, wS)
                Dim v0 As Double = Math.Max(b, wS)
                ' 鉛直ハンチの斜面が内側の角にかかり始める高さで分ける
                Dim zs As New List(Of Double)
                zs.Add(z0)
                If wS > 0.0001 Then
                    ' The haunch fronts u = a·s and v = b·s, with s = (z − z0)/hs, meet on the
                    ' miter at (a·s, b·s), which reaches the cut u + v = wS at s = wS/(a + b). For
                    ' example, a = b = 0.5, wS = 0.3, hs = 1 and z0 = 2 give a split at 2.3, and
                    ' each piece keeps a fixed vertex order.
                    Dim gs As Double = wS / (a + b)
                    If gs > 0.000001 And gs < 0.999999 Then zs.Add(z0 + gs * hs)
                End If
                zs.Add(zb)

                For side As Integer = 0 To 1
                    Dim ln As New List(Of Double())
                    If side = 0 Then
                        If a = 0 Then Continue For
                        ' Side 0 is the haunch on the X-side face: u ≥ 0, u ≤ a·(z − z0)/hs, which
                        ' grows from zero at z0 to a at zb, the miter −b·u + a·v ≥ 0, which leaves
                        ' the rest of the corner to side 1, and v ≤ v0.
                        ln.Add(Local_Line(cx(c), cy(c), eu(c), ev(c), 1, 0, 0, 0))
                        ln.Add(Local_Line(cx(c), cy(c), eu(c), ev(c), -1, 0, a * z0 / hs, -a / hs))
                        ln.Add(Local_Line(cx(c), cy(c), eu(c), ev(c), -b, a, 0, 0))
                        ln.Add(Local_Line(cx(c), cy(c), eu(c), ev(c), 0, -1, -v0, 0))
                    Else
                        If b = 0 Then Continue For
                        ' Side 1 mirrors side 0 with u and v swapped; its miter has the opposite
                        ' sign, so the two sides meet on one plane without overlap.
                        ln.Add(Local_Line(cx(c), cy(c), eu(c), ev(c), 0, 1, 0, 0))
                        ln.Add(Local_Line(cx(c), cy(c), eu(c), ev(c), 0, -1, b * z0 / hs, -b / hs))
                        ln.Add(Local_Line(cx(c), cy(c), eu(c), ev(c), b, -a, 0, 0))
                        ln.Add(Local_Line(cx(c), cy(c), eu(c), ev(c), -1, 0, -u0, 0))
                    End If
                    If wS > 0.0001 Then
                        ' The condition u + v ≥ wS keeps the corner haunch clear of the vertical
                        ' corner haunch, matching the cut that Chamber_Lines makes.
                        ln.Add(Local_Line(cx(c), cy(c), eu(c), ev(c), 1, 1, wS, 0))
                    End If
                    For m As Integer = 0 To zs.Count - 2
                        Me.Add_HanSolid(ln, zs(m), zs(m + 1), Plt, LayNo(16 + 3 * k))
                    Next
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' 隔室一つ分の中詰材。隅を wS で切った隔室の平面を、wZ + wH − wSH から wNaka(j) ずつ下げた層に分け、
    ''' 層 j を LayNo + j に置く。最後の層は底版上面 wZ + wBp まで。全室一体の中詰（Make_Nakadume_Part_Noface）
    ''' がある時は鉢巻の上面で止める。底版の水平ハンチ・隅角ハンチと、鉢巻（wT(2)）の拡幅・ハンチは避ける。
    ''' </summary>
    Public Sub Make_Nakadume_Noface(ByVal pntG As OpenTK.Vector3d, ByVal wB As Double, ByVal wL As Double, ByVal wS As Double,
                                    ByVal wZ As Double, ByVal wBp As Double, ByVal wH As Double, ByVal wHmKSw As Integer,
                                    ByVal wT As List(Of Kakufuku), ByVal wNaka As List(Of Double), ByVal wSH As Double,
                                    ByVal Plt As AsPltParts, ByVal LayNo As Integer)
        If wNaka.Count = 0 Then Exit Sub

        Dim sx As Double = pntG.X
        Dim sy As Double = pntG.Y
        ' zBot is the top of the base slab and the bottom of the lowest layer; zCap starts at the
        ' top of the fill, wH − wSH above wZ.
        Dim zBot As Double = wZ + wBp
        Dim zCap As Double = wZ + wH - wSH

        ' 層の境界（上から）。最後の層は底版上面まで
        Dim keLS As New List(Of Double)
        ' keLS holds wNaka.Count + 1 boundaries from the top down, and the last layer always
        ' reaches zBot. For example, wZ = 0, wH = 10, wSH = 1, wBp = 1 and wNaka = {3, 2, 4} give
        ' boundaries 9, 6, 4 and 1, so the last thickness is never subtracted.
        Dim keL As Double = wZ + wH - wSH
        keLS.Add(keL)
        For j As Integer = 0 To wNaka.Count - 2
            keL = keL - wNaka(j)
            keLS.Add(keL)
        Next
        keLS.Add(zBot)

        ' 全室一体の中詰がある時は、その下（鉢巻の上面）で止める
        Dim hm As Kakufuku = wT(2)
        ' Lowering zCap also drops every height above it from zl below, so the fill ends at the
        ' band top.
        If wNaka.Count > 0 And hm.sw = 1 And wHmKSw = 1 Then
            zCap = hm.Z + hm.H
        End If

        ' 底版の水平ハンチの範囲
        Dim hBot As Boolean = (wBp > 0.0001 And wS > 0.0001)

        ' zs gathers every height where a line starts or stops moving or the vertex order changes,
        ' so each interval between neighbours can go to Add_HanSolid as one piece.
        Dim zs As New List(Of Double)
        zs.Add(zBot)
        zs.Add(zCap)
        For Each z As Double In keLS
            zs.Add(z)
        Next
        If hBot Then zs.Add(zBot + wS)
        If hm.sw = 1 Then
            zs.Add(hm.Z)
            zs.Add(hm.Z + hm.H)
            If hm.S > 0.0001 Then
                zs.Add(hm.Z - hm.S)
                If wS > 0.0001 Then
                    ' These corner pairs and the split wS / (T_u + T_v) repeat the corner split in
                    ' Make_KkfHtmHanti.
                    Dim tc(,) As Integer = {{0, 1}, {2, 1}, {2, 3}, {0, 3}}
                    For c As Integer = 0 To 3
                        Dim ab As Double = hm.T(tc(c, 0)) + hm.T(tc(c, 1))
                        If ab > 0.0001 Then
                            Dim gs As Double = wS / ab
                            If gs > 0 And gs < 1 Then zs.Add(hm.Z - hm.S + gs * hm.S)
                        End If
                    Next
                End If
            End If
        End If
        zs.Sort()

        Dim zl As New List(Of Double)
        ' After sorting, heights outside zBot..zCap are dropped, and any height within 1e-7 of the
        ' last one kept is merged, which leaves strictly increasing values.
        For Each z As Double In zs
            If z < zBot - 0.0000001 Or z > zCap + 0.0000001 Then Continue For
            If zl.Count = 0 OrElse z - zl(zl.Count - 1) > 0.0000001 Then zl.Add(z)
        Next

        ' wf and wn give each wall as n·(x, y) ≥ wf in the order low X, low Y, high X, high Y, so
        ' index w matches hm.T(w).
        Dim wf() As Double = {sx, sy, -(sx + wB), -(sy + wL)}
        Dim wn(,) As Double = {{1, 0}, {0, 1}, {-1, 0}, {0, -1}}
        Dim cx() As Double = {sx, sx + wB, sx + wB, sx}
        Dim cy() As Double = {sy, sy, sy + wL, sy + wL}
        Dim eu() As Double = {1, -1, -1, 1}
        Dim ev() As Double = {1, 1, -1, -1}

        For m As Integer = 0 To zl.Count - 2
            Dim z1 As Double = zl(m)
            Dim z2 As Double = zl(m + 1)
            ' The midpoint decides the layer and which haunch rules apply, since the breakpoints
            ' keep every rule constant across the interval.
            Dim zm As Double = (z1 + z2) / 2

            ' この区間の層
            Dim band As Integer = -1
            ' band is the layer whose boundaries bracket the midpoint, and the last layer only
            ' needs to be under its upper boundary. When nothing matches, band stays −1 and the
            ' interval is skipped.
            For j As Integer = 0 To wNaka.Count - 1
                If zm < keLS(j) And (zm > keLS(j + 1) Or j = wNaka.Count - 1) Then
                    band = j
                    Exit For
                End If
            Next
            If band < 0 Then Continue For

            Dim ln As List(Of Double()) = Chamber_Lines(sx, sy, wB, wL, wS)

            ' 底版の水平ハンチ・隅角ハンチの上
            If hBot And zm < zBot + wS Then
                For w As Integer = 0 To 3
                    ' Each wall line becomes n·(x, y) ≥ wf + wS + zBot − z, a setback of wS at
                    ' zBot that shrinks to zero at zBot + wS. For example, wS = 0.3 at z = zBot +
                    ' 0.1 keeps the fill 0.2 from the wall.
                    ln.Add(New Double() {wn(w, 0), wn(w, 1), wf(w) + wS + zBot, -1})
                Next
                For c As Integer = 0 To 3
                    ' The corner lines cut 2·wS at zBot and wS at zBot + wS, where they meet the
                    ' chamber's own corner cut.
                    ln.Add(Local_Line(cx(c), cy(c), eu(c), ev(c), 1, 1, 2 * wS + zBot, -1))
                Next
            End If

            ' 鉢巻の拡幅・ハンチの内側
            If hm.sw = 1 Then
                If zm > hm.Z And zm < hm.Z + hm.H Then
                    For w As Integer = 0 To 3
                        ' Within the band the fill stays hm.T(w) away from each wall, which leaves
                        ' room for the widening.
                        ln.Add(New Double() {wn(w, 0), wn(w, 1), wf(w) + hm.T(w), 0})
                    Next
                ElseIf hm.S > 0.0001 And zm > hm.Z - hm.S And zm < hm.Z Then
                    Dim z0 As Double = hm.Z - hm.S
                    For w As Integer = 0 To 3
                        ' Below the band the setback is T·(z − z0)/S, which is zero at z0 and T at
                        ' hm.Z and follows the haunch slope; the corner haunches also lie within
                        ' these setbacks.
                        ln.Add(New Double() {wn(w, 0), wn(w, 1), wf(w) - hm.T(w) * z0 / hm.S, hm.T(w) / hm.S})
                    Next
                End If
            End If

            Me.Add_HanSolid(ln, z1, z2, Plt, LayNo + band)
        Next
    End Sub

    ''' <summary>
    ''' 隔室の平面（矩形、wS &gt; 0.0001 なら四隅を鉛直ハンチの脚 wS で切る）を半平面の並びで返す。
    ''' 半平面 {nx, ny, c, k} は nx·x + ny·y ≥ c + k·z を表す。
    ''' </summary>
    Private Function Chamber_Lines(ByVal sx As Double, ByVal sy As Double, ByVal wB As Double, ByVal wL As Double, ByVal wS As Double) As List(Of Double())
        ' Each line is {nx, ny, c, k}. The four walls face inward, and the optional cuts each
        ' remove a right triangle with legs wS, for example x + y ≥ sx + sy + wS at the low X, low
        ' Y corner.
        Dim ln As New List(Of Double())
        ln.Add(New Double() {1, 0, sx, 0})
        ln.Add(New Double() {0, 1, sy, 0})
        ln.Add(New Double() {-1, 0, -(sx + wB), 0})
        ln.Add(New Double() {0, -1, -(sy + wL), 0})
        If wS > 0.0001 Then
            ln.Add(New Double() {1, 1, sx + sy + wS, 0})
            ln.Add(New Double() {-1, 1, wS - (sx + wB) + sy, 0})
            ln.Add(New Double() {-1, -1, wS - (sx + wB) - (sy + wL), 0})
            ln.Add(New Double() {1, -1, wS + sx - (sy + wL), 0})
        End If
        Chamber_Lines = ln
    End Function

    ''' <summary>
    ''' 隅 (cx, cy) から u = eu·(x − cx)、v = ev·(y − cy) で測った半平面 al·u + be·v ≥ c + k·z を全体座標に直す。
    ''' </summary>
    Private Function Local_Line(ByVal cx As Double, ByVal cy As Double, ByVal eu As Double, ByVal ev As Double,
                                ByVal al As Double, ByVal be As Double, ByVal c As Double, ByVal k As Double) As Double()
        ' Expanding al·eu·(x − cx) + be·ev·(y − cy) moves the corner terms into c, and the z slope
        ' k carries over unchanged.
        Local_Line = New Double() {al * eu, be * ev, c + al * eu * cx + be * ev * cy, k}
    End Function

    ''' <summary>
    ''' z1 から z2 の間で、各高さの断面が半平面 ln の共通部分（凸多角形）となる立体を作る。半平面の境界は z に
    ''' 比例して動くので、区間の中で頂点の並びが変わらないよう呼び出し側が区間を分けておく。断面が変わらなければ
    ''' CSweptN の押出し、変わるなら CPrism34（頂点四つまで）か、押出しと各辺のくさびに分ける。
    ''' </summary>
    Private Sub Add_HanSolid(ByVal ln As List(Of Double()), ByVal z1 As Double, ByVal z2 As Double, ByVal Plt As AsPltParts, ByVal LayNo As Integer)
        ' Intervals thinner than 1e-6 add nothing.
        If z2 - z1 < 0.000001 Then Exit Sub
        Dim zm As Double = (z1 + z2) / 2

        ' 中間の高さで頂点（二本の境界の交点）を求め、その組み合わせで上下の頂点を求める
        Dim pm As New List(Of OpenTK.Vector3d)
        Dim lab As New List(Of Integer())
        Dim p As OpenTK.Vector3d
        ' Each pair of lines is intersected at zm, and a point is kept only if it meets every
        ' half-plane within 1e-7, so the points that remain are the section's vertices. lab
        ' records the pair so each vertex can be traced to other heights.
        For i As Integer = 0 To ln.Count - 1
            For j As Integer = i + 1 To ln.Count - 1
                If Not Cross_Lines(ln(i), ln(j), zm, p) Then Continue For
                Dim ok As Boolean = True
                For Each l As Double() In ln
                    If l(0) * p.X + l(1) * p.Y < l(2) + l(3) * zm - 0.0000001 Then
                        ok = False
                        Exit For
                    End If
                Next
                If Not ok Then Continue For
                ' When three or more lines pass through one vertex, only the first pair found is
                ' kept.
                For Each q As OpenTK.Vector3d In pm
                    If Math.Abs(q.X - p.X) < 0.0000001 And Math.Abs(q.Y - p.Y) < 0.0000001 Then
                        ok = False
                        Exit For
                    End If
                Next
                If Not ok Then Continue For
                pm.Add(p)
                lab.Add(New Integer() {i, j})
            Next
        Next
        ' Fewer than three vertices means an empty or degenerate section.
        If pm.Count < 3 Then Exit Sub

        ' 反時計回りに並べる
        Dim gx As Double = 0
        Dim gy As Double = 0
        For Each q As OpenTK.Vector3d In pm
            gx += q.X
            gy += q.Y
        Next
        gx /= pm.Count
        gy /= pm.Count
        Dim ang As New List(Of Double)
        For Each q As OpenTK.Vector3d In pm
            ang.Add(Math.Atan2(q.Y - gy, q.X - gx))
        Next
        Dim idx As New List(Of Integer)
        For i As Integer = 0 To pm.Count - 1
            idx.Add(i)
        Next
        idx.Sort(Function(x1 As Integer, x2 As Integer) ang(x1).CompareTo(ang(x2)))

        Dim pb As New List(Of OpenTK.Vector3d)
        Dim pt As New List(Of OpenTK.Vector3d)
        Dim prism As Boolean = True
        For Each i As Integer In idx
            Dim b1 As OpenTK.Vector3d
            Dim t1 As OpenTK.Vector3d
            ' Re-solving each vertex's line pair at z1 and z2 is only correct if the pairing holds
            ' through the interval, which is why callers split at the heights where it changes.
            ' Cross_Lines leaves Z at 0, so it is set here.
            Cross_Lines(ln(lab(i)(0)), ln(lab(i)(1)), z1, b1)
            Cross_Lines(ln(lab(i)(0)), ln(lab(i)(1)), z2, t1)
            b1.Z = z1
            t1.Z = z2
            pb.Add(b1)
            pt.Add(t1)
            If Math.Abs(b1.X - t1.X) > 0.0000001 Or Math.Abs(b1.Y - t1.Y) > 0.0000001 Then prism = False
        Next

        ' A section that does not move becomes an extrusion; a moving one with up to four vertices
        ' becomes one CPrism34 joining the top pt to the bottom pb.
        If prism Then
            Me.Add_Prism(pb, z1, z2, Plt, LayNo)
        ElseIf pb.Count <= 4 Then
            ' 頂点が四つまでなら上下の多角形を結ぶ一つの立体
            Me.Add_Prism34(pt, pb, Plt, LayNo)
        Else
            ' 断面は高さとともに一方へ広がる。小さい側の断面の押出しと、各辺の外側のくさび
            ' （上下の頂点を結ぶ鉛直面で区切る）に分ける
            Dim ps As List(Of OpenTK.Vector3d)
            Dim pg As List(Of OpenTK.Vector3d)
            Dim zg As Double
            ' The smaller section is the core. For example, the fill section under the bottom
            ' haunch grows with z, so pb is the core, it is extruded to z2, and zg = z2.
            If Poly_Area(pb) < Poly_Area(pt) Then
                ps = pb : pg = pt : zg = z2
            Else
                ps = pt : pg = pb : zg = z1
            End If
            Me.Add_Prism(ps, z1, z2, Plt, LayNo)
            Dim n As Integer = ps.Count
            ' Each edge from i to i2 gets a wedge joining two triangles, each made of a core
            ' vertex, the same point moved to zg, and the matching vertex of the larger section.
            For i As Integer = 0 To n - 1
                Dim i2 As Integer = (i + 1) Mod n
                Dim ca As New List(Of OpenTK.Vector3d)
                Dim cb As New List(Of OpenTK.Vector3d)
                ca.Add(ps(i))
                ca.Add(New OpenTK.Vector3d(ps(i).X, ps(i).Y, zg))
                ca.Add(pg(i))
                cb.Add(ps(i2))
                cb.Add(New OpenTK.Vector3d(ps(i2).X, ps(i2).Y, zg))
                cb.Add(pg(i2))
                Me.Add_Prism34(ca, cb, Plt, LayNo)
            Next
        End If
    End Sub

    ''' <summary>
    ''' 高さ z での二本の境界の交点。平行なら False。
    ''' </summary>
    Private Function Cross_Lines(ByVal l1 As Double(), ByVal l2 As Double(), ByVal z As Double, ByRef p As OpenTK.Vector3d) As Boolean
        ' Cramer's rule solves nx·x + ny·y = c + k·z for both lines; det is the cross product of
        ' the normals, so when det is under 1e-9 the lines have no vertex.
        Dim det As Double = l1(0) * l2(1) - l2(0) * l1(1)
        If Math.Abs(det) < 0.000000001 Then Return False
        Dim c1 As Double = l1(2) + l1(3) * z
        Dim c2 As Double = l2(2) + l2(3) * z
        p = New OpenTK.Vector3d((c1 * l2(1) - c2 * l1(1)) / det, (l1(0) * c2 - l2(0) * c1) / det, 0)
        Return True
    End Function

    ''' <summary>
    ''' 水平な多角形 ps（反時計回り）を z1 から z2 まで押し出す。面積のないものは加えない。
    ''' </summary>
    Private Sub Add_Prism(ByVal ps As List(Of OpenTK.Vector3d), ByVal z1 As Double, ByVal z2 As Double, ByVal Plt As AsPltParts, ByVal LayNo As Integer)
        ' Sections with area under 1e-9 are skipped. The profile is stored at z = 0, placed by
        ' Location.Z = z1 and swept up by z2 − z1.
        If Poly_Area(ps) < 0.000000001 Then Exit Sub
        Dim sw1 As New CSweptN
        For Each q As OpenTK.Vector3d In ps
            sw1.Pnt.Add(New OpenTK.Vector3d(q.X, q.Y, 0))
        Next
        sw1.nPnt = sw1.Pnt.Count
        sw1.Location.X = 0
        sw1.Location.Y = 0
        sw1.Location.Z = z1
        sw1.Length = z2 - z1
        sw1.hk = Houkou.xy_z
        sw1.LayerNo = LayNo
        sw1.cR = -1
        sw1.cG = -1
        sw1.cB = -1
        sw1.cA = -1
        Plt.Item.Add(sw1)
    End Sub

    ''' <summary>
    ''' 三角形か四角形の二つの面 pa、pb の対応する頂点を結んだ立体（CPrism34）を加える。体積のないものは
    ''' 加えず、面の向きが裏返っていれば頂点の順を逆にする。
    ''' </summary>
    Private Sub Add_Prism34(ByVal pa As List(Of OpenTK.Vector3d), ByVal pb As List(Of OpenTK.Vector3d), ByVal Plt As AsPltParts, ByVal LayNo As Integer)
        ' pa fills the first m slots and pb the next m, so vertex i of one face pairs with vertex
        ' m + i of the other; callers pass three or four points per face.
        Dim m As Integer = pa.Count
        Dim pr As New CPrism34
        pr.mPnt = m
        pr.nPnt = 2 * m
        For i As Integer = 0 To m - 1
            pr.Pnt(i) = pa(i)
            pr.Pnt(m + i) = pb(i)
        Next
        pr.MakeFace()
        ' face_p is read in threes as triangles, and the sum of cal_tetrahedron over each triangle
        ' with the origin is treated as a signed volume. A value near zero means a flat solid, and
        ' a negative value reverses both vertex orders.
        Dim v As Double = 0
        For i As Integer = 0 To pr.face_p.Count \ 3 - 1
            v += CalTool3D.cal_tetrahedron(pr.face_p(i * 3), pr.face_p(i * 3 + 1), pr.face_p(i * 3 + 2), New OpenTK.Vector3d(0, 0, 0))
        Next
        If Math.Abs(v) < 0.0000000001 Then Exit Sub
        If v < 0 Then
            For i As Integer = 0 To m - 1
                pr.Pnt(i) = pa(m - 1 - i)
                pr.Pnt(m + i) = pb(m - 1 - i)
            Next
        End If
        pr.LayerNo = LayNo
        pr.cR = -1
        pr.cG = -1
        pr.cB = -1
        pr.cA = -1
        Plt.Item.Add(pr)
    End Sub

    ''' <summary>
    ''' 平面上の多角形の面積（頂点の向きによらず正）。
    ''' </summary>
    Private Function Poly_Area(ByVal ps As List(Of OpenTK.Vector3d)) As Double
        ' This is the shoelace sum; for example, the unit square (0,0), (1,0), (1,1), (0,1) gives
        ' 2, which halves to 1, and the absolute value makes the result independent of winding.
        Dim a As Double = 0
        For i As Integer = 0 To ps.Count - 1
            Dim j As Integer = (i + 1) Mod ps.Count
            a += ps(i).X * ps(j).Y - ps(j).X * ps(i).Y
        Next
        Poly_Area = Math.Abs(a) / 2
    End Function

End Class
