''' <summary>
''' Supplies planar geometry routines plus a few small converters. The point routines return an
''' integer status, -1 when two defining points coincide within 1e-10, and write coordinates through
''' ByRef arguments. Most of them build on Cal_vec1 (dot product) and Cal_vec2 (2D cross product).
''' jrtrng cuts a polygon, given as coordinate arrays, into triangles: it slides a window of three
''' consecutive live vertices, scores each window with jrkaku angles, and uses jrnewtrg to step over
''' vertices it has marked removed in a flag array the three share. A segment–plane intersection for
''' OpenTK vectors, a BGR colour packer and a column-letter formatter sit alongside.
''' </summary>
Module CalTool
    ''' <summary>
    ''' Extends line A→B: the result lies on that line at distance |AB| + rl from A, so it is rl
    ''' beyond B, or back toward A when rl is negative. Example: A=(0,0), B=(10,0), rl=5 gives t=1.5
    ''' and (15,0); rl=-3 gives (7,0). Returns -1 and leaves xk, yk untouched when A and B coincide.
    ''' </summary>
    Function Cal_hrz(ByVal xa As Double, ByVal ya As Double,
                     ByVal xb As Double, ByVal yb As Double,
                     ByVal rl As Double, ByRef xk As Double, ByRef yk As Double) As Integer
        Dim TekLen As Double
        Dim TekTi As Double
        Dim iRtc As Integer

        TekLen = Math.Sqrt((xa - xb) * (xa - xb) + (ya - yb) * (ya - yb))
        If (Math.Abs(TekLen) < 0.0000000001) Then
            iRtc = -1
        Else
            TekTi = (TekLen + rl) / TekLen
            xk = xa * (1.0 - TekTi) + TekTi * xb
            yk = ya * (1.0 - TekTi) + TekTi * yb
            iRtc = 0
        End If

        Return iRtc
    End Function

    ''' <summary>
    ''' Offsets from B perpendicular to AB. Expanding the formulas gives xk = xb + t·(ya−yb) and yk
    ''' = yb + t·(xb−xa), a step along AB turned 90° counterclockwise, and t = rl/|AB| scales that
    ''' step to length rl. Example: A=(0,0), B=(10,0), rl=2 gives (10,2); a negative rl lands on the
    ''' clockwise side.
    ''' </summary>
    Function Cal_vrt(ByVal xa As Double, ByVal ya As Double,
                       ByVal xb As Double, ByVal yb As Double,
                       ByVal rl As Double, ByRef xk As Double, ByRef yk As Double) As Integer
        Dim TekLen As Double
        Dim TekTi As Double
        Dim iRtc As Integer

        TekLen = Math.Sqrt((xa - xb) * (xa - xb) + (ya - yb) * (ya - yb))
        If (Math.Abs(TekLen) < 0.0000000001) Then
            iRtc = -1
        Else
            TekTi = rl / TekLen
            xk = xb * (1.0 - TekTi) + TekTi * (xb - yb + ya)
            yk = yb * (1.0 - TekTi) + TekTi * (yb - xa + xb)
            iRtc = 0
        End If

        Return iRtc
    End Function

    ''' <summary>
    ''' Drops a perpendicular from C onto line AB: t is the dot product of AB and AC divided by
    ''' |AB|², so the foot is A + t·(B−A). Returns 0 when the foot falls within the segment (0 ≤ t ≤
    ''' 1), 1 when it lies on the extension, and -1 when A and B coincide. Example: A=(0,0),
    ''' B=(10,0), C=(4,3) gives t=0.4 and (4,0); C=(12,5) gives (12,0) with status 1.
    ''' </summary>
    Function Cal_asi(ByVal xa As Double, ByVal ya As Double,
                     ByVal xb As Double, ByVal yb As Double,
                     ByVal xc As Double, ByVal yc As Double,
                     ByRef xk As Double, ByRef yk As Double) As Integer
        Dim VecL As Double, VecL2 As Double
        Dim TekTi As Double
        Dim iRtc As Integer

        VecL = Cal_vec1(xa, ya, xb, yb, xa, ya, xc, yc)
        VecL2 = (xa - xb) * (xa - xb) + (ya - yb) * (ya - yb)
        If (Math.Abs(VecL2) < 0.0000000001) Then
            iRtc = -1
        Else
            TekTi = VecL / VecL2
            xk = xa * (1.0 - TekTi) + TekTi * xb
            yk = ya * (1.0 - TekTi) + TekTi * yb
            If TekTi <= 1.0 And TekTi >= 0.0 Then
                iRtc = 0
            Else
                iRtc = 1
            End If
        End If

        Return iRtc
    End Function

    ''' <summary>
    ''' Intersects line AB with line CD by cross products: t1 is the parameter along AB and t2 the
    ''' parameter along CD at the crossing. Only the AB×CD denominator is tested, since the second
    ''' denominator is its negative; -1 means the lines are parallel.
    ''' </summary>
    Function Cal_ktn(ByVal xa As Double, ByVal ya As Double,
                     ByVal xb As Double, ByVal yb As Double,
                     ByVal xc As Double, ByVal yc As Double,
                     ByVal xd As Double, ByVal yd As Double,
                     ByRef xk As Double, ByRef yk As Double) As Integer
        Dim BunbT1 As Double, BunsT1 As Double, BunbT2 As Double, BunsT2 As Double
        Dim TekTi1 As Double, TekTi2 As Double
        Dim iRtc As Integer

        BunbT1 = Cal_vec2(xa, ya, xb, yb, xc, yc, xd, yd)
        BunsT1 = Cal_vec2(xc, yc, xd, yd, xa, ya, xb, yb)
        BunbT2 = Cal_vec2(xa, ya, xc, yc, xc, yc, xd, yd)
        BunsT2 = Cal_vec2(xc, yc, xa, ya, xa, ya, xb, yb)
        If (Math.Abs(BunbT1) < 0.0000000001) Then
            iRtc = -1
        Else
            TekTi1 = BunbT2 / BunbT1
            TekTi2 = BunsT2 / BunsT1
            ' Either parameter yields the same crossing; the point is built from the one with the
            ' smaller magnitude.
            If Math.Abs(TekTi1) <= Math.Abs(TekTi2) Then
                xk = xa * (1.0 - TekTi1) + TekTi1 * xb
                yk = ya * (1.0 - TekTi1) + TekTi1 * yb
            Else
                xk = xc * (1.0 - TekTi2) + TekTi2 * xd
                yk = yc * (1.0 - TekTi2) + TekTi2 * yd
            End If
            ' Status bits: +1 when the crossing is off segment AB and +2 when it is off segment
            ' CD, so 0 means the segments themselves meet and 3 means neither contains the point.
            ' Example: A=(0,0), B=(2,0), C=(1,-1), D=(1,1) gives t1=t2=0.5, the point (1,0) and
            ' status 0.
            iRtc = 0
            If TekTi1 < 0.0 Or TekTi1 > 1.0 Then iRtc = iRtc + 1
            If TekTi2 < 0.0 Or TekTi2 > 1.0 Then iRtc = iRtc + 2
        End If

        Return iRtc
    End Function

    ''' <summary>
    ''' Dot product of the vectors A→B and C→D.
    ''' </summary>
    Function Cal_vec1(ByVal xa As Double, ByVal ya As Double,
                       ByVal xb As Double, ByVal yb As Double,
                       ByVal xc As Double, ByVal yc As Double,
                       ByVal xd As Double, ByVal yd As Double) As Double
        Return (xb - xa) * (xd - xc) + (yb - ya) * (yd - yc)
    End Function

    ''' <summary>
    ''' 2D cross product of A→B and C→D: positive when C→D turns counterclockwise from A→B, negative
    ''' when it turns clockwise, zero when the two are parallel.
    ''' </summary>
    Private Function Cal_vec2(ByVal xa As Double, ByVal ya As Double,
                   ByVal xb As Double, ByVal yb As Double,
                   ByVal xc As Double, ByVal yc As Double,
                   ByVal xd As Double, ByVal yd As Double) As Double
        Return (xb - xa) * (yd - yc) - (yb - ya) * (xd - xc)
    End Function


    ''' <summary>
    ''' Signed distance of C from line AB, positive on the left of A→B, computed as cross(AB,
    ''' AC)/|AB|. Example: A=(0,0), B=(10,0), C=(3,4) gives 4, and C=(3,-4) gives -4. When A and B
    ''' coincide it falls back to the plain, unsigned distance from A to C.
    ''' </summary>
    Function Cal_vec3(ByVal xa As Double, ByVal ya As Double,
                      ByVal xb As Double, ByVal yb As Double,
                      ByVal xc As Double, ByVal yc As Double) As Double

        Dim seki As Double
        Dim vecl As Double

        vecl = Math.Sqrt((xb - xa) * (xb - xa) + (yb - ya) * (yb - ya))
        If vecl < 0.0000000001 Then
            seki = Math.Sqrt((xc - xa) * (xc - xa) + (yc - ya) * (yc - ya))
        Else
            seki = Cal_vec2(xa, ya, xb, yb, xa, ya, xc, yc) / vecl
        End If

        Return seki

    End Function

    ''' <summary>
    ''' Triangulates a polygon of np vertices into ns triangles by repeatedly cutting off an ear,
    ''' writing the indices of triangle i into s1(i), s2(i) and s3(i), with the middle vertex in s2.
    ''' Windows pass the convexity test only when they turn counterclockwise, so the vertices are
    ''' expected in counterclockwise order. Among the acceptable windows of a round it keeps the one
    ''' whose angles stray least from 60°. Returns 0 on success and 1 when jrnewtrg finds no further
    ''' live vertex.
    ''' </summary>
    Function jrtrng(ByVal x() As Double, ByVal y() As Double,
                   ByVal np As Integer, ByVal s1() As Integer, ByVal s2() As Integer, ByVal s3() As Integer, ByVal ns As Integer) As Integer

        Dim kak As Double
        Dim tmax As Double
        Dim tmin As Double
        Dim tr As Double
        ' Live flags per vertex: 1 while the vertex is still on the polygon, -1 once it has been
        ' cut off as an ear's middle vertex; jrnewtrg skips negative entries.
        Dim s(np) As Integer

        Dim smax1 As Integer
        Dim smax2 As Integer
        Dim smax3 As Integer
        Dim smin1 As Integer
        Dim smin2 As Integer
        Dim smin3 As Integer
        Dim sx As Double
        Dim sy As Double
        Dim ix As Double
        Dim iy As Double
        Dim i As Integer, j As Integer, k As Integer
        Dim tmp As Double, kadok As Integer
        Dim tx As Double, ty As Double
        Dim x1 As Double, y1 As Double

        ' smax1..3 is the window under test and smin1..3 the best window kept for the current
        ' round; both start at vertices 0, 1 and 2.
        smax1 = 0
        smax2 = 1
        smax3 = 2

        smin1 = 0
        smin2 = 1
        smin3 = 2

        For j = 0 To np - 1
            s(j) = 1
        Next j

        For i = 0 To ns - 1

            ' Per-round bounds: every angle of a window must lie between tr and tmin, which start
            ' at 0 and π so that reflex corners fail. tmax collects the current window's worst
            ' deviation from π/3.
            tmax = 0.0
            tmin = Math.PI
            tr = 0.0

            ' The last triangle needs no search: it takes the window prepared at the end of the
            ' previous round, which with ns = np − 2 is exactly the three remaining vertices.
            If i = ns - 1 Then GoTo tra50

            ' After i removals np − i vertices are live, so this loop visits each window once as
            ' it slides around the polygon.
            For j = 0 To np - 1 - i

                ' Convexity test: a cross product of P1→P2 and P1→P3 below 0.0001 means a
                ' clockwise or nearly straight turn at P2, so the window is not an ear. The window
                ' then slides one vertex by being rebuilt from the vertex after smax1.
                If Cal_vec2(x(smax1), y(smax1), x(smax2), y(smax2),
                        x(smax1), y(smax1), x(smax3), y(smax3)) < 0.0001 Then

                    tmax = 0.0

                    ' Rejection pattern used throughout: slide the window by one live vertex and
                    ' reset tmax; a negative index means too few live vertices remain, which is
                    ' reported as 1.
                    smax1 = jrnewtrg(smax1, np, s)
                    If smax1 < 0 Then
                        jrtrng = 1
                        Exit Function
                    End If

                    smax2 = jrnewtrg(smax1, np, s)
                    If smax2 < 0 Then
                        jrtrng = 1
                        Exit Function
                    End If

                    smax3 = jrnewtrg(smax2, np, s)
                    If smax3 < 0 Then
                        jrtrng = 1
                        Exit Function
                    End If

                    Continue For

                End If

                ' Interior angle at P1, measured counterclockwise from P1→P2 to P1→P3; an angle
                ' outside tr..tmin rejects the window.
                jrkaku(smax1, smax3, smax2, x, y, kak)

                If kak > tmin Or kak < tr Then
                    tmax = 0.0

                    smax1 = jrnewtrg(smax1, np, s)
                    If smax1 < 0 Then
                        jrtrng = 1
                        Exit Function
                    End If

                    smax2 = jrnewtrg(smax1, np, s)
                    If smax2 < 0 Then
                        jrtrng = 1
                        Exit Function
                    End If

                    smax3 = jrnewtrg(smax2, np, s)
                    If smax3 < 0 Then
                        jrtrng = 1
                        Exit Function
                    End If

                    Continue For
                End If


                ' Deviation from 60°, the angle of an equilateral triangle; tmax keeps the largest
                ' over the three corners.
                tmp = Math.Abs(kak - (Math.PI / 3))
                If tmp > tmax Then
                    tmax = tmp
                End If

                ' Same test for the angle at P2, measured from P2→P3 to P2→P1.
                jrkaku(smax2, smax1, smax3, x, y, kak)

                If kak > tmin Or kak < tr Then
                    tmax = 0.0

                    smax1 = jrnewtrg(smax1, np, s)
                    If smax1 < 0 Then
                        jrtrng = 1
                        Exit Function
                    End If

                    smax2 = jrnewtrg(smax1, np, s)
                    If smax2 < 0 Then
                        jrtrng = 1
                        Exit Function
                    End If

                    smax3 = jrnewtrg(smax2, np, s)
                    If smax3 < 0 Then
                        jrtrng = 1
                        Exit Function
                    End If

                    Continue For
                End If

                tmp = Math.Abs(kak - (Math.PI / 3))

                If tmp > tmax Then
                    tmax = tmp
                End If

                ' Same test for the angle at P3, measured from P3→P1 to P3→P2.
                jrkaku(smax3, smax2, smax1, x, y, kak)

                If kak > tmin Or kak < tr Then
                    tmax = 0.0

                    smax1 = jrnewtrg(smax1, np, s)
                    If smax1 < 0 Then
                        jrtrng = 1
                        Exit Function
                    End If

                    smax2 = jrnewtrg(smax1, np, s)
                    If smax2 < 0 Then
                        jrtrng = 1
                        Exit Function
                    End If

                    smax3 = jrnewtrg(smax2, np, s)
                    If smax3 < 0 Then
                        jrtrng = 1
                        Exit Function
                    End If

                    Continue For

                End If

                tmp = Math.Abs(kak - (Math.PI / 3))

                If tmp > tmax Then
                    tmax = tmp
                End If

                ' Containment test: a vertex k lies strictly inside the candidate triangle when it
                ' is more than 0.00001 to the right of each directed edge P1→P3, P3→P2 and P2→P1.
                ' The loop covers every index except the window's three, and any such vertex
                ' rejects the window.
                kadok = 0

                For k = 0 To np - 1

                    If k <> smax1 And k <> smax2 And k <> smax3 Then
                        sx = x(k)
                        sy = y(k)

                        ix = x(smax1)
                        iy = y(smax1)

                        tx = x(smax2)
                        ty = y(smax2)

                        x1 = x(smax3)
                        y1 = y(smax3)

                        If Not (Cal_vec2(ix, iy, x1, y1, ix, iy, sx, sy) > -0.00001) Then
                            If Not (Cal_vec2(x1, y1, tx, ty, x1, y1, sx, sy) > -0.00001) Then
                                If Not (Cal_vec2(tx, ty, ix, iy, tx, ty, sx, sy) > -0.00001) Then

                                    tmax = 0.0

                                    smax1 = jrnewtrg(smax1, np, s)
                                    If smax1 < 0 Then
                                        jrtrng = 1
                                        Exit Function
                                    End If

                                    smax2 = jrnewtrg(smax1, np, s)
                                    If smax2 < 0 Then
                                        jrtrng = 1
                                        Exit Function
                                    End If

                                    smax3 = jrnewtrg(smax2, np, s)
                                    If smax3 < 0 Then
                                        jrtrng = 1
                                        Exit Function
                                    End If

                                    kadok = 1
                                    Exit For

                                End If
                            End If
                        End If
                    End If

                Next


                ' Second test, on vertices lying more than 0.00001 to the left of P1→P3, beyond
                ' the diagonal the cut would create. The angle each one subtends at k, from k→P1
                ' to k→P3, must not exceed tmin; otherwise tmax takes kak − π/3 when that is
                ' larger. Angles above 3.141592654589793 are not examined.
                If kadok <> 1 Then

                    kadok = 0

                    For k = 0 To np - 1

                        If k <> smax1 AndAlso k <> smax2 AndAlso k <> smax3 Then

                            If Cal_vec2(x(smax1), y(smax1), x(smax3), y(smax3), x(smax1), y(smax1), x(k), y(k)) < 0.00001 Then
                                Continue For
                            End If

                            jrkaku(k, smax3, smax1, x, y, kak)

                            If Not (kak > 3.141592654589793) Then

                                If kak > tmin Then

                                    tmax = 0.0

                                    smax1 = jrnewtrg(smax1, np, s)
                                    If smax1 < 0 Then
                                        jrtrng = 1
                                        Exit Function
                                    End If

                                    smax2 = jrnewtrg(smax1, np, s)
                                    If smax2 < 0 Then
                                        jrtrng = 1
                                        Exit Function
                                    End If

                                    smax3 = jrnewtrg(smax2, np, s)
                                    If smax3 < 0 Then
                                        jrtrng = 1
                                        Exit Function
                                    End If

                                    kadok = 1
                                    Exit For

                                Else

                                    tmp = kak - Math.PI / 3

                                    If tmp > tmax Then
                                        tmax = tmp
                                    End If

                                End If

                            End If

                        End If

                    Next k

                End If

                ' The window survived. The band shrinks to π/3 ± tmax, so later windows in this
                ' round must do at least as well, and this window becomes the round's best.
                ' Example: tmax 0.2 narrows the band to about 0.847–1.247 rad, so a later window
                ' with a 1.3 rad corner fails.
                If kadok <> 1 Then

                    If Math.PI / 3 + tmax < tmin Then
                        tmin = Math.PI / 3 + tmax
                    End If

                    If Math.PI / 3 - tmax > tr Then
                        tr = Math.PI / 3 - tmax
                    End If

                    smin1 = smax1
                    smin2 = smax2
                    smin3 = smax3

                    tmax = 0.0

                    smax1 = jrnewtrg(smax1, np, s)
                    If smax1 < 0 Then
                        jrtrng = 1
                        Exit Function
                    End If

                    smax2 = jrnewtrg(smax1, np, s)
                    If smax2 < 0 Then
                        jrtrng = 1
                        Exit Function
                    End If

                    smax3 = jrnewtrg(smax2, np, s)
                    If smax3 < 0 Then
                        jrtrng = 1
                        Exit Function
                    End If

                End If

            Next j

tra50:
            ' Emits the round's best window and marks its middle vertex removed, which is what
            ' shrinks the polygon for the next round.
            smax1 = smin1
            smax2 = smin2
            smax3 = smin3

            s1(i) = smax1
            s2(i) = smax2
            s3(i) = smax3

            s(smin2) = -1

            If i = ns - 1 Then GoTo tra100

            ' The next round starts from the window after smin1. Since smin2 is gone, that window
            ' is smin1, smin3 and the next live vertex. It also serves as the round's fallback
            ' when no window is accepted.
            smax1 = jrnewtrg(smax1, np, s)
            If smax1 < 0 Then
                jrtrng = 1
                Exit Function
            End If

            smax2 = jrnewtrg(smax1, np, s)
            If smax2 < 0 Then
                jrtrng = 1
                Exit Function
            End If

            smax3 = jrnewtrg(smax2, np, s)
            If smax3 < 0 Then
                jrtrng = 1
                Exit Function
            End If

            smin1 = smax1
            smin2 = smax2
            smin3 = smax3

        Next i

tra100:
        jrtrng = 0

    End Function

    ''' <summary>
    ''' Angle at vertex kstk1, measured counterclockwise from the direction toward kstk3 to the
    ''' direction toward kstk2 and normalised to [0, 2π). Example: P1=(0,0), P2=(0,1), P3=(1,0)
    ''' gives π/2 − 0 = π/2.
    ''' </summary>
    Private Function jrkaku(ByVal kstk1 As Integer, ByVal kstk2 As Integer, ByVal kstk3 As Integer,
                            ByVal kx() As Double, ByVal ky() As Double, ByRef kgdx As Double) As Integer

        Dim jrlsx As Double
        Dim jrlsy As Double
        Dim jrpsx As Double
        Dim jrpsy As Double
        Dim jret_x1 As Double
        Dim jret_y1 As Double

        jrlsx = kx(kstk1)
        jrlsy = ky(kstk1)
        jrpsx = kx(kstk2)
        jrpsy = ky(kstk2)
        jret_x1 = kx(kstk3)
        jret_y1 = ky(kstk3)

        ' VB binds And tighter than Or, so this tests whether kstk1 coincides with either other
        ' point within 0.0001 on both axes. In that case the angle is 0 and the return value is 1,
        ' which jrtrng does not read.
        If Math.Abs(jrlsx - jrpsx) < 0.0001 And Math.Abs(jrlsy - jrpsy) < 0.0001 Or
           Math.Abs(jrlsx - jret_x1) < 0.0001 And Math.Abs(jrlsy - jret_y1) < 0.0001 Then
            kgdx = 0.0
            jrkaku = 1
        Else
            kgdx = Math.Atan2(jrpsy - jrlsy, jrpsx - jrlsx) - Math.Atan2(jret_y1 - jrlsy, jret_x1 - jrlsx)
            If kgdx < 0 Then
                kgdx = kgdx + Math.PI * 2
            End If
            jrkaku = 0
        End If

    End Function

    ''' <summary>
    ''' Returns the first index after j, wrapping from n−1 to 0, whose flag in t is not negative.
    ''' For j greater than 0 the scan gives -1 once it comes back round to j without a hit. Example:
    ''' n=5, j=4, t(0)=-1 wraps to 0, skips it and returns 1.
    ''' </summary>
    Private Function jrnewtrg(ByVal j As Integer, ByVal n As Integer, ByVal t() As Integer) As Integer
        Dim i As Integer

        i = j + 1

        Do
            If i = n Then
                i = 0
            End If

            If t(i) >= 0 Then
                jrnewtrg = i
                Exit Function
            End If

            i = i + 1

        Loop Until i = j

        jrnewtrg = -1

    End Function

    ''' <summary>
    ''' A,B点と平面の方程式による直線計算
    ''' </summary>
    ''' <param name="A">直線の端点始点A</param>
    ''' <param name="B">直線の端点終点B</param>
    ''' <param name="PLa">平面の方程式の係数a</param>
    ''' <param name="PLb">平面の方程式の係数b</param>
    ''' <param name="PLc">平面の方程式の係数c</param>
    ''' <param name="PLd">平面の方程式の数項d</param>
    ''' <param name="out">交点</param>
    ''' <returns>交点算出結果(True = 算出有効)</returns>
    Public Function cal_ktn_PlaneAndLine(ByVal A As OpenTK.Vector3d, ByVal B As OpenTK.Vector3d, ByVal PLa As Double, ByVal PLb As Double, ByVal PLc As Double, ByVal PLd As Double, ByRef out As OpenTK.Vector3d)
        ' P = d·(a, b, c) is a point of the plane a·x + b·y + c·z = d when (a, b, c) has unit
        ' length. a1 and b1 are then the signed normal distances from A and from B to the plane.
        Dim P As New OpenTK.Vector3d(PLa * PLd, PLb * PLd, PLc * PLd)
        Dim AP As New OpenTK.Vector3d(P.X - A.X, P.Y - A.Y, P.Z - A.Z)
        Dim BP As New OpenTK.Vector3d(P.X - B.X, P.Y - B.Y, P.Z - B.Z)
        Dim a1 As Double = (AP.X * PLa) + (AP.Y * PLb) + (AP.Z * PLc)
        Dim b1 As Double = (BP.X * PLa) + (BP.Y * PLb) + (BP.Z * PLc)

        ' Distances under 1e-6 are snapped to zero, so an endpoint lying on the plane counts as
        ' touching it.
        If Math.Abs(a1) < 0.000001 Then
            a1 = 0.0
        End If

        If Math.Abs(b1) < 0.000001 Then
            b1 = 0.0
        End If

        ' Both endpoints are on the plane: the segment lies in it and has no single crossing
        ' point.
        If a1 = 0 And b1 = 0 Then
            Return (False)
        End If
        ' Endpoints on opposite sides, or one touching: the crossing divides AB in the ratio |a1|
        ' : |b1|. Example: normal (0,0,1), d=5, A=(0,0,0), B=(0,0,10) gives a1=5, b1=-5, per=0.5
        ' and the point (0,0,5). Endpoints on the same side return False and leave out untouched.
        If (a1 >= 0 And b1 <= 0) Or (a1 <= 0 And b1 >= 0) Then
            Dim AB As New OpenTK.Vector3d(B.X - A.X, B.Y - A.Y, B.Z - A.Z)
            Dim per As Double = Math.Abs(a1) / (Math.Abs(a1) + Math.Abs(b1))
            out.X = A.X + (AB.X * per)
            out.Y = A.Y + (AB.Y * per)
            out.Z = A.Z + (AB.Z * per)

            Return (True)
        Else
            Return (False)
        End If
    End Function

    ''' <summary>
    ''' Packs R into the low byte, G into the next byte and B into the third. Example: R=1, G=2, B=3
    ''' gives 3·65536 + 2·256 + 1 = 197121.
    ''' </summary>
    Public Function RGBToIntBGR(ByVal R As Integer, ByVal G As Integer, ByVal B As Integer) As Integer
        Return (B * 65536) + (G * 256) + R
    End Function

    ''' <summary>
    ''' Converts a 1-based index into spreadsheet-style column letters. a counts full rounds of 26
    ''' and supplies the optional first letter, and b gives the last letter 1–26, mapped onto A–Z by
    ''' Chr(64 + b). Example: 1 → A, 26 → Z, 27 → AA, 702 → ZZ. The result stays within A–Z only up
    ''' to 702.
    ''' </summary>
    Public Function n2column(ByVal n As Integer) As String
        Dim a As Integer, b As Integer
        Dim ret As String = ""

        a = (n - 1) \ 26
        b = ((n - 1) Mod 26) + 1

        If (a <> 0) Then
            ret = String.Format("{0:c}{1:c}", Chr(64 + a), Chr(64 + b))
        Else
            ret = String.Format("{0:c}", Chr(64 + b))
        End If

        Return ret

    End Function

End Module
